' Shows a live, newest-first list of commodity scrips that hit a new high or new low, with check
' boxes that filter which kinds are added. On load the form builds the grid, applies saved column
' widths and window position, then replays the buffered action lists through UpdateActionWatch,
' the same entry point other threads call for live updates. Column width changes and resize ends
' are written back to saved settings. The shared iWinCount tracks how many instances are open.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Util

Public Class FrmActionWatchCommodity
    ''' <summary>
    ''' Raised in Load and lowered in Disposed, so it counts instances that have loaded and not yet
    ''' been disposed.
    ''' </summary>
    Public Shared iWinCount As Integer = 0

    Public WithEvents grActionWatch As New DataGridView
    Public Const cEXCH = "Exchange"
    Public Const cCODE = "Token"
    Public Const cSYMBOL = "ScripName"
    Public Const cACTIONSTATUS = "Status"
    Public Const cCURRENTRATE = "LastRate"
    Public Const cTIME = "Time"

    Private grbGroupHL As New System.Windows.Forms.GroupBox
    Private WithEvents chkHigh As New System.Windows.Forms.CheckBox
    Private WithEvents chkLow As New System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Both boxes start checked, so highs and lows are shown until the user clears one; the state
    ''' is read only when a row is inserted, so clearing a box leaves rows already shown.
    ''' </summary>
    Private Sub AddOtherControls()
        Try
            Me.Controls.Add(grbGroupHL)
            grbGroupHL.Controls.Add(chkHigh)
            grbGroupHL.Controls.Add(chkLow)
            chkHigh.Text = "High"
            chkLow.Text = "Low"
            chkHigh.AutoSize = True
            chkLow.AutoSize = True
            grbGroupHL.Width = 105
            grbGroupHL.Height = 26
            grbGroupHL.Left = 10
            grbGroupHL.Top = 20
            chkHigh.Left = 3
            chkHigh.Top = 7
            chkLow.Left = chkHigh.Left + 50
            chkLow.Top = chkHigh.Top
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
    ''' Columns must exist before ResetColumns and FillActionGrid run, because UpdateActionWatch
    ''' exits when the grid has no columns.
    ''' </summary>
    Private Sub frmActionWatch_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            iWinCount += 1

            Me.Controls.Add(grActionWatch)
            AddOtherControls()

            Dim iIdx As Integer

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

            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Format = "##.00"

            ' Defaults apply only when no saved layout was found or applying it failed.
            If ResetColumns(MarketAnalysisFormName.FrmActtionWatchComm) = False Then

                grActionWatch.Columns(cEXCH).Width = 30
                grActionWatch.Columns(cSYMBOL).Width = 150
                grActionWatch.Columns(cCODE).Width = 60
                grActionWatch.Columns(cACTIONSTATUS).Width = 70
                grActionWatch.Columns(cCURRENTRATE).Width = 55

            End If

            ' A saved height of 10 or less is taken as no saved position, and the designer's
            ' bounds are kept.
            If g_FrmActionWatchComm.Height > 10 Then

                Me.Left = g_FrmActionWatchComm.Left
                Me.Top = g_FrmActionWatchComm.Top
                Me.Width = g_FrmActionWatchComm.Width
                Me.Height = g_FrmActionWatchComm.Height

            End If

            grActionWatch.Columns(cCODE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grActionWatch.Columns(cCURRENTRATE).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

            ' Sorting is turned off so the newest entry stays at the top.
            For iIdx = 0 To grActionWatch.Columns.Count - 1
                grActionWatch.Columns(iIdx).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            FillActionGrid()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The two global lists are index-aligned: each ScripCode entry pairs with a detail string
    ''' "rate,status,time". A short detail string or a bad date throws, which is logged and stops
    ''' the replay at that entry.
    ''' </summary>
    Private Sub FillActionGrid()

        Try
            Dim ctr As Int16
            Dim sTmp() As String
            For ctr = 0 To g_ActionScripCommodity.Count - 1
                sTmp = Split(g_actionDetailCommodity(ctr), ",")
                Call UpdateActionWatch(g_ActionScripCommodity(ctr), sTmp(0), sTmp(1), CDate(sTmp(2)))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Delegate Sub cUpdateActionWatch(ScripCode As Long, LastRate As Double, Status As String, Time As Date)
    ''' <summary>
    ''' Safe to call from any thread: off the UI thread it re-enters itself through a synchronous
    ''' Invoke. A scrip missing from the scrip master, or a status the check boxes filter out, adds
    ''' nothing.
    ''' </summary>
    Public Sub UpdateActionWatch(ScripCode As Long, LastRate As Double, Status As String, Time As Date)
        Try
            If InvokeRequired Then
                Dim d As New cUpdateActionWatch(AddressOf UpdateActionWatch)
                Me.Invoke(d, New Object() {ScripCode, LastRate, Status, Time})
            Else
                Dim sQuery As String = ""
                Dim Row() As DataRow
                If grActionWatch.Columns.Count <= 0 Then Exit Sub

                sQuery = "ScripCode='" & ScripCode & "'"
                Row = GetDataRow(g_DSScripMaster, sQuery, "")
                If Row.GetUpperBound(0) >= 0 Then
                    If getCondition(Trim(Status)) = True Then
                        ' Inserting at index 0 puts the latest event on top.
                        grActionWatch.Rows.Insert(0, New Object() {})
                        ' This test is exact and case-sensitive, so every other accepted status,
                        ' including "New Low", gets the down colour.
                        If Status = "New High" Then
                            grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.UpPriceColor
                        Else
                            grActionWatch.Rows(0).DefaultCellStyle.ForeColor = GeneralSetting.DownPriceColor

                        End If
                        grActionWatch.Rows(0).Cells(cCODE).Value = ScripCode
                        grActionWatch.Rows(0).Cells(cSYMBOL).Value = Trim(Row(0)("Name"))
                        grActionWatch.Rows(0).Cells(cEXCH).Value = Trim(Row(0)("Exch"))
                        grActionWatch.Rows(0).Cells(cACTIONSTATUS).Value = Status
                        ' Rounds to two decimals before storing, for example 123.456 becomes
                        ' 123.46.
                        grActionWatch.Rows(0).Cells(cCURRENTRATE).Value = CDbl(Format(LastRate, "#0.00"))
                        ' "HH" is a 24-hour clock, so 14:05:09 shows as 14:05:09.
                        grActionWatch.Rows(0).Cells(cTIME).Value = Format(Time, "HH:mm:ss")
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The compare ignores case, and the caller trims, so " new low " counts as a low.
    ''' </summary>
    Private Function getCondition(sStatus As String) As Boolean
        Try
            If sStatus.ToUpper = "NEW HIGH" And chkHigh.Checked = True Then
                Return True
            ElseIf sStatus.ToUpper = "NEW LOW" And chkLow.Checked = True Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Returns True only when a saved layout exists and every entry applied; a missing layout jumps
    ''' past the Try and returns False, as does any exception. Each saved value has the form
    ''' "Name|Width|DisplayIndex".
    ''' </summary>
    Private Function ResetColumns(ByVal m_pFormName As MarketAnalysisFormName) As Boolean
        Try

            Dim i As Integer
            Dim sColumnName() As String
            Dim sColumnValue() As String

            Dim iColumnIndex As Integer
            Dim iColumnWidth As Integer

            Dim loadSettingInfo As OtherGridSetting

            loadSettingInfo = getotherGridSetting(g_OrderRequestCode, m_pFormName)
            If loadSettingInfo Is Nothing Then Exit Try

            sColumnName = Split(loadSettingInfo.columnName, ",")
            sColumnValue = Split(loadSettingInfo.ColumnValues, ",")

            ' The saved string ends with a comma, so Split yields an empty last element; stopping
            ' one short skips it.
            For i = 0 To sColumnName.GetUpperBound(0) - 1
                iColumnIndex = Split(sColumnValue(i), "|")(2)
                iColumnWidth = Split(sColumnValue(i), "|")(1)
                Select Case m_pFormName
                    Case MarketAnalysisFormName.FrmActtionWatchComm
                        If grActionWatch.Columns.Contains(sColumnName(i)) = False Then
                            grActionWatch.Columns.Add(iColumnIndex, sColumnName(i))
                        End If
                        grActionWatch.Columns(iColumnIndex).Width = iColumnWidth
                End Select
            Next
            ResetColumns = True
            Exit Function

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Exit Try
        End Try

        ResetColumns = False

    End Function

    ''' <summary>
    ''' This also fires for widths set by code, including during Load, so each such change rewrites
    ''' the setting. With two columns the strings come out as "Exchange,Token," and
    ''' "Exchange|30|0,Token|60|1,", the format ResetColumns reads back.
    ''' </summary>
    Private Sub grActionWatch_ColumnWidthChanged(sender As Object, e As DataGridViewColumnEventArgs) Handles grActionWatch.ColumnWidthChanged
        Try

            Dim i As Integer
            Dim sColumnName As String = ""
            Dim sColumnValue As String = ""
            Dim sFormCode As String = CStr(7)

            Me.Cursor = Cursors.WaitCursor

            For i = 0 To grActionWatch.Columns.Count - 1
                sColumnName = sColumnName & grActionWatch.Columns(i).Name & ","
                sColumnValue = sColumnValue & grActionWatch.Columns(i).Name & "|" & grActionWatch.Columns(i).Width & "|" & grActionWatch.Columns(i).DisplayIndex & ","
            Next


            SaveSMarketAnalSetting(sFormCode, sColumnName, sColumnValue)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Repeated here so the cursor is restored even when the loop or save throws.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub grActionWatch_DoubleClick(sender As Object, e As EventArgs) Handles grActionWatch.DoubleClick
    End Sub

    Private Sub FrmActionWatchCommodity_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Try
            ' The position goes through CShort, so a left or top beyond the Short range throws and
            ' is only logged.
            MarketAnalyserWinPos("FrmActionWatchComm", CShort(Me.Left), CShort(Me.Top), Me.Height, Me.Width)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
