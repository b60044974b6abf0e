' Collects status lines, trade confirmations, broadcast text, calls and news into the tabs of a
' message window that hides instead of closing. The public writers may be called from any thread:
' each re-invokes itself on the UI thread through a delegate of matching shape, then adds a
' timestamped line, newest first in most boxes. HOcallsupdate routes incoming messages by a
' one-letter type to the equity-calls, FO-calls and news handlers (tabs 2 to 4) or to the system
' log. Those three handlers also append each line to a per-category file that FillMessages later
' reads back into the boxes. The position set through MyLeft/MyTop is applied once at Load, and
' ResizeEnd reports the window's position back.
Imports System.Windows.Forms.Form
Imports Functions.MyFileIO


Public Class frmMessages
    Public wbNewUpdates As System.Windows.Forms.WebBrowser
    Private DataTrf(0) As Byte

    ''' <summary>
    ''' Each delegate has the same parameter list as the method it wraps, so Invoke can call that
    ''' method again with its arguments packed in an object array.
    ''' </summary>
    Private Delegate Sub cbWriteSys(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
    Private Delegate Sub cbWriteSys2(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
#Region "Hide On Closing"
    ''' <summary>
    ''' Only a user's close is cancelled; other close reasons, such as the application exiting, are
    ''' let through so the form really closes.
    ''' </summary>
    Private Sub frmMessages_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling a user's close keeps this instance and its text alive so it can be shown again.
        ' KeyPreview in the designer lets Escape reach the form first.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Escape hides the form the same way a user's close does, so the instance and its text
    ''' survive.
    ''' </summary>
    Private Sub frmMessages_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Hide()
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Read only in Load, so MyLeft and MyTop must be set before the form is first shown; later
    ''' values have no effect until the next load.
    ''' </summary>
    Private m_Left As Short
    Private m_Top As Short

    ''' <summary>
    ''' The Object value is converted to Short on assignment, so a non-numeric value or one outside
    ''' the Short range throws here.
    ''' </summary>
    WriteOnly Property MyLeft() As Object
        Set(ByVal Left As Object)
            m_Left = Left
        End Set
    End Property
    WriteOnly Property MyTop() As Object
        Set(ByVal Top As Object)
            m_Top = Top
        End Set
    End Property

    ''' <summary>
    ''' Invoke blocks until the UI thread has run this same method with the same arguments. Every
    ''' exception is swallowed without logging, unlike ConfirmationsMess.
    ''' </summary>
    Public Sub WriteSys(ByVal sData As String, Optional ByVal bSelectTab As Boolean = False, Optional ByVal bShowPopup As Boolean = False)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cbWriteSys(AddressOf WriteSys)
                Me.Invoke(d, New Object() {sData, bSelectTab, bShowPopup})
            Else

                If bSelectTab = True Then frmMsg.TabControl.SelectedIndex = 0
                ' Hiding the group box here also means the login-label mirror below is skipped for
                ' this line.
                If bShowPopup = True Then frmMDI.grbMessageBox.Visible = False

                ' Prepending keeps the newest line on top: with "T1: A" shown, writing B gives
                ' "T2: B" then "T1: A".
                txtSys.Text = GetTimeF() & ": " & sData & vbCrLf & txtSys.Text

                If frmMDI.grbMessageBox.Visible = True Then
                    frmMDI.lblLoginMessages.Text = GetTimeF() & ": " & sData & vbCrLf & frmMDI.lblLoginMessages.Text
                End If
            End If
        Catch Ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Does the same as WriteSys, but the caller must pass all three arguments.
    ''' </summary>
    Public Sub WriteSys2(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cbWriteSys2(AddressOf WriteSys2)
                Me.Invoke(d, New Object() {sData, bSelectTab, bShowPopup})
            Else

                If bSelectTab = True Then frmMsg.TabControl.SelectedIndex = 0
                If bShowPopup = True Then frmMDI.grbMessageBox.Visible = False

                txtSys.Text = GetTimeF() & ": " & sData & vbCrLf & txtSys.Text

                If frmMDI.grbMessageBox.Visible = True Then
                    frmMDI.lblLoginMessages.Text = GetTimeF() & ": " & sData & vbCrLf & frmMDI.lblLoginMessages.Text
                End If
            End If
        Catch Ex As Exception
        End Try
    End Sub

    Private Delegate Sub cbConfirmationsMess(ByVal sData As String, ByVal bSelectTab As Boolean, ByVal bShowPopup As Boolean)
    ''' <summary>
    ''' Brings tab 1 forward and calls LastActiveForm only when tab 1 was not already selected. When
    ''' the client type is 15, older confirmations are trimmed before the new line is inserted at
    ''' the top.
    ''' </summary>
    Public Sub ConfirmationsMess(ByVal sData As String, Optional ByVal bSelectTab As Boolean = False, Optional ByVal bShowPopup As Boolean = False)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cbWriteSys(AddressOf ConfirmationsMess)
                Me.Invoke(d, New Object() {sData, bSelectTab, bShowPopup})
            Else
                If bSelectTab = True Then frmMsg.TabControl.SelectedIndex = 0
                If bShowPopup = True Then frmMDI.grbMessageBox.Visible = False
                If TabControl.SelectedIndex <> 1 Then
                    TabControl.SelectedIndex = 1
                    LastActiveForm()
                End If
                If GlobalParam.iClientType = 15 Then
                    RemoveMessage()
                End If
                FillSystemMessages(GetTimeF() & ": " & sData)
                If frmMDI.grbMessageBox.Visible = True Then
                    frmMDI.lblLoginMessages.Text = GetTimeF() & ": " & sData & vbCrLf & frmMDI.lblLoginMessages.Text
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RemoveMessage()
        Try
            Dim liPos1 As Integer = 0
            Dim liPos2 As Integer = 0
            If rtxtConfirmation.Lines.Length > 8 Then
                Dim sRtf As String = rtxtConfirmation.Rtf
                liPos1 = sRtf.IndexOf(rtxtConfirmation.Lines(5).Trim) - 5
                liPos2 = sRtf.Length - 46
                If liPos1 < 0 Then Exit Sub
                Dim s As String = sRtf.Substring(0, liPos1 - 1)
                sRtf = sRtf.Substring(liPos2)
                rtxtConfirmation.Rtf = s & sRtf
            End If
        Catch ex As Exception : ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the shared message font to the calls and news boxes only; the system, broadcast and
    ''' confirmation boxes keep their own fonts.
    ''' </summary>
    Public Sub MessageFontSetting()
        Try
            txt5pcalls.Font = GeneralSetting.MessageWinFont
            txtFOCalls.Font = GeneralSetting.MessageWinFont
            txtMarketNews.Font = GeneralSetting.MessageWinFont
        Catch Ex As Exception : ErrorLog(Ex.StackTrace, Ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes each confirmation line at the top, newest first, through the box's selection (the
    ''' raw RTF differs between RichTextBox builds): BUY lines in green, SELL lines in red (a line
    ''' holding both words counts as BUY), others in the box's own colour.
    ''' </summary>
    Private Sub FillSystemMessages(ByVal sMessage As String)
        Try
            ' An empty selection at position 0 makes the SelectedText assignment below insert at
            ' the very top.
            rtxtConfirmation.Select(0, 0)
            ' The spaces around the word matter. For sData "BUY 100 X", the ": " prefix gives "…:
            ' BUY 100 X", which contains " BUY ". For sData "BUY" alone, the line ends in " BUY"
            ' and keeps the default colour.
            If sMessage.IndexOf(" BUY ") >= 0 Then
                rtxtConfirmation.SelectionColor = Color.Green
            ElseIf sMessage.IndexOf(" SELL ") >= 0 Then
                rtxtConfirmation.SelectionColor = Color.Red
            Else
                rtxtConfirmation.SelectionColor = rtxtConfirmation.ForeColor
            End If
            ' Each entry ends in one line feed, so every message is one entry in Lines, which
            ' RemoveMessage counts and searches.
            rtxtConfirmation.SelectedText = sMessage & vbLf
            ' Mono repaints only the new line; the lines it pushed down are drawn again here.
            rtxtConfirmation.Invalidate()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cbNseCashGenMsg(ByVal BM As String)

    ''' <summary>
    ''' Unlike the other boxes, this one appends, so the oldest broadcast stays on top. The time is
    ''' taken from GetDate in 12-hour form with AM/PM.
    ''' </summary>
    Public Sub nsecashgenmsg(ByVal BroadcastMessage As String)
        Dim strTempMessage As String = ""
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cbNseCashGenMsg(AddressOf nsecashgenmsg)
                Me.Invoke(d, New Object() {BroadcastMessage})
            Else
                With txtMessage
                    .Text = .Text & Format(GetDate(), "hh:mm:ss tt") & " : " & BroadcastMessage & vbCrLf
                End With
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#Region "Messages "
    ''' <summary>
    ''' The type match is case-sensitive: "Q" and "P" both go to the system log with tab 0 selected,
    ''' and any other value, including lower case, empty or Nothing, goes to market news. The popup
    ''' is independent of the routing.
    ''' </summary>
    Public Sub HOcallsupdate(ByVal sExchType As String, ByVal MessDT As Date, ByVal sMessage As String, Optional ByVal bIsPopUp As Boolean = False)
        Try
            If sExchType = "C" Then
                Ho5pEquityCalls(MessDT, sMessage)
            ElseIf sExchType = "D" Then
                Ho5PFOCallsUpdate(MessDT, sMessage)
            ElseIf sExchType = "Q" Then
                WriteSys(sMessage, True, False)

            ElseIf sExchType = "P" Then
                WriteSys(sMessage, True, False)
            Else
                h5PMarketNewsUpdate(MessDT, sMessage)
            End If

            If bIsPopUp Then
                ' The message box is shown on its own thread so MsgBox does not block the caller.
                ' The message is handed to the thread when it starts.
                Dim oThdPopUp5PCall As New System.Threading.Thread(AddressOf PopUp5PCall)
                ' The thread is a foreground thread by default, so the process stays alive until
                ' the box is dismissed.
                oThdPopUp5PCall.Start(sMessage)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Takes Object to fit the thread-start signature; CStr turns it back into the message text.
    ''' </summary>
    Private Sub PopUp5PCall(ByVal oMessage As Object)
        Try
            MsgBox(CStr(oMessage), MsgBoxStyle.Information, "Trader Terminal.")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cpHo5pEquityCalls(ByVal MessDT As Date, ByVal sMessage As String)
    ''' <summary>
    ''' Both strings begin empty, so each ends up as one line. For example, 14:05:09 and "ABC" give
    ''' "02:05:09 PM  ABC" plus CRLF. That line is prepended to the box and appended to the file.
    ''' </summary>
    Public Sub Ho5pEquityCalls(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cpHo5pEquityCalls(AddressOf Ho5pEquityCalls)
                Me.Invoke(d, New Object() {MessDT, sMessage})
            Else
                Dim sCallMessageF As String = ""
                Dim sCallMessageS As String = ""
                sCallMessageF = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sCallMessageF
                sCallMessageS = sCallMessageS & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf

                txt5pcalls.Text = sCallMessageF & txt5pcalls.Text

                ' LastActiveForm is called only when the tab actually changes, not on every call.
                If TabControl.SelectedIndex <> 2 Then
                    TabControl.SelectedIndex = 2
                    LastActiveForm()
                End If
                ' The "CallsDT" mark is set two seconds past the message time; for 14:05:09 it
                ' becomes 14:05:11.
                SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
                WriteToFile(g_HoEquityCalls, sCallMessageS, False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cp5PFOCallsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
    ''' <summary>
    ''' Same steps as Ho5pEquityCalls, but using the FO-calls box, tab 3 and the g_HoFOCalls file.
    ''' </summary>
    Public Sub Ho5PFOCallsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cp5PFOCallsUpdate(AddressOf Ho5PFOCallsUpdate)
                Me.Invoke(d, New Object() {MessDT, sMessage})
            Else
                Dim sCallMessageF As String = ""
                Dim sCallMessageS As String = ""


                sCallMessageF = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sCallMessageF
                sCallMessageS = sCallMessageS & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf

                txtFOCalls.Text = sCallMessageF & txtFOCalls.Text

                If TabControl.SelectedIndex <> 3 Then
                    TabControl.SelectedIndex = 3
                    LastActiveForm()
                End If
                SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
                WriteToFile(g_HoFOCalls, sCallMessageS, False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cp5PMarketNewsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
    ''' <summary>
    ''' Same steps again for news, using tab 4 and the g_MarketNews file.
    ''' </summary>
    Public Sub h5PMarketNewsUpdate(ByVal MessDT As Date, ByVal sMessage As String)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cp5PMarketNewsUpdate(AddressOf h5PMarketNewsUpdate)
                Me.Invoke(d, New Object() {MessDT, sMessage})
            Else
                Dim sCallMessageF As String = ""
                Dim sCallMessageS As String = ""


                sCallMessageF = Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf & sCallMessageF
                sCallMessageS = sCallMessageS & Format(MessDT, "hh:mm:ss tt") & "  " & sMessage & vbCrLf

                txtMarketNews.Text = sCallMessageF & txtMarketNews.Text

                If TabControl.SelectedIndex <> 4 Then
                    TabControl.SelectedIndex = 4
                    LastActiveForm()
                End If
                SetMaxDate("CallsDT", DateAdd(DateInterval.Second, 2, MessDT))
                WriteToFile(g_MarketNews, sCallMessageS, False)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    Private Sub frmMessages_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Me.Left = m_Left
            Me.Top = m_Top


            ' The browser is created in code and anchored on all four sides. It sits 2 pixels in
            ' from the tab page's corner, is 5 pixels smaller than the page, and resizes with it.
            wbNewUpdates = New System.Windows.Forms.WebBrowser
            Me.tabpNewUpdates.Controls.Add(wbNewUpdates)
            wbNewUpdates.Left = 2
            wbNewUpdates.Top = 2
            wbNewUpdates.Width = tabpNewUpdates.Width - 5
            wbNewUpdates.Height = tabpNewUpdates.Height - 5
            wbNewUpdates.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
            wbNewUpdates.WebBrowserShortcutsEnabled = False
            ' This writes the header line into the confirmation box. Because that call switches to
            ' tab 1 and calls LastActiveForm, tab 0 is selected again afterwards so the form opens
            ' on the system tab.
            ConfirmationsMess("--Confirmations--", False, False)
            TabControl.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each box is rebuilt with the file's lines in reverse order, ending with the date line it
    ''' started from. For example, file lines "A" and "B" give "B", "A", then the date. Null
    ''' characters are stripped from each line.
    ''' </summary>
    Public Sub FillMessages()
        Dim sDate As String = GetDate()
        Try

            If (My.Computer.FileSystem.FileExists(g_HoEquityCalls)) Then
                Dim sMessage As String
                Dim str As System.IO.StreamReader = ReadFile(g_HoEquityCalls)
                Dim sShown As String = txt5pcalls.Text
                sMessage = str.ReadLine()
                While Not (sMessage Is Nothing)
                    sDate = Replace(sMessage, vbNullChar, "") & vbCrLf & sDate
                    sMessage = str.ReadLine()
                    ' DoEvents lets queued UI work run on each line, including handlers that
                    ' prepend new calls or news to this box while the file is being read.
                    System.Windows.Forms.Application.DoEvents()
                End While
                ' Lines that arrived during the read are kept on top of the reloaded file text.
                txt5pcalls.Text = LinesAddedSince(txt5pcalls.Text, sShown) & sDate
                str.Close()
            End If

            If (My.Computer.FileSystem.FileExists(g_HoFOCalls)) Then
                ' Starts each later file's text from a fresh date line, so one box's lines don't
                ' carry into the next.
                sDate = GetDate()
                Dim sMessage As String = ""
                Dim str As System.IO.StreamReader = ReadFile(g_HoFOCalls)
                Dim sShown As String = txtFOCalls.Text
                sMessage = str.ReadLine()
                While Not (sMessage Is Nothing)
                    sDate = Replace(sMessage, vbNullChar, "") & vbCrLf & sDate
                    sMessage = str.ReadLine()
                    System.Windows.Forms.Application.DoEvents()
                End While
                txtFOCalls.Text = LinesAddedSince(txtFOCalls.Text, sShown) & sDate
                str.Close()
            End If

            If (My.Computer.FileSystem.FileExists(g_MarketNews)) Then
                sDate = GetDate()
                Dim sMessage As String = ""
                Dim str As System.IO.StreamReader = ReadFile(g_MarketNews)
                Dim sShown As String = txtMarketNews.Text
                sMessage = str.ReadLine()
                While Not (sMessage Is Nothing)
                    sDate = Replace(sMessage, vbNullChar, "") & vbCrLf & sDate
                    sMessage = str.ReadLine()
                    System.Windows.Forms.Application.DoEvents()
                End While
                txtMarketNews.Text = LinesAddedSince(txtMarketNews.Text, sShown) & sDate
                str.Close()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The lines added at the top of a box since its text was sShown, so a reload keeps them.
    ''' </summary>
    Private Function LinesAddedSince(ByVal sNow As String, ByVal sShown As String) As String
        ' Returns the prefix only if the box still ends with the snapshot. For sShown "X" and sNow
        ' "Y" CRLF "X", it returns "Y" CRLF. An empty snapshot returns the whole current text. If
        ' the text was replaced, for example by ClearMessage, it returns "" and those changes are
        ' discarded.
        If sNow.EndsWith(sShown) Then Return sNow.Substring(0, sNow.Length - sShown.Length)
        Return ""
    End Function

    ''' <summary>
    ''' Snapping runs first, so the position reported afterwards is the snapped one. Errors are
    ''' ignored.
    ''' </summary>
    Private Sub frmMessages_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Try
            SnappingBottom(Me)
            getMessageWindowPosition(Me.Left, Me.Top, Me.Height, Me.Width)
        Catch
        End Try
    End Sub

    Private Delegate Sub cpUpdateMarketInfomation(ByVal message As String)
    ''' <summary>
    ''' Shows the market information as the window's caption.
    ''' </summary>
    Sub UpdateMarketInformation(ByVal Message As String)
        Try
            If Me.InvokeRequired = True Then
                Dim d As New cpUpdateMarketInfomation(AddressOf UpdateMarketInformation)
                Me.Invoke(d, New Object() {Message})
            Else
                Text = Message
            End If
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Controls are touched without an InvokeRequired check, so this must be called on the UI
    ''' thread. Each of the three boxes is left holding only "New :" and the current date.
    ''' </summary>
    Sub ClearMessage()
        Try
            txt5pcalls.Text = ""
            txt5pcalls.Clear()
            txt5pcalls.Text = "New :" & GetDate()
            txtFOCalls.Text = ""
            txtFOCalls.Clear()
            txtFOCalls.Text = "New :" & GetDate()
            txtMarketNews.Text = ""
            txtMarketNews.Clear()
            txtMarketNews.Text = "New :" & GetDate()

        Catch
        End Try
    End Sub
End Class
