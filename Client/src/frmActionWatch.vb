' Shows a running list of new-high and new-low price events in a grid, newest row on top, filtered
' by exchange, segment and direction checkboxes. On load the form builds the grid and filter
' controls, then replays the events already held in the parallel g_ActionScrip and g_actionDetail
' lists through UpdateActionWatch. That same public method can be called from a non-UI thread, and
' it re-invokes itself on the UI thread. Each event is looked up in g_DSScripMaster and must pass
' getCondition before a row is inserted. The shared iWinCount rises on Load and falls on Disposed,
' so it counts the open instances.
Imports System
Public Class frmActionWatch
    Public WithEvents grActionWatch As New DataGridView
    ''' <summary>
    ''' Each constant is both the column name and its header text, and UpdateActionWatch addresses
    ''' cells by these names, so renaming one changes the header and the cell lookup together.
    ''' </summary>
    Public Const cEXCH = "Exchange"
    Public Const cCODE = "Token"
    Public Const cSYMBOL = "ScripName"
    Public Const cACTIONSTATUS = "Status"
    Public Const cCURRENTRATE = "LastRate"
    Public Const cTIME = "Time"

    'Groups
    Private grbGroupExch As New GroupBox
    Private grbGroupType As New GroupBox
    Private grbGroupHL As New GroupBox
    'Checkboxes
    Private WithEvents chkNSE As New CheckBox
    Private WithEvents chkBSE As New CheckBox
    Private WithEvents chkCash As New CheckBox
    Private WithEvents chkDeri As New CheckBox
    Private WithEvents chkHigh As New CheckBox
    Private WithEvents chkLow As New CheckBox

    ''' <summary>
    ''' Shared by all instances of the form, so it reflects how many windows are open rather than
    ''' anything about this one.
    ''' </summary>
    Public Shared iWinCount As Integer = 0

    ''' <summary>
    ''' The signature matches UpdateActionWatch exactly, so the method can be wrapped in this
    ''' delegate and passed to Me.Invoke with its four arguments.
    ''' </summary>
    Private Delegate Sub cUpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)
    ''' <summary>
    ''' Lays out three 105x26 group boxes in a row with 2 px gaps: the exchange box sits at Left 10,
    ''' the segment box at 10+105+2=117, and the high/low box at 117+105+2=224. Each box holds two
    ''' checkboxes 50 px apart.
    ''' </summary>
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
            ' A doubled ampersand shows a literal "&", because a single one would mark a keyboard
            ' mnemonic in WinForms text.
            chkDeri.Text = "F&&O"
            chkHigh.Text = "High"
            chkLow.Text = "Low"

            chkNSE.AutoSize = True
            chkBSE.AutoSize = True
            chkCash.AutoSize = True
            chkDeri.AutoSize = True
            chkHigh.AutoSize = True
            chkLow.AutoSize = True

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

            ' With every box checked at start, getCondition accepts every combination it
            ' recognises until the user clears one.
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
    Private Sub frmActionWatch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            iWinCount = iWinCount - 1
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' The columns must exist before FillActionGrid runs, because UpdateActionWatch drops any event
    ''' while the grid has no columns. The grid is sized 8 px narrower and 55 px shorter than the
    ''' form.
    ''' </summary>
    Private Sub frmActionWatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            iWinCount = iWinCount + 1
            Me.Controls.Add(grActionWatch)
            AddOtherControls()
            GridSetting(grActionWatch)
            grActionWatch.ScrollBars = ScrollBars.Both
            grActionWatch.Width = Me.Width - 8
            grActionWatch.Height = Me.Height - 55
            grActionWatch.MultiSelect = False

            grActionWatch.Columns.Add(cEXCH, cEXCH)
            grActionWatch.Columns.Add(cCODE, cCODE)
            grActionWatch.Columns.Add(cSYMBOL, cSYMBOL)
            grActionWatch.Columns.Add(cACTIONSTATUS, cACTIONSTATUS)
            grActionWatch.Columns.Add(cCURRENTRATE, cCURRENTRATE)
            grActionWatch.Columns.Add(cTIME, cTIME)

            ' Shows the last rate with two decimals.
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##.00"
            grActionWatch.Columns(cEXCH).Width = 30
            grActionWatch.Columns(cSYMBOL).Width = 150
            grActionWatch.Columns(cCODE).Width = 60
            grActionWatch.Columns(cACTIONSTATUS).Width = 70
            grActionWatch.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns(cCURRENTRATE).Width = 55
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Dim i As Integer
            ' Sorting is turned off so that a header click cannot reorder the rows, which keeps
            ' the newest event in row 0.
            For i = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            Call FillActionGrid()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replays stored events: g_actionDetail(i) holds "rate,status,time" for the scrip at the same
    ''' index in g_ActionScrip. Its fields are implicitly converted to Double and Date. A short or
    ''' unconvertible entry throws, and the catch ends the whole replay at that point.
    ''' </summary>
    Private Sub FillActionGrid()
        Try
            Dim i As Int16
            Dim arr() As String

            For i = 0 To g_ActionScrip.Count - 1
                arr = Split(g_actionDetail(i), ",")
                Call UpdateActionWatch(g_ActionScrip(i), arr(0), arr(1), arr(2))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Sub UpdateActionWatch(ByVal ScripCode As Long, ByVal LastRate As Double, ByVal Status As String, ByVal Time As Date)
        Try
            'Update grid here
            If Me.InvokeRequired Then
                Dim objUpd As New cUpdateActionWatch(AddressOf UpdateActionWatch)
                Me.Invoke(objUpd, New Object() {ScripCode, LastRate, Status, Time})
            Else
                ' Events that arrive before Load has built the columns are discarded.
                If grActionWatch.Columns.Count <= 0 Then Exit Sub
                Dim sFilter As String = ""
                ' The code is quoted as text, so code 1234 gives the filter ScripCode='1234'.
                sFilter = "ScripCode='" & ScripCode & "'"
                Dim drScips() As DataRow = GetDataRow(g_DSScripMaster, sFilter)
                ' A scrip with no master row is ignored.
                If drScips.GetUpperBound(0) < 0 Then Exit Sub
                ' The exchange and segment come from the master row, not from the caller, and all
                ' three values are trimmed before the filter compares them.
                If getCondition(Trim(drScips(0)("Exch")), Trim(drScips(0)("ExchType")), Trim(Status)) = False Then Exit Sub

                ' Inserting at index 0 puts the newest event first, and every later assignment
                ' targets that new row.
                grActionWatch.Rows.Insert(0)
                ' This colour test is case-sensitive, while getCondition compares the status
                ' case-insensitively. A status of "NEW HIGH" therefore passes the filter but is
                ' drawn in the down colour.
                If Status = "New High" Then
                    grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                Else
                    grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor
                End If
                grActionWatch.Rows(0).Cells(cCODE).Value = ScripCode
                grActionWatch.Rows(0).Cells(cSYMBOL).Value = Trim(drScips(0)("Name"))
                grActionWatch.Rows(0).Cells(cEXCH).Value = Trim(drScips(0)("Exch"))
                grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status
                ' Rounds through a formatted string, so 101.456 becomes "101.46" and is stored as
                ' 101.46.
                grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format(LastRate, "#0.00"))
                grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the exchange, the segment and the status each pass their checked box.
    ''' NSE accepts segments "C" and "D", while BSE accepts only "C". Any other exchange, segment or
    ''' status returns False. For example, Exch "B" with ExchType "D" is rejected whatever is
    ''' checked.
    ''' </summary>
    Private Function getCondition(ByVal sExch As String, ByVal sExchType As String, ByVal sStatus As String) As Boolean
        Try

            If sExch = "N" And chkNSE.Checked = True Then

                If sExchType = "C" And chkCash.Checked = True Then
                    If (sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True) Then
                        getCondition = True
                        Exit Function
                    ElseIf (sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True) Then
                        getCondition = True
                        Exit Function
                    End If
                ElseIf sExchType = "D" And chkDeri.Checked = True Then
                    If (sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True) Then
                        getCondition = True
                        Exit Function
                    ElseIf (sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True) Then
                        getCondition = True
                        Exit Function
                    End If

                End If
            ElseIf sExch = "B" And chkBSE.Checked = True Then
                If sExchType = "C" And chkCash.Checked = True Then
                    If (sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True) Then
                        getCondition = True
                        Exit Function
                    ElseIf (sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True) Then
                        getCondition = True
                        Exit Function
                    End If
                End If
            End If
            getCondition = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            getCondition = False
        End Try
    End Function

    ''' <summary>
    ''' F&amp;O is disabled when BSE is the only exchange checked, because getCondition never
    ''' accepts BSE with segment "D". Disabling the box leaves its checked state unchanged.
    ''' </summary>
    Private Sub chkBSE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkBSE.CheckedChanged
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

    ''' <summary>
    ''' Applies the same rule as the BSE handler, so the F&amp;O state is recalculated whichever
    ''' exchange box changes.
    ''' </summary>
    Private Sub chkNSE_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged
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

    Private Sub grActionWatch_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grActionWatch.DoubleClick
        Try
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
