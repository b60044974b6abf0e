' Moves exchange broadcasts and head-office call and news messages from background threads onto
' the form's UI thread, shows them in tabbed text panels, highlights tabs the user is not viewing,
' and writes each call to a per-feed file under a lock. Most public methods wrap a delegate around
' their _NonInvoke twin and pass it to Me.Invoke, so the twin runs on the UI thread and can touch
' controls directly. HOcallsUpdate sorts a message by exchange-type code into one of these panels.
' The rest of the file rebuilds the scrip lookup dictionary on a pool thread, exports the active
' MarketWatch grid to CSV, tab-separated or HTML files, and handles menu items that open web
' pages, save watch groups or reset PLM.
Imports System.IO
Imports AxTSCHARTLib.AxTSChart
Imports C1.Win.C1FlexGrid
Imports Functions.MyDateFunctions
Imports Functions.MyFileIO
Imports System.Threading
Imports System.Data
Imports System.Text
Imports Functions.ObjectStringFunctions
Imports System.ComponentModel
Imports System.Net.Http.Headers
Imports Newtonsoft.Json
Imports System.Xml.Serialization


Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Updates controls without Invoke, so a caller off the UI thread has to marshal first, the way
    ''' ExchMsgCurrency does for its own twin.
    ''' </summary>
    Public Sub ExchMsgCommoditymsg_NonInvoke(ByVal BroadcastMessage As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
        Try
            ' NCDEX is chosen only when both codes match. Exch "N" with type "C", or any other
            ' pair, is labelled MCX. And does not short-circuit, but both sides are plain
            ' comparisons, so evaluating both has no side effect.
            If p_Exch = "N" And p_ExchType = "X" Then
                TxtMessageComm.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "NCDEX : " & CleanString(BroadcastMessage.Trim) & vbCrLf)
            Else
                TxtMessageComm.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "MCX : " & CleanString(BroadcastMessage.Trim) & vbCrLf)
            End If
            ' A message that arrives while another tab is showing recolours this tab and changes
            ' its font, so the user can see there is unread text.
            If Not TbCommodityexchmessages.IsSelected Then
                TbCommodityexchmessages.TabForeColor = m_TabInfoColor
                TbCommodityexchmessages.Font = m_TabInfoFont
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Me.Invoke is synchronous. The calling thread waits until the UI thread has run
    ''' ExchMsgCurrency_NonInvoke, and any exception from Invoke itself is logged here.
    ''' </summary>
    Public Sub ExchMsgCurrency(ByVal BroadcastMessage As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
        Try
            Dim cbExchMesssage As New cbExchMsgCurrency(AddressOf ExchMsgCurrency_NonInvoke)
            Me.Invoke(cbExchMesssage, New Object() {BroadcastMessage, p_Exch, p_ExchType})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub ExchMsgCurrency_NonInvoke(ByVal BroadcastMessage As String, ByVal p_Exch As Char, ByVal p_ExchType As Char)
        Try
            ' Only Exch "N" is labelled NSE. Every other exchange character gets the MCX-SX label.
            If p_Exch = "N" Then
                rtxtCurrencyMessage.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "NSE : " & CleanString(BroadcastMessage.Trim) & vbCrLf)
            Else
                rtxtCurrencyMessage.AppendText(Format(GetDate(), "hh:mm:ss tt") & " : " & "MCX-SX : " & CleanString(BroadcastMessage.Trim) & vbCrLf)
            End If
            If Not tbCurrencyExchMessage.IsSelected Then
                tbCurrencyExchMessage.TabForeColor = m_TabInfoColor
                tbCurrencyExchMessage.Font = m_TabInfoFont
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Routes by exact string match. "U" goes to currency calls, "C" or "D" to equity calls, "X" to
    ''' commodity calls, and "Q" or "P" to WriteSys. Anything else, an empty code included, goes to
    ''' market news. Every panel branch invokes onto the UI thread synchronously, so the optional
    ''' popup is queued only after the panel has been updated.
    ''' </summary>
    Public Sub HOcallsUpdate(ByVal sExchType As String, ByVal MessDT As Date, ByVal sMessage As String, Optional ByVal bIsPopUp As Boolean = False)

        Try

            If sExchType = "U" Then
                HoCurrencyCalls(MessDT, sMessage)
            ElseIf (sExchType = "C" Or sExchType = "D") Then
                Ho5pEquityCalls(MessDT, sMessage)
            ElseIf sExchType = "Q" Then
                WriteSys(sMessage, True, False)
            ElseIf sExchType = "X" Then
                HoCommodityCalls(MessDT, sMessage)
            ElseIf sExchType = "P" Then
                WriteSys(sMessage, True, False)
            Else
                h5PMarketNewsUpdate(MessDT, sMessage)
            End If
            ' MsgBox blocks until it is dismissed, so each popup runs on its own pool thread. This
            ' keeps both the caller and the UI thread from stalling, and several popups can be
            ' open at once.
            If bIsPopUp Then
                System.Threading.ThreadPool.QueueUserWorkItem(Sub() PopUp5PCall(sMessage))
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub PopUp5PCall(ByVal sText As String)
        Try
            ' Shown from a pool thread, the box has no owner window, and only the pool thread that
            ' shows it waits for it.
            MsgBox(sText, MsgBoxStyle.Information, "Trade Station.")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Marshals an equity call onto the UI thread through Invoke and waits until
    ''' Ho5pEquityCalls_NonInvoke has finished.
    ''' </summary>
    Public Sub Ho5pEquityCalls(ByVal MessDT As Date, ByVal sMessage As String)
        Try

            Dim cpHo5pEquityCall As New cpHo5pEquityCalls(AddressOf Ho5pEquityCalls_NonInvoke)
            Me.Invoke(cpHo5pEquityCall, New Object() {MessDT, sMessage})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub Ho5pEquityCalls_NonInvoke(ByVal MessDT As Date, ByVal sMessage As String)
        Try

            Dim sToPrint5p As String = ""
            Dim sToWrite5p As String = ""
            ' sToPrint5p is still empty here, so both strings come out the same. A message at
            ' 14:05:09 reading "BUY X" becomes "02:05:09 PM  BUY X" plus CRLF, because "hh" gives
            ' a 12-hour clock and "tt" adds AM/PM.
            sToPrint5p = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sToPrint5p
            sToWrite5p = sToWrite5p & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf
            ' The new line is prepended, so the newest call is shown at the top. The whole Text is
            ' reassigned each time, so the cost grows with the panel's length.
            txt5pcalls.Text = sToPrint5p & txt5pcalls.Text
            If Not Tbiiflequitycalls.IsSelected Then
                Tbiiflequitycalls.TabForeColor = m_TabInfoColor
                Tbiiflequitycalls.Font = m_TabInfoFont
            End If

            ' Records the message time plus two seconds under the key "CallsDT". A call stamped
            ' 10:00:00 is stored as 10:00:02.
            SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
            ' The lock object is also the collection being cleared. Both the clear and the file
            ' write happen while it is held, so other code that locks m_SynLoc5pCall cannot
            ' overlap with this write to g_HoEquityCalls.
            SyncLock m_SynLoc5pCall
                m_SynLoc5pCall.Clear()
                MyFileIO.WriteToFile(g_HoEquityCalls, sToWrite5p, False)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub HoCommodityCalls(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            Dim cpHoCommodityCall As New cpHoCommodityCalls(AddressOf HoCommodityCalls_NonInvoke)
            Me.Invoke(cpHoCommodityCall, New Object() {MessDT, sMessage})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same steps as the equity handler, but it never changes the commodity tab's colour or font.
    ''' </summary>
    Public Sub HoCommodityCalls_NonInvoke(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            Dim sToPrintComm As String = ""
            Dim sToWriteComm As String = ""
            sToPrintComm = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sToPrintComm
            sToWriteComm = sToWriteComm & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf
            TxtCommodityCalls.Text = sToPrintComm & TxtCommodityCalls.Text
            ' The shared "CallsDT" key is updated from every call feed, so it reflects the most
            ' recent message of any type.
            SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
            SyncLock m_SynLocCommCalls
                m_SynLocCommCalls.Clear()
                MyFileIO.WriteToFile(g_HoCommodityCalls, sToWriteComm, False)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Marshals a currency call onto the UI thread and waits for HoCurrencyCalls_NonInvoke to
    ''' finish.
    ''' </summary>
    Public Sub HoCurrencyCalls(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            Dim cpHoCurrencyCall As New cpHoCurrencyCalls(AddressOf HoCurrencyCalls_NonInvoke)
            Me.Invoke(cpHoCurrencyCall, New Object() {MessDT, sMessage})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Formats the line, prepends it to TxtCurrencyCalls, highlights tbcallscurrency if it is not
    ''' selected, then clears m_SynLocCurrCall and writes to g_HoCurrencyCalls while holding that
    ''' lock.
    ''' </summary>
    Public Sub HoCurrencyCalls_NonInvoke(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            Dim sToPrintCurrency As String = ""
            Dim sToWriteCurrency As String = ""
            sToPrintCurrency = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sToPrintCurrency
            sToWriteCurrency = sToWriteCurrency & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf
            TxtCurrencyCalls.Text = sToPrintCurrency & TxtCurrencyCalls.Text
            If Not tbcallscurrency.IsSelected Then
                tbcallscurrency.TabForeColor = m_TabInfoColor
                tbcallscurrency.Font = m_TabInfoFont
            End If
            SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
            SyncLock m_SynLocCurrCall
                m_SynLocCurrCall.Clear()
                MyFileIO.WriteToFile(g_HoCurrencyCalls, sToWriteCurrency, False)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Default target of HOcallsUpdate for any unrecognised exchange-type code. It marshals onto
    ''' the UI thread like the other call handlers.
    ''' </summary>
    Public Sub h5PMarketNewsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            Dim cp5PMarketNews As New cp5PMarketNewsUpdate(AddressOf h5PMarketNewsUpdate_NonInvoke)
            Me.Invoke(cp5PMarketNews, New Object() {MessDT, sMessage})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the same "hh:mm:ss tt  message" line, prepends it to txtMarketNews, highlights
    ''' Tbmarketnews, and writes the line to g_MarketNews under its own lock.
    ''' </summary>
    Public Sub h5PMarketNewsUpdate_NonInvoke(ByVal MessDT As Date, ByVal sMessage As String)
        Try

            Dim sToPrint5pMrkt As String = ""
            Dim sToWrite5pMrkt As String = ""
            sToPrint5pMrkt = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sToPrint5pMrkt
            sToWrite5pMrkt = sToWrite5pMrkt & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf
            txtMarketNews.Text = sToPrint5pMrkt & txtMarketNews.Text
            If Not Tbmarketnews.IsSelected Then
                Tbmarketnews.TabForeColor = m_TabInfoColor
                Tbmarketnews.Font = m_TabInfoFont
            End If
            SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
            SyncLock m_SynLoc5pMarketCall
                m_SynLoc5pMarketCall.Clear()
                MyFileIO.WriteToFile(g_MarketNews, sToWrite5pMrkt, False)
            End SyncLock

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns as soon as the rebuild is queued, so callers cannot rely on g_ScripInHash being
    ''' filled when this method returns.
    ''' </summary>
    Public Sub FillScripDataInHash()
        Try
            ThreadPool.QueueUserWorkItem(Sub() FillScripInHash())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub FillScripInHash()
        Try
            Dim ObjScripMaster As ScripMasterForHashTbl
            ' Each call clears the dictionary and rebuilds it from scratch from table 0 of
            ' g_DSScripMaster. An empty table leaves it empty.
            g_ScripInHash.Clear()
            For iCnt As Long = 0 To g_DSScripMaster.Tables(0).Rows.Count - 1
                Dim dr As DataRow
                dr = g_DSScripMaster.Tables(0).Rows(iCnt)
                ' The key joins Exch, ExchType and ScripCode with no separator and no trimming, so
                ' "N", "C" and "22" give "NC22". When keys repeat, the first row is kept and later
                ' rows are skipped.
                If Not g_ScripInHash.ContainsKey(dr.Item("Exch") & dr.Item("ExchType") & dr.Item("ScripCode")) Then
                    ObjScripMaster = New ScripMasterForHashTbl()
                    ' Every field is stored as a trimmed string, numeric columns such as MktLot
                    ' and TickSize included. A DBNull cell becomes an empty string through
                    ' ToString.
                    ObjScripMaster.Name = dr.Item("Name").ToString.Trim
                    ObjScripMaster.Category = dr.Item("WireCat").ToString.Trim
                    ObjScripMaster.FullName = dr.Item("FullName").ToString.Trim
                    ObjScripMaster.Series = dr.Item("Series").ToString.Trim
                    ObjScripMaster.Expiry = dr.Item("Expiry").ToString.Trim
                    ObjScripMaster.CpType = dr.Item("CpType").ToString.Trim
                    ObjScripMaster.StrikeRate = dr.Item("StrikeRate").ToString.Trim
                    ObjScripMaster.TradeforTrade = dr.Item("TradeforTrade").ToString.Trim
                    ObjScripMaster.MktLot = dr.Item("MktLot").ToString.Trim
                    ObjScripMaster.TickSize = dr.Item("TickSize").ToString.Trim
                    ObjScripMaster.ISIN = dr.Item("ISIN").ToString.Trim
                    ObjScripMaster.Instrument = dr.Item("Instrument").ToString.Trim
                    ObjScripMaster.Units = dr.Item("Units").ToString.Trim
                    ObjScripMaster.PriceNumerator = dr.Item("PriceNumerator").ToString.Trim
                    ObjScripMaster.PriceDenominator = dr.Item("PriceDenominator").ToString.Trim
                    ObjScripMaster.GeneralNumerator = dr.Item("GeneralNumerator").ToString.Trim
                    ObjScripMaster.GeneralDenumerator = dr.Item("GeneralDenumerator").ToString.Trim
                    ObjScripMaster.Multiplier = dr.Item("Multiplier").ToString.Trim
                    ObjScripMaster.Exch = dr.Item("Exch").ToString.Trim
                    ObjScripMaster.Exchtype = dr.Item("Exchtype").ToString.Trim
                    ObjScripMaster.ScripCode = dr.Item("ScripCode").ToString.Trim
                    g_ScripInHash.Add(dr.Item("Exch") & dr.Item("ExchType") & dr.Item("ScripCode"), ObjScripMaster)
                    ' Clears only the local reference. The row itself stays in the dataset.
                    dr = Nothing
                End If

            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Marshals a bulk replacement of one panel's text, taken from the StringBuilder, onto the UI
    ''' thread and waits for FillCalls to finish.
    ''' </summary>
    Public Sub FillMessages(ByVal p_CallType As Int32, ByVal Message As StringBuilder)
        Try
            Dim cpFillMessage = New dFillMessage(AddressOf FillCalls)
            Me.Invoke(cpFillMessage, New Object() {p_CallType, Message})
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub FillCalls(ByVal p_CallType As Int32, ByVal Message As StringBuilder)
        Try
            ' 0 is equity calls, 1 is market news, 2 is commodity calls and 3 is currency calls.
            ' Any other value leaves every panel as it was.
            Select Case p_CallType
                Case 0
                    txt5pcalls.Text = Message.ToString()
                Case 1
                    txtMarketNews.Text = Message.ToString()
                Case 2
                    TxtCommodityCalls.Text = Message.ToString()
                Case 3
                    TxtCurrencyCalls.Text = Message.ToString()
            End Select

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Any exception from Invoke is dropped here without being logged, unlike the other marshalling
    ''' wrappers.
    ''' </summary>
    Public Sub UpdateMarketInformation(ByVal Message As String)
        Try
            Dim cpMarketInfo As New cpUpdateMarketInfomation(AddressOf UpdateMarketInformation_NonInvoke)
            Me.Invoke(cpMarketInfo, New Object() {Message})
        Catch ex As Exception
        End Try
    End Sub

    Public Sub UpdateMarketInformation_NonInvoke(ByVal Message As String)
        Try
            ' The market information message becomes the main window's caption.
            Me.Text = Message
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub ClearMessage()
        Try
            Dim cpClearMessage = New dClearMesasge(AddressOf ClearMessage_NonInvoke)
            Me.Invoke(cpClearMessage)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Resets only the equity-calls and market-news panels. Each gets a "New :" marker followed by
    ''' the current date and time, formatted by culture. The commodity and currency panels are left
    ''' unchanged.
    ''' </summary>
    Public Sub ClearMessage_NonInvoke()
        Try
            txt5pcalls.Text = ""
            txt5pcalls.Text = ""
            txt5pcalls.Text = "New :" & Now
            txtMarketNews.Text = ""
            txtMarketNews.Clear()
            txtMarketNews.Text = "New :" & Now
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the cursor back to the default shape when the pointer leaves a grid.
    ''' </summary>
    Private Sub Grid_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Exports only when the active MDI child is named MarketWatch, compared without regard to
    ''' case. Exit Try jumps past End Try, so sender is still cleared when no child is active.
    ''' </summary>
    Private Sub MnuSendToCsv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim MDIForm As System.Windows.Forms.Form
            MDIForm = Me.ActiveMdiChild
            If MDIForm Is Nothing Then
                Exit Try
            End If
            If MDIForm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim MWForm As MarketWatch
                MWForm = MDIForm
                ' The export counts as user activity, so g_LastKPressTime is refreshed before the
                ' export starts.
                g_LastKPressTime = GetDate()
                ' Passes the CSV dialog filter, a comma as the field separator and a newline as
                ' the row separator. If writing fails, the Catch below logs the exception and
                ' shows a message.
                MWForm.Grid2File("CSV (Comma Delimited)|*.csv", ",", vbNewLine)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Exports the MarketWatch grid as an HTML table. g_LastKPressTime is set before the Try, so it
    ''' is refreshed even when no child is active.
    ''' </summary>
    Private Sub MnuSendToHtml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        g_LastKPressTime = GetDate()
        Dim outputString As String = ""
        Dim sHtm As String = ""
        Try
            Dim MDIForm As System.Windows.Forms.Form
            MDIForm = Me.ActiveMdiChild
            If MDIForm Is Nothing Then
                Exit Try
            End If
            If MDIForm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim ActiveForm As MarketWatch
                ActiveForm = MDIForm

                sHtm = "Default"
                sHtm = sHtm + "_HTML"

                ' The save dialog offers "Default_HTML" as the file name and filters for .Html
                ' files.
                SDialog1.FileName = sHtm
                SDialog1.Filter = "HTML File|*.Html"

                ' Trim is applied to the Boolean result of the comparison, so the second test is
                ' effectively just a check that a file name was chosen.
                If SDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Trim(SDialog1.FileName <> "") Then
                    ' The grid rows and cells are wrapped in TR and TD tags, then the opening
                    ' HTML, BODY and TABLE tags are prepended before writing.
                    outputString = ActiveForm.Grid2String("", "</TD>", "</TR>", "<TD>", "<TR style=gridstyle>")
                    outputString = "<HTML><BODY><TABLE ALIGN=Center BORDER=1 CELLPADDING=1 CELLSPACING=0 dir=LTR BGCOLOR=#000000>" + outputString
                    ' WriteToFile reports failure through its Boolean result rather than by
                    ' throwing, so the user gets a message here instead of in the Catch.
                    If WriteToFile(SDialog1.FileName, outputString, True) = False Then
                        MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
                    End If
                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Same flow as the CSV export, but with a text-file filter and tab-separated fields.
    ''' </summary>
    Private Sub MnuSendToTabbed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim MDIForm As System.Windows.Forms.Form
            MDIForm = Me.ActiveMdiChild
            If MDIForm Is Nothing Then
                Exit Try
            End If
            If MDIForm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim MWForm As MarketWatch
                MWForm = MDIForm
                g_LastKPressTime = GetDate()
                MWForm.Grid2File("txt (Text File)|*.txt", vbTab, vbNewLine)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Sets both group-save flags on the MarketWatch child before calling SaveToGroupMW(2). This
    ''' handler leaves with Exit Sub when no child is active.
    ''' </summary>
    Private Sub mnuMarketWatchSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuMarketWatchSave.Click
        Try
            Dim MDIForm As System.Windows.Forms.Form
            MDIForm = Me.ActiveMdiChild
            If MDIForm Is Nothing Then
                Exit Sub
            End If
            If MDIForm.Name.ToUpper = "MarketWatch".ToUpper Then
                Dim ActiveForm As MarketWatch
                ActiveForm = MDIForm
                ActiveForm.IsGroupSave = True
                ActiveForm.IsPreDefineGroupSave = True
                ActiveForm.SaveToGroupMW(2)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the page through OpenWebLinks, passing the menu item's name and caption, then disables
    ''' the item once the call returns without error.
    ''' </summary>
    Private Sub mnuComplaintsArbitrationForms_Click(sender As Object, e As EventArgs) Handles mnuComplaintsArbitrationForms.Click
        Try
            OpenWebLinks("https://www.bseindia.com/invdesk/arbitration_forms.asp", mnuComplaintsArbitrationForms.Name, mnuComplaintsArbitrationForms.Text, False, True)
            mnuComplaintsArbitrationForms.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuInvestmentinIndianCompanies_Click(sender As Object, e As EventArgs) Handles mnuInvestmentinIndianCompanies.Click
        Try
            OpenWebLinks("https://rbi.org.in/Scripts/BS_FiiUSer.aspx", mnuInvestmentinIndianCompanies.Name, mnuInvestmentinIndianCompanies.Text, False, True)
            mnuInvestmentinIndianCompanies.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The NSE cash and NSE derivatives items open the same document, and each disables only
    ''' itself.
    ''' </summary>
    Private Sub mnuRiskDisNSECash_Click(sender As Object, e As EventArgs) Handles mnuRiskDisNSECash.Click
        Try
            OpenWebLinks("https://www.broker.example/Policies&Procedures.pdf", mnuRiskDisNSECash.Name, mnuRiskDisNSECash.Text, False, True)
            mnuRiskDisNSECash.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuRiskDisNSEDerivatives_Click(sender As Object, e As EventArgs) Handles mnuRiskDisNSEDerivatives.Click
        Try
            OpenWebLinks("https://www.broker.example/Policies&Procedures.pdf", mnuRiskDisNSEDerivatives.Name, mnuRiskDisNSEDerivatives.Text, False, True)
            mnuRiskDisNSEDerivatives.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Handles two menu items, but always passes mnuRiskDisBSECash's name and text and disables
    ''' only that item, whichever item was clicked.
    ''' </summary>
    Private Sub mnuRiskDisBSECash_Click(sender As Object, e As EventArgs) Handles mnuRiskDisBSECash.Click, mnuRiskDisclosureLink.Click
        Try
            OpenWebLinks("https://storage.googleapis.com/broker-prod-storage/09-03-2022/risk_policy_Version%201.0.0.1.pdf", mnuRiskDisBSECash.Name, mnuRiskDisBSECash.Text, False, True)
            mnuRiskDisBSECash.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Does nothing except disable the BSE cash risk-disclosure item.
    ''' </summary>
    Private Sub CurrencyToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CurrencyToolStripMenuItem.Click
        Try
            mnuRiskDisBSECash.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves focus to the exchange combo of frmMDI.ScripAdd1 and hides its market-tools menus.
    ''' </summary>
    Private Sub AddScripToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AddScripToolStripMenuItem.Click
        Try
            frmMDI.ScripAdd1.CmbExch.Focus()
            frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
            frmMDI.ScripAdd1.MarketToolsToolStripMenuItem.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The item is hidden only when ResetPLM returns True. On False it stays visible, so the user
    ''' can try again.
    ''' </summary>
    Private Sub mnuResetPLM_Click(sender As Object, e As EventArgs) Handles mnuResetPLM.Click
        Try
            If WebSerMethod.ResetPLM() Then
                MsgBox("You have reset your PLM", MsgBoxStyle.Information, "Trade Station")
                mnuResetPLM.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
