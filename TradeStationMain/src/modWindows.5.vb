' These routines handle several separate client-side jobs. They split chart reply buffers into a
' header and tick records, and pass each raw buffer to the open chart windows and the tick list
' that show the same token. They build a machine-binding dialog whose OK handler sends the chosen
' option through web-service calls. They build and reconcile order-report color tables and show
' server test or notice messages. Exchange confirmations take two steps: an Add_ call queues the
' data by broker order ID under a lock, and the matching Search_ call takes it off the queue and
' applies it to the order-history dataset and the open order book.
Imports System.Runtime.InteropServices
Partial Module modWindows
#Region "Varibale Declaration"

#End Region

#Region "Public functions"

    ''' <summary>
    ''' The buffer starts with a MSG_HEADER2 structure followed by tick records. Only the first
    ''' record is decoded. Its Token picks which chart windows and which tick list receive the whole
    ''' original buffer, header included.
    ''' </summary>
    Public Sub CreateChart1(ByVal BytesReq() As Byte)
        Dim stMsgHeader As Custom.MSG_HEADER2
        Dim StMsgheaderLen As Integer
        Dim BytRemainData() As Byte
        Dim iCount As Integer = 0
        Dim StTickData As Custom.Tick_Data
        Try
            Dim m_bold As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            ' BuildStru maps the leading bytes of BytesReq onto the header. Marshal.SizeOf then
            ' gives where the tick records begin.
            stMsgHeader = DirectCast(Functions.MyFunc.BuildStru(BytesReq, stMsgHeader.GetType()), Custom.MSG_HEADER2)
            StMsgheaderLen = Marshal.SizeOf(stMsgHeader) 'Get The Structure Size
            ' ReDim takes an upper bound, so the array is one byte longer than what is copied. For
            ' example, a 100-byte buffer with a 20-byte header gives 81 elements, of which 80 are
            ' copied and the last stays zero.
            ReDim BytRemainData(BytesReq.Length - StMsgheaderLen) ' Resize The array
            Array.Copy(BytesReq, StMsgheaderLen, BytRemainData, 0, BytesReq.Length - StMsgheaderLen)
            frmMDI.WriteSys("Chart Data Complete", False, False)
            ' Lets the status line repaint before the loop over the child forms.
            Application.DoEvents()

            ' The Exit For stops after the first record, so only one Tick_Data is read. If
            ' NoOfRecords is 0, the loop never runs and StTickData keeps its default values, with
            ' Token 0.
            For iCount = 0 To stMsgHeader.NoOfRecords - 1
                StTickData = DirectCast(Functions.MyFunc.BuildStru(BytRemainData, StTickData.GetType()), Custom.Tick_Data)
                Exit For
            Next
            ' The first buffer received for a token is cached. Later buffers for the same token do
            ' not replace it.
            If g_ChatScripDetail1.ContainsKey(CStr(StTickData.Token)) = False Then
                g_ChatScripDetail1.Add(CStr(StTickData.Token), BytesReq)
            End If

            'Push first tick data of chart initialisation in frmchart filed(An Array List)
            For Each objForm As Form In frmMDI.MdiChildren
                ' Chart windows are matched by form name, ignoring case. Every chart window has
                ' its message label hidden, but only the one whose ScripCode equals the token gets
                ' the buffer.
                If objForm.Name.ToUpper = "frmNewChart".ToUpper Then
                    Dim objNewChart As frmNewChart = DirectCast(objForm, frmNewChart)
                    objNewChart.lblMessage.Visible = False
                    If objNewChart.ScripCode = StTickData.Token Then
                        objNewChart.CreateByThread(BytesReq)
                    End If
                End If
            Next


            ' The tick list is fed only when it exists and shows the same scrip as the decoded
            ' token.
            If m_ObjTickList IsNot Nothing Then
                If m_ObjTickList.m_ScripCode = StTickData.Token Then
                    m_ObjTickList.TickListData(BytesReq)
                End If
            End If

        Catch ex As Exception

            ' On any failure the error is logged and the market-watch wait sign is cleared, so the
            ' screen does not stay in a waiting state.
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)

        End Try
    End Sub

    ''' <summary>
    ''' Works like CreateChart1 but reads a MSG_HEADER3 header. It caches into g_preChartDetail1,
    ''' calls LastThreeDayChartByThread, and does not feed the tick list.
    ''' </summary>
    Public Sub CreateLastThreeDayChart1(ByVal BytesReq() As Byte)
        Dim stMsgHeader As Custom.MSG_HEADER3
        Dim StMsgheaderLen As Integer
        Dim BytRemainData() As Byte
        Dim iCount As Integer = 0
        Dim StTickData As Custom.Tick_Data
        Try
            Dim m_bold As New Font("Microsoft Sans Serif", 8, FontStyle.Bold)

            stMsgHeader = DirectCast(Functions.MyFunc.BuildStru(BytesReq, stMsgHeader.GetType()), Custom.MSG_HEADER3)
            StMsgheaderLen = Marshal.SizeOf(stMsgHeader) 'Get The Structure Size
            ReDim BytRemainData(BytesReq.Length - StMsgheaderLen) ' Resize The array
            Array.Copy(BytesReq, StMsgheaderLen, BytRemainData, 0, BytesReq.Length - StMsgheaderLen)
            frmMDI.WriteSys("Last Three Day Chart Data Complete", False, False)
            Application.DoEvents()

            ' Exits after the first record. If there are no records, the token stays at its
            ' default of 0, and the check below catches that.
            For iCount = 0 To stMsgHeader.NoOfRecords - 1
                StTickData = DirectCast(Functions.MyFunc.BuildStru(BytRemainData, StTickData.GetType()), Custom.Tick_Data)
                Exit For
            Next

            ' A token of zero or less clears the wait sign and returns. Nothing is cached or sent
            ' to any chart.
            If StTickData.Token <= 0 Then
                RemoveWaitSineFromMarketWatch(True)
                Exit Sub
            End If

            If g_preChartDetail1.ContainsKey(CStr(StTickData.Token)) = False Then
                g_preChartDetail1.Add(CStr(StTickData.Token), BytesReq)
            End If

            'Push first tick data of chart initialisation in frmchart filed(An Array List)
            For Each objForm As Form In frmMDI.MdiChildren
                If objForm.Name.ToUpper = "frmNewChart".ToUpper Then
                    Dim objNewChart As frmNewChart = DirectCast(objForm, frmNewChart)
                    objNewChart.lblMessage.Visible = False
                    If objNewChart.ScripCode = StTickData.Token Then
                        objNewChart.LastThreeDayChartByThread(BytesReq)
                    End If
                End If
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            RemoveWaitSineFromMarketWatch(True)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a modal binding dialog entirely in code. iFirstTime decides whether the "do not
    ''' restrict" choice is shown. The user role decides whether the note label is shown and how
    ''' large the dialog is.
    ''' </summary>
    Public Sub DisplayBindingWindow(ByVal iFirstTime As Boolean)
        Try
            Dim rdNB As New RadioButton, rdB As New RadioButton, rdB2 As New RadioButton
            Dim lbl As New Label, btn As New Button, fm As New Form
            Dim LastY As Short = 5

            ' Ok finds the radio buttons by these names, so they must stay A1, A2 and A3.
            rdNB.Name = "A1"
            rdB.Name = "A2"
            rdB2.Name = "A3"
            fm.Controls.Add(rdNB)
            fm.Controls.Add(rdB)
            fm.Controls.Add(rdB2)
            fm.Controls.Add(lbl)
            fm.Controls.Add(btn)
            ' Pressing Enter triggers the OK button and its handler.
            fm.AcceptButton = btn
            fm.ShowInTaskbar = False
            fm.FormBorderStyle = FormBorderStyle.FixedDialog
            fm.BackColor = Color.WhiteSmoke
            rdNB.BackColor = Color.Transparent
            rdB.BackColor = Color.Transparent
            rdB2.BackColor = Color.Transparent
            lbl.BackColor = Color.Transparent

            rdNB.AutoSize = True
            rdB.AutoSize = True
            rdB2.AutoSize = True
            lbl.AutoSize = True

            fm.Text = "Bind"
            fm.MaximizeBox = False
            fm.MinimizeBox = False

            rdNB.Text = "Do not restrict my ID to this machine"
            ' A1 starts checked even when it is hidden below. If the user changes nothing, Ok sees
            ' A1 checked and makes no binding calls.
            rdNB.Checked = True
            rdB.Text = "Restrict my ID to this machine (Bind)"
            rdB2.Text = "Allow me to login from two different machines."
            rdB2.Text &= vbCrLf & "(After selecting this option the next machine you login from will become your second "
            rdB2.Text &= vbCrLf & "bound machine. Login from more than two machines is not allowed.)"
            lbl.Text = "Note: If you want to use Trade Station from anywhere other than your selected machines then you may use same loginid"
            lbl.Text &= vbCrLf & "       and password through our browser software, just login to www.broker.example"

            btn.Name = "OK"
            btn.Text = "&OK"
            rdNB.Left = 10
            rdNB.Top = 25

            ' When A1 is hidden, LastY stays 5, so A2 sits at top 8. Otherwise A2 goes just below
            ' A1: 25 plus A1's height, plus 3.
            If iFirstTime = False Then
                rdNB.Visible = False
            Else
                LastY = rdNB.Height + rdNB.Top
            End If

            rdB.Left = rdNB.Left
            rdB.Top = LastY + 3

            rdB2.Left = rdB.Left
            rdB2.Top = rdB.Height + rdB.Top + 3

            ' Non-client roles get no note and a 500x180 dialog. Clients get the note under A3 and
            ' a 600x210 dialog, with the button placed below the note.
            If GlobalParam.UserRole <> UserRole.Client Then
                lbl.Visible = False
                btn.Top = rdB2.Top + rdB2.Height + 8
                fm.Height = 180
                fm.Width = 500
            Else
                lbl.Left = rdB2.Left
                lbl.Top = rdB2.Height + rdB2.Top + 5
                btn.Top = lbl.Top + lbl.Height + 8
                fm.Height = 210
                fm.Width = 600
            End If
            AddHandler btn.Click, AddressOf Ok
            fm.StartPosition = FormStartPosition.CenterScreen
            ' Centers the button using the final form width. The division gives a Double, which is
            ' converted implicitly to the Integer Left.
            btn.Left = (fm.Width / 2) - (btn.Width / 2)
            ' ShowDialog blocks until Ok closes the form or the user closes it. Only then is the
            ' form closed and disposed.
            fm.ShowDialog()
            fm.Close()
            fm.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the three radio buttons by name from the button's parent, so the button must sit
    ''' directly on the dialog form. A2 sets one allowed machine and A3 sets two. If the stored
    ''' value already matches the choice, the form closes with no service calls and no message.
    ''' </summary>
    Private Sub Ok(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Dim Obt As Button = DirectCast(sender, Button)
            Dim FM As Form
            Dim isConfirmLogOut As Boolean = False
            FM = DirectCast(Obt.Parent, Form)
            Dim RN = DirectCast(FM.Controls("A1"), RadioButton)
            Dim RB = DirectCast(FM.Controls("A2"), RadioButton)
            Dim RB2 = DirectCast(FM.Controls("A3"), RadioButton)
            If RB.Checked = True Then
                isConfirmLogOut = True
                ' This early return skips the web-service calls, the global flag updates and the
                ' logout reminder.
                If GlobalParam.iPLMsAllowed = 1 Then
                    FM.Close()
                    Return
                End If
                GlobalParam.iPLMsAllowed = 1
                WebSerMethod.setPLMsAllowed(g_OrderRequestCode, 1)
            ElseIf RB2.Checked = True Then
                isConfirmLogOut = True
                If GlobalParam.iPLMsAllowed = 2 Then
                    FM.Close()
                    Return
                End If
                GlobalParam.iPLMsAllowed = 2
                WebSerMethod.setPLMsAllowed(g_OrderRequestCode, 2)
            End If
            ' For A2 and A3 the (1,1) PLM and binding calls are made first. For A2 only, the (0,2)
            ' pair follows, and then the bound flags are set.
            If RN.Checked = False Then
                WebSerMethod.SetPLMONOFFReq(1, 1) 'PLM turn on
                WebSerMethod.SetBindingONOFFReq(1, 1) 'binding turn on
                If RB.Checked = True Then
                    WebSerMethod.SetPLMONOFFReq(0, 2) 'PLM turn off
                    WebSerMethod.SetBindingONOFFReq(0, 2) 'binding turn off
                End If
                GlobalParam.iPLMDefined = 1
                GlobalParam.iPLM = 1
                GlobalParam.iIDBound = 1
            End If
            ' The reminder appears only after A2 or A3 was chosen and changed the allowed-machine
            ' count.
            If isConfirmLogOut = True Then
                MsgBox("To remove the binding from this machine, Please go to tools menu > Remove binding option before you exit from this terminal", MsgBoxStyle.Information, "Trade Station")
            End If
            FM.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns twelve parallel slots, 0 to 11, pairing an upper-cased order status with its row
    ''' color. Slot 2 is never filled, so its status stays Nothing and its color stays the default
    ''' Color value.
    ''' </summary>
    Public Function DefultSettingForOrdRepColor() As OrdReportColorSetting
        Dim oOrderColor As New OrdReportColorSetting
        Try
            ReDim oOrderColor.RowStatus(11)
            ReDim oOrderColor.RowColor(11)

            oOrderColor.RowStatus(0) = OrdStatusSent25p.ToUpper
            oOrderColor.RowStatus(1) = OrdStatusRecvBy5p.ToUpper
            oOrderColor.RowStatus(3) = OrdStatusPrepforExch.ToUpper
            oOrderColor.RowStatus(4) = OrdStatusSentToExch.ToUpper
            oOrderColor.RowStatus(5) = OrdStatusRejByExch.ToUpper
            ' The confirmed-by-exchange status is split into buy and sell entries by adding "B" or
            ' "S". Those two entries are colored blue and red.
            oOrderColor.RowStatus(6) = (OrdStatusConfByExch & "B").ToUpper
            oOrderColor.RowStatus(7) = (OrdStatusConfByExch & "S").ToUpper
            oOrderColor.RowStatus(8) = OrdStatusExec.ToUpper
            oOrderColor.RowStatus(9) = OrdStatusCanceled.ToUpper
            oOrderColor.RowStatus(10) = OrdStatusFrozen.ToUpper
            oOrderColor.RowStatus(11) = OrdStatusAHCancelled.ToUpper

            oOrderColor.RowColor(0) = Color.Chocolate
            oOrderColor.RowColor(1) = Color.Pink
            oOrderColor.RowColor(3) = Color.Orchid
            oOrderColor.RowColor(4) = Color.Olive
            oOrderColor.RowColor(5) = Color.DarkKhaki
            oOrderColor.RowColor(6) = Color.Blue
            oOrderColor.RowColor(7) = Color.Red
            oOrderColor.RowColor(8) = Color.Peru
            oOrderColor.RowColor(9) = Color.CadetBlue
            oOrderColor.RowColor(10) = Color.DarkSlateGray
            oOrderColor.RowColor(11) = Color.CadetBlue

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The object is returned even if an exception stops filling partway, so callers may get
        ' partly set arrays.
        Return oOrderColor
    End Function

    ''' <summary>
    ''' Reconciles a saved color table with the defaults in place. First it appends every default
    ''' status the saved table lacks, with its default color. Then it removes saved statuses that
    ''' the defaults do not contain. Colors the user already chose for known statuses are kept.
    ''' </summary>
    Public Sub UpdateOrderColorSetting(ByRef p_oOrderColor As OrdReportColorSetting)
        Dim oDefultOrderColor As New OrdReportColorSetting
        Dim iCntr As Integer
        Try

            oDefultOrderColor = DefultSettingForOrdRepColor()
            Dim blnFound As Boolean
            For iCntr = 0 To oDefultOrderColor.RowStatus.GetUpperBound(0)
                ' Both arrays grow by one, and the new last slots take the default status and its
                ' color. This keeps RowStatus and RowColor the same length.
                If Array.IndexOf(p_oOrderColor.RowStatus, oDefultOrderColor.RowStatus(iCntr)) < 0 Then
                    blnFound = True
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) + 1)
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) + 1)
                    p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0)) = oDefultOrderColor.RowStatus(iCntr)
                    p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0)) = oDefultOrderColor.RowColor(iCntr)
                End If
            Next

            ' Pruning runs when something was appended or when the lengths still differ from the
            ' defaults.
            If blnFound = True Or p_oOrderColor.RowStatus.GetUpperBound(0) <> oDefultOrderColor.RowStatus.GetUpperBound(0) Then
                Dim iNewCount As Short
                Dim iCntr2 As Integer
                ' The loop walks backward so that shifting a tail left never moves an unchecked
                ' entry past the cursor. Each removal leaves a stale copy at the end, and the trim
                ' below drops those copies. For example, saved [A,B,X] with X unknown becomes
                ' [A,B,X] after the shift, then [A,B] after trimming one.
                For iCntr = p_oOrderColor.RowStatus.GetUpperBound(0) To 0 Step -1
                    If Array.IndexOf(oDefultOrderColor.RowStatus, p_oOrderColor.RowStatus(iCntr)) < 0 Then  'not Found 
                        iNewCount += 1
                        For iCntr2 = iCntr + 1 To p_oOrderColor.RowStatus.GetUpperBound(0)
                            p_oOrderColor.RowColor((iCntr2) - 1) = p_oOrderColor.RowColor(iCntr2)
                            p_oOrderColor.RowStatus((iCntr2) - 1) = p_oOrderColor.RowStatus(iCntr2)
                        Next
                    End If
                Next
                If iNewCount > 0 Then
                    ' Both arrays shrink by the number of removed entries, which keeps them
                    ' parallel.
                    ReDim Preserve p_oOrderColor.RowColor(p_oOrderColor.RowColor.GetUpperBound(0) - iNewCount)
                    ReDim Preserve p_oOrderColor.RowStatus(p_oOrderColor.RowStatus.GetUpperBound(0) - iNewCount)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Sub objScripDetail_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objScripDetail.Disposed
        Try

            ' Clearing the module reference after disposal lets other code test it for Nothing and
            ' create a new instance.
            objScripDetail = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub DisplayMsgOnLogin(ByVal Message As String)
        Try
            ' An empty message shows nothing. A Nothing message throws on Length, and the error is
            ' caught and logged.
            If Message.Length > 0 Then
                MsgBox(Message, MsgBoxStyle.OkOnly, "Trade Station")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub BAQTGetOwnerCode(ByVal p_sMessage As String)
        Try

            Dim oStrings() As String
            ' The message needs at least two ";" fields. Otherwise reading index 1 throws, the
            ' error is logged, and EmpCode is not updated.
            oStrings = Split(p_sMessage, ";")

            EmpCode = oStrings(1)
            ' The message is split on ";" and field 1 is stored in EmpCode before any check. An
            ' "Owner" prefix shows a warning, a "Mana" prefix does nothing, and anything else is
            ' sent upper-cased to BAQT_Link.
            If oStrings(1).StartsWith("Owner", StringComparison.Ordinal) Then
                MsgBox(oStrings(1) & vbCrLf & "This is important to attend the test.", MsgBoxStyle.Critical, "Trade Station")

            ElseIf Not oStrings(1).StartsWith("Mana", StringComparison.Ordinal) Then
                If oStrings(1) Is Nothing = True Then
                    Exit Sub
                Else
                    WebSerMethod.BAQT_Link(UCase(oStrings(1)))
                End If
            End If
            Exit Sub

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub BAQT_Test(p_sMessage As String)
        Try
            Dim oStrings() As String
            ' Field 0 picks the kind of message and field 1 is the text. TEST shows it as
            ' information, while ONE, TWO and LAST show it as critical.
            oStrings = Split(p_sMessage, ";")
            If oStrings(0) = "TEST" Then
                MsgBox(oStrings(1), MsgBoxStyle.Information, "Trade Station")
            ElseIf (oStrings(0) = "TWO") Or (oStrings(0) = "ONE") Then
                MsgBox(oStrings(1), MsgBoxStyle.Critical, "Trade Station")
            ElseIf oStrings(0) = "LAST" Then
                MsgBox(oStrings(1), MsgBoxStyle.Critical, "Trade Station")
                ' For LAST, a browser form opens modally on a fixed page with the client-code
                ' controls hidden. When it closes, End terminates the whole application.
                Dim objform As New frmwebBrowser
                objform.lblClientCode.Visible = False
                objform.quavotraClientCode.Visible = False
                objform.btnShow.Visible = False
                objform.WebDisplay.Dock = DockStyle.Fill
                objform.WebDisplay.Navigate("http://attendance.example/surveytest/onlinelogin.aspx")
                objform.ShowDialog()
                End
            ElseIf (oStrings(0) = 2) Then
                MsgBox(oStrings(1), MsgBoxStyle.Critical, "Trade Station")
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub OpenBSEFO_TermsAndCondition()
        Try
            Dim sDate As String
            ' The current date and g_OrderRequestCode are each passed through Encode64 before
            ' being added as the Date and ORC query values.
            sDate = GetDate().ToString("MMM/dd/yyy hh:mm:ss tt")
            sDate = Encode64(sDate)
            Dim sORC As String
            sORC = Encode64(g_OrderRequestCode)
            frmMDI.OpenWebLinks("http://www.broker.example/terms-conditions.html?Date=" & sDate & "&ORC=" & sORC & "&", "BSE FO", "BSE FO", False, False)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub ProcessWorkingSetSize()
        Try
            ' In the Win32 API, passing -1 for both sizes asks Windows to trim the process working
            ' set as far as it can.
            SetProcessWorkingSetSize(Diagnostics.Process.GetCurrentProcess.Handle, -1, -1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The index and data lists are parallel, and the lock on the index list guards both. A
    ''' non-numeric ID makes CLng throw before anything is added. A duplicate ID adds a second
    ''' entry, and a search takes the first one.
    ''' </summary>
    Public Sub Add_ExchConfirmation(ByVal sBrokerOrderID As String, ByVal sData As String)
        Try
            SyncLock g_arrExchConfirmation_Index
                g_arrExchConfirmation_Index.Add(CLng(sBrokerOrderID))
                g_arrExchConfirmation_Data.Add(sData)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Takes the queued confirmation off the lists under the lock, then updates the dataset outside
    ''' it. The comma-separated data holds client code (0), broker order ID (1), exchange order ID
    ''' (2), time (3), rate (4) and terminal ID (6). An ID that is not queued does nothing.
    ''' </summary>
    Public Sub Search_ExchConfirmation(ByVal sBrokerOrderID As String)
        Try
            Dim sData As String = ""
            Dim strFilter As String
            Dim iIndex As Integer = -1
            SyncLock g_arrExchConfirmation_Index
                iIndex = g_arrExchConfirmation_Index.IndexOf(CLng(sBrokerOrderID))
                If iIndex >= 0 Then
                    sData = g_arrExchConfirmation_Data(iIndex)
                    g_arrExchConfirmation_Index.RemoveAt(iIndex)
                    g_arrExchConfirmation_Data.RemoveAt(iIndex)
                End If
            End SyncLock

            If iIndex >= 0 Then
                Dim strOrderDetails() As String
                strOrderDetails = Split(sData, ",")

                'Fetch the Data Row from OrderHistory according to Broker Order ID
                strFilter = "ClientCode='" & strOrderDetails(0) & "' AND BrokerOrderId='" & strOrderDetails(1) & "'"
                ' The filter is built from the confirmation fields, and only the first matching
                ' row is updated.
                Dim odrr() As DataRow = GetDataRow(g_DSOrderHistory, strFilter, "")
                'Change the Status Accordingly
                If odrr.GetUpperBound(0) >= 0 Then

                    odrr(0).BeginEdit()
                    odrr(0)("Status") = OrdStatusConfByExch
                    odrr(0)("ExchOrderId") = strOrderDetails(2)
                    odrr(0)("ExchOrderTime") = strOrderDetails(3)
                    odrr(0)("Rate") = Functions.MyFunc.TextToDouble(strOrderDetails(4))
                    odrr(0)("TerminalID") = strOrderDetails(6)
                    odrr(0).EndEdit()

                    SyncLock g_DSOrderHistory
                        ' AcceptChanges commits the edit so that the row no longer counts as
                        ' modified.
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    If Not fReports Is Nothing Then
                        ' The order grid refreshes from the updated row, keyed by the broker order
                        ' ID.
                        fReports.AddRecordInOrderGrid(odrr(0), True, 0, CInt(sBrokerOrderID), 0)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub Add_ExchConfirmationSpread(ByVal sBrokerOrderID As String, ByVal sData As String)
        Try
            SyncLock g_arrExchConfirmationSpread_Index
                g_arrExchConfirmationSpread_Index.Add(CLng(sBrokerOrderID))
                g_arrExchConfirmationSpread_Data.Add(sData)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Takes the queued entry off the spread lists the same way. It also uses pending quantity (7),
    ''' quantity (8), status (9) and action (10). It updates the spread history row, then the order
    ''' detail rows, then records a detail entry and refreshes the spread order book.
    ''' </summary>
    Public Sub Search_ExchConfirmationSpread(ByVal sBrokerOrderID As String)
        Try
            Dim sData As String = ""
            Dim strFilter As String
            Dim iIndex As Integer = -1
            SyncLock g_arrExchConfirmationSpread_Index
                iIndex = g_arrExchConfirmationSpread_Index.IndexOf(CLng(sBrokerOrderID))
                If iIndex >= 0 Then
                    sData = g_arrExchConfirmationSpread_Data(iIndex)
                    g_arrExchConfirmationSpread_Index.RemoveAt(iIndex)
                    g_arrExchConfirmationSpread_Data.RemoveAt(iIndex)
                End If
            End SyncLock

            If iIndex >= 0 Then
                Dim strOrderDetails() As String
                strOrderDetails = Split(sData, ",")

                'Fetch the Data Row from OrderHistory according to Broker Order ID
                strFilter = "ClientCode='" & strOrderDetails(0) & "' AND BrokerOrderId='" & strOrderDetails(1) & "'"
                Dim odrr() As DataRow = GetDataRow(g_DSSpreadOrderHistory, strFilter, "") 'Order History
                Dim odrrDetails() As DataRow = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId='" & strOrderDetails(1) & "'", "") 'Order Details

                'Change the Status Accordingly
                If odrr.GetUpperBound(0) >= 0 Then

                    odrr(0).BeginEdit()
                    ' An incoming "Placed" status is stored as "Pending". Any other status is
                    ' stored as received.
                    odrr(0)("Status") = IIf(strOrderDetails(9) = "Placed", "Pending", strOrderDetails(9))
                    odrr(0)("ExchOrderId") = strOrderDetails(2)
                    odrr(0)("ExchOrderTime") = strOrderDetails(3)
                    odrr(0)("OrderValidity") = 0
                    odrr(0).EndEdit()
                    odrr(0).AcceptChanges()
                    SyncLock g_DSSpreadOrderHistory
                        g_DSSpreadOrderHistory.Tables(0).AcceptChanges()

                    End SyncLock

                    ' Both of the first two detail rows get the same rate and quantities. With
                    ' only one detail row, reading index 1 throws, and the error is caught and
                    ' logged before the book refresh.
                    If odrrDetails.GetUpperBound(0) >= 0 Then

                        odrrDetails(0).BeginEdit()
                        odrrDetails(0)("Rate") = strOrderDetails(4)
                        odrrDetails(0)("Qty") = strOrderDetails(8)
                        odrrDetails(0)("PendingQty") = strOrderDetails(7)
                        odrrDetails(0).EndEdit()


                        odrrDetails(1).BeginEdit()
                        odrrDetails(1)("Rate") = strOrderDetails(4)
                        odrrDetails(1)("Qty") = strOrderDetails(8)
                        odrrDetails(1)("PendingQty") = strOrderDetails(7)
                        odrrDetails(1).EndEdit()
                        SyncLock g_DSSpreadOrderDetails
                            g_DSSpreadOrderDetails.Tables(0).AcceptChanges()

                        End SyncLock
                    End If

                    If odrrDetails.GetUpperBound(0) >= 0 Then
                        CreateSpreadOrderDetail(strOrderDetails(10), odrr(0), odrrDetails(0), OrdStatusConfByExch, GetDate(), ConfirmationType.ExchConfirmation)
                    End If
                    If Not frmSpreadOrdBook Is Nothing Then
                        ' A "Place" action refreshes the grid by broker order ID. Any other action
                        ' refreshes it by exchange order ID.
                        If strOrderDetails(10) = "Place" Then
                            frmSpreadOrdBook.AddRecordInOrderGrid(odrr(0), True, 0, CInt(strOrderDetails(1)), 0)
                        Else
                            frmSpreadOrdBook.AddRecordInOrderGrid(odrr(0), True, CLng(strOrderDetails(2)), 0, 0)
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Module
