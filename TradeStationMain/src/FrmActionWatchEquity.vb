' Shows equity price alerts (new high or new low) in a grid with the newest on top, filtered by
' three pairs of checkboxes for exchange, segment and direction. On load it builds the filter
' boxes and grid, restores saved column widths and window position, then replays the stored alerts
' from the shared lists g_ActionScripEquity and g_actionDetailEquity through UpdateActionWatch.
' UpdateActionWatch can also be called from other threads: it moves onto the UI thread, resolves
' the scrip in g_ScripInHash and adds a row only when getCondition accepts it. Column width
' changes and the end of a move or resize write the layout back to settings, and the shared
' iWinCount tracks how many instances are open.
Partial Public Class frmActionWatchEquity

    Private m_form As MarketAnalysisFormName
    ''' <summary>
    ''' Public so code outside the form can reach the grid; rows are only ever added at index 0 by
    ''' UpdateActionWatch.
    ''' </summary>
    Public WithEvents grActionWatch As New DataGridView

    ''' <summary>
    ''' Each constant is both a column's Name and its header text, and cells are addressed by these
    ''' names.
    ''' </summary>
    Public Const cEXCH As String = "Exchange"
    Public Const cEXCHTYPE As String = "ExchType"
    Public Const cCODE As String = "Token"
    Public Const cSYMBOL As String = "ScripName"
    Public Const cACTIONSTATUS As String = "Status"
    Public Const cCURRENTRATE As String = "LastRate"
    Public Const cTIME As String = "Time"

    Private grbGroupExch As New GroupBox
    Private grbGroupType As New GroupBox
    Private grbGroupHL As New GroupBox
    Private WithEvents chkNSE As New CheckBox
    Private WithEvents chkBSE As New CheckBox
    Private WithEvents chkCash As New CheckBox
    Private WithEvents chkDeri As New CheckBox
    Private WithEvents chkHigh As New CheckBox
    Private WithEvents chkLow As New CheckBox

    ''' <summary>
    ''' Shared by all instances: Load adds one and Disposed takes one away, so it holds the number
    ''' of open windows.
    ''' </summary>
    Public Shared iWinCount As Integer = 0
    Private Sub AddOtherControls()
        Try
            Me.Controls.Add(grbGroupExch)
            Me.Controls.Add(grbGroupType)
            Me.Controls.Add(grbGroupHL)
            grbGroupExch.Controls.Add(chkNSE)
            grbGroupExch.Controls.Add(chkBSE)

            grbGroupType.Controls.Add(chkCash)
            grbGroupType.Controls.Add(chkDeri)
            grbGroupHL.Controls.Add(chkHigh)
            grbGroupHL.Controls.Add(chkLow)


            chkNSE.Text = "NSE"
            chkBSE.Text = "BSE"

            chkCash.Text = "Cash"
            ' A doubled ampersand shows a literal "&", giving "F&O" instead of making "O" a
            ' mnemonic.
            chkDeri.Text = "F&&O"

            chkHigh.Text = "High"
            chkLow.Text = "Low"

            chkNSE.AutoSize = True
            chkBSE.AutoSize = True

            chkCash.AutoSize = True
            chkDeri.AutoSize = True

            chkHigh.AutoSize = True
            chkLow.AutoSize = True

            ' The three boxes sit side by side with a 2 pixel gap: lefts are 10, 117 (10+105+2)
            ' and 224 (117+105+2).
            grbGroupExch.Width = 105
            grbGroupExch.Height = 26
            grbGroupType.Width = 105
            grbGroupType.Height = 26
            grbGroupHL.Width = 105
            grbGroupHL.Height = 26

            grbGroupExch.Left = 10
            grbGroupExch.Top = 20
            grbGroupType.Left = grbGroupExch.Left + grbGroupExch.Width + 2
            grbGroupType.Top = grbGroupExch.Top
            grbGroupHL.Left = grbGroupType.Left + grbGroupType.Width + 2
            grbGroupHL.Top = grbGroupExch.Top

            ' Inside each group the first box is at left 3 and the second at 53, so the two fit in
            ' the 105 pixel width.
            chkNSE.Left = 3
            chkNSE.Top = 7
            chkBSE.Left = chkNSE.Left + 50
            chkBSE.Top = chkNSE.Top


            chkCash.Left = 3
            chkCash.Top = 7
            chkDeri.Left = chkCash.Left + 50
            chkDeri.Top = chkCash.Top

            chkHigh.Left = 3
            chkHigh.Top = 7
            chkLow.Left = chkHigh.Left + 50
            chkLow.Top = chkHigh.Top

            ' Every filter starts checked, so at first every alert that getCondition can accept is
            ' shown.
            chkNSE.Checked = True
            chkBSE.Checked = True

            chkCash.Checked = True
            chkDeri.Checked = True

            chkHigh.Checked = True
            chkLow.Checked = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmActionWatch_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            iWinCount -= 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The order matters: the group boxes must be placed before the grid uses their Bottom, and the
    ''' columns must exist before ResetColumns and the name-based width settings touch them.
    ''' </summary>
    Private Sub frmActionWatch_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            iWinCount += 1
            Dim i As Int32
            Me.Controls.Add(grActionWatch)
            AddOtherControls()

            GridSetting(grActionWatch)
            grActionWatch.ScrollBars = ScrollBars.Both
            ' Bottom is 20 + 26 = 46, so the grid starts just below the filter row and fills the
            ' rest of the client area.
            grActionWatch.Top = grbGroupExch.Bottom
            grActionWatch.Width = Me.Width - 8
            grActionWatch.Height = Me.ClientSize.Height - grActionWatch.Top
            grActionWatch.MultiSelect = False


            grActionWatch.Columns.Add(cEXCH, cEXCH)
            grActionWatch.Columns.Add(cEXCHTYPE, cEXCHTYPE)
            grActionWatch.Columns.Add(cCODE, cCODE)
            grActionWatch.Columns.Add(cSYMBOL, cSYMBOL)
            grActionWatch.Columns.Add(cACTIONSTATUS, cACTIONSTATUS)
            grActionWatch.Columns.Add(cCURRENTRATE, cCURRENTRATE)
            grActionWatch.Columns.Add(cTIME, cTIME)


            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Format = ("##.00")

            ' ResetColumns returns False when nothing is saved or reading fails, and only then are
            ' these default widths applied.
            If ResetColumns(MarketAnalysisFormName.FrmActtionWatchEQ) = False Then
                grActionWatch.Columns(cEXCH).Width = 30
                grActionWatch.Columns(cEXCHTYPE).Width = 30
                grActionWatch.Columns(cSYMBOL).Width = 150
                grActionWatch.Columns(cCODE).Width = 60
                grActionWatch.Columns(cACTIONSTATUS).Width = 70

            End If
            grActionWatch.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' The rate column width is set after the restore, so it is 55 whatever was saved.
            grActionWatch.Columns(cCURRENTRATE).Width = 55
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Sorting is turned off so the newest-first order from Insert(0) is kept.
            For i = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            ' A saved height above 10 is taken to mean a stored position exists; otherwise the
            ' designer's position stays.
            If g_FrmActionWatchEQ.Height > 10 Then
                Me.Left = g_FrmActionWatchEQ.Left
                Me.Top = g_FrmActionWatchEQ.Top
                Me.Width = g_FrmActionWatchEQ.Width
                Me.Height = g_FrmActionWatchEQ.Height
            End If

            FillActionGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The two shared lists are paired by index, and each detail string holds "rate,status,time".
    ''' Because every row goes in at the top, the last entry ends up first. A bad number or date, or
    ''' a list too long for Int16, raises an exception that the Catch logs, and the remaining
    ''' entries are not replayed.
    ''' </summary>
    Private Sub FillActionGrid()
        Try
            Dim i As Int16
            Dim temparr() As String
            For i = 0 To (g_ActionScripEquity.Count - 1)
                temparr = Split(g_actionDetailEquity.Item(i), ",")
                UpdateActionWatch(g_ActionScripEquity.Item(i), CDbl(temparr(0)), temparr(1), CDate(temparr(2)))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

    End Sub
    Private Delegate Sub cUpdateActionWatch(ByVal ScripCode As String, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)
    ''' <summary>
    ''' Rows are only added, never updated or removed, so each call adds at most one row.
    ''' </summary>
    Public Sub UpdateActionWatch(ByVal ScripCode As String, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)
        Try
            If Me.InvokeRequired Then
                Dim d As New cUpdateActionWatch(AddressOf UpdateActionWatch)
                ' Invoke blocks the calling thread until the UI thread has run this same method
                ' with the same arguments.
                Me.Invoke(d, New Object() {ScripCode, LastRate, Status, Time})
            Else
                Dim z As New ScripMasterForHashTbl
                ' Before Load has added the columns there is nothing to fill, so the alert is
                ' dropped.
                If grActionWatch.Columns.Count <= 0 Then Exit Sub
                ' The hash key moves the code's last two characters to the front. For example,
                ' "12345NC" becomes "N" & "C" & "12345" = "NC12345". A code shorter than two
                ' characters makes Substring throw, and the Catch logs it.
                If g_ScripInHash.ContainsKey(ScripCode.Substring(Len(ScripCode) - 2, 1) & ScripCode.Substring(Len(ScripCode) - 1, 1) & ScripCode.Substring(0, Len(ScripCode) - 2)) Then
                    z = g_ScripInHash(ScripCode.Substring(Len(ScripCode) - 2, 1) & ScripCode.Substring(Len(ScripCode) - 1, 1) & ScripCode.Substring(0, Len(ScripCode) - 2))
                    If getCondition(z.Exch, z.Exchtype, Trim(Status)) = True Then
                        grActionWatch.Rows.Insert(0)
                        ' The colour depends on an exact, case-sensitive match with "New High".
                        ' Any other status, including "New Low", gets the down colour.
                        If Status = "New High" Then
                            grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                        Else
                            grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor
                        End If
                        grActionWatch.Rows(0).Cells(cCODE).Value = Trim(z.ScripCode)
                        grActionWatch.Rows(0).Cells(cSYMBOL).Value = Trim(z.Name)
                        grActionWatch.Rows(0).Cells(cEXCH).Value = Trim(z.Exch)
                        grActionWatch.Rows(0).Cells(cEXCHTYPE).Value = Trim(z.Exchtype)
                        grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status
                        ' Formatting rounds to two places before converting back to a number, for
                        ' example 7.456 becomes "7.46" and then 7.46. The column format then shows
                        ' it with two decimals.
                        grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format(LastRate, "#0.00"))
                        ' "HH" is a 24-hour clock, so 13:05:09 shows as 13:05:09.
                        grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' An alert passes only if its exchange, its segment and its direction are each checked. NSE
    ''' accepts segment "C" or "D", while BSE accepts only "C". Status is compared without regard to
    ''' case. For example, Exch "B" with type "D" returns False whatever is ticked, and any unknown
    ''' code falls through to False.
    ''' </summary>
    Private Function getCondition(ByVal sExch As String, ByVal sExchType As String, ByVal sStatus As String) As Boolean
        Try
            If sExch = "N" And chkNSE.Checked = True Then
                If sExchType = "C" And chkCash.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                ElseIf sExchType = "D" And chkDeri.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                End If
            ElseIf sExch = "B" And chkBSE.Checked = True Then
                If sExchType = "C" And chkCash.Checked = True Then
                    If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                        Return True
                    ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                        Return True
                    End If
                End If
            End If
            Return False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function


    Private Sub chkBSE_CheckedChanged(sender As Object, e As EventArgs) Handles chkBSE.CheckedChanged
        Try
            ' F&O is disabled when BSE is the only exchange ticked, which matches getCondition
            ' having no BSE branch for segment "D". Disabling does not uncheck it.
            If chkBSE.Checked = True And chkNSE.Checked = False Then
                chkDeri.Enabled = False
            Else
                chkDeri.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same rule as the BSE handler, so the F&amp;O state is right whichever exchange box
    ''' changes.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(sender As Object, e As EventArgs) Handles chkNSE.CheckedChanged
        Try
            If chkBSE.Checked = True And chkNSE.Checked = False Then
                chkDeri.Enabled = False
            Else
                chkDeri.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub grActionWatch_DoubleClick(sender As Object, e As EventArgs) Handles grActionWatch.DoubleClick

    End Sub


    ''' <summary>
    ''' Fires for every width change, including the ones Load makes, and each time it saves the
    ''' whole layout.
    ''' </summary>
    Private Sub grActionWatch_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grActionWatch.ColumnWidthChanged
        Try
            Dim iCol As Integer
            Dim strCol As String = ""
            Dim strColVal As String = ""
            Dim iFormName As String = MarketAnalysisFormName.FrmActtionWatchEQ
            Cursor = Cursors.WaitCursor
            For iCol = 0 To grActionWatch.Columns.Count - 1
                strCol = strCol & grActionWatch.Columns(iCol).Name & ","
                ' Each column adds "Name|Width|DisplayIndex,", for example "LastRate|55|5,". Both
                ' strings end with a comma, which ResetColumns relies on.
                strColVal = strColVal & grActionWatch.Columns(iCol).Name & "|" & grActionWatch.Columns(iCol).Width & "|" & grActionWatch.Columns(iCol).DisplayIndex & ","
            Next
            SaveSMarketAnalSetting(iFormName, strCol, strColVal)

            Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' This repeats the cursor reset outside the Try, so the wait cursor is cleared even when
        ' saving throws.
        Me.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

    Private Function ResetColumns(ByVal m_pFormName As MarketAnalysisFormName) As Boolean
        Try
            Dim i As Integer
            Dim ColumnName() As String
            Dim ColumnValues() As String
            Dim Index As Integer
            Dim Width As Integer
            Dim OtherSetting As OtherGridSetting

            ' Saved settings are looked up by g_OrderRequestCode together with the form name, and
            ' Nothing means no layout has been stored.
            OtherSetting = getotherGridSetting(g_OrderRequestCode, m_pFormName)
            If OtherSetting Is Nothing Then
                Return False
            End If
            ColumnName = Split(OtherSetting.columnName, ",")
            ColumnValues = Split(OtherSetting.ColumnValues, ",")
            ' The trailing comma from the save leaves an empty last element, so the loop stops one
            ' short. For example, 7 columns split into 8 items (upper bound 7), and the loop runs
            ' from 0 to 6.
            For i = 0 To ColumnName.GetUpperBound(0) - 1
                Index = Split(ColumnValues(i), "|")(2)
                Width = Split(ColumnValues(i), "|")(1)
                If m_pFormName = MarketAnalysisFormName.FrmActtionWatchEQ Then
                    If Not grActionWatch.Columns.Contains(ColumnName(i)) Then
                        grActionWatch.Columns.Add(Index, ColumnName(i))
                    End If
                    ' The width is applied to the column at the position given by the saved third
                    ' field. For example, "LastRate|55|5" sets Columns(5) to 55. A malformed entry
                    ' throws, and the function returns False.
                    grActionWatch.Columns(Index).Width = Width
                End If
            Next

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function


    ''' <summary>
    ''' ResizeEnd also fires after a move, so both position and size are saved, passed as left, top,
    ''' height and width under "FrmActionWatchEQ".
    ''' </summary>
    Private Sub frmActionWatchEquity_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Try
            MarketAnalyserWinPos("FrmActionWatchEQ", Me.Left, Me.Top, Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
