' Restores the chart's colours, volume panel, interval and draw type from a saved encrypted
' settings string. It also handles a custom date range, picked with two date pickers, that redraws
' the chart over historical data, and it can clear the chart. A failure in a handler is raised
' through OnError rather than thrown to the caller.
Imports AxSTOCKCHARTXLib

Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl

#Region "Variables"

#Region "Chart Period Declaration"
#End Region

#End Region

#Region "Public Functions"
    Private Sub LoadChartSetting(ByVal filename As Object)
        Try
            ' Sections are separated by "|". Within a section, "@" separates fields, and field 0
            ' is never read. Section 0 holds the up and down colours, section 1 the volume flag
            ' and interval, and section 2 the draw type.
            Dim lst As String() = CStr(LoadEncryptedStringFromDisk(CStr(filename))).Split("|"c)
            'Up Color
            Dim A As Integer = Convert.ToInt32(lst(0).Split("@"c)(1).Split(","c)(0))
            Dim R As Integer = Convert.ToInt32(lst(0).Split("@"c)(1).Split(","c)(1))
            Dim G As Integer = Convert.ToInt32(lst(0).Split("@"c)(1).Split(","c)(2))
            Dim B As Integer = Convert.ToInt32(lst(0).Split("@"c)(1).Split(","c)(3))
            ' Color.FromArgb throws if any part falls outside 0 to 255, which sends control to the
            ' default colours below.
            UpColor = Color.FromArgb(A, R, G, B)

            'Down Color
            A = Convert.ToInt32(lst(0).Split("@"c)(2).Split(","c)(0))
            R = Convert.ToInt32(lst(0).Split("@"c)(2).Split(","c)(1))
            G = Convert.ToInt32(lst(0).Split("@"c)(2).Split(","c)(2))
            B = Convert.ToInt32(lst(0).Split("@"c)(2).Split(","c)(3))
            DownColor = Color.FromArgb(A, R, G, B)
            'Volume
            ShowVolumePanel = CBool(lst(1).Split("@"c)(1))
            m_InterVal = CInt(lst(1).Split("@"c)(2))

            'Chart
            m_ChartDrawType = CType(CInt(lst(2).Split("@"c)(1)), enumChartDrawType)

            ' The menu check is synced only when every field parsed.
            VolumePanelToolStripMenuItem.Checked = ShowVolumePanel
        Catch X As Exception
            ' On any failure both colours are reset to defaults. Values already assigned from
            ' sections 1 and 2 keep whatever was read before the error.
            UpColor = ColorTranslator.FromOle(RGB(15, 217, 16))
            DownColor = Color.Red
            RaiseEvent OnError(X.StackTrace, X.ToString)
        End Try
    End Sub
#End Region

#Region "Events"


#Region "Generic Events"

    Private Sub ZoomInToolStripMenuItem_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles ZoomInToolStripMenuItem.Paint

    End Sub

    Private Sub lblCustomPeriod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim frmPeriod As New frmCustomPeriod
            frmPeriod.StartPosition = FormStartPosition.CenterScreen
            frmPeriod.Show()
            frmPeriod.Focus()
            frmPeriod.MdiParent = CType(m_SetMdiParent, Form)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub ShowCustomPeriod(ByVal blnShow As Boolean)
        Try
            dtFromPeriod.Visible = blnShow
            dtToPeriod.Visible = blnShow
            lblFrom.Visible = blnShow
            lblTo.Visible = blnShow
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Custom Period"

    Private Sub GenerateCustomChart()
        ' DateDiff counts whole days from the start picker to the end picker, so the result is
        ' negative when the end comes first.
        Dim dayDiff As Integer = CInt(DateDiff(DateInterval.DayOfYear, dtFromPeriod.Value, dtToPeriod.Value))
        ' For example, 1 to 2 January gives 1 and is rejected, while 1 to 3 January gives 2 and is
        ' accepted. A rejected pick puts both pickers back to the last accepted range.
        If dayDiff < 2 Then
            MessageBox.Show("Please select date interval greater than 3 days")
            dtFromPeriod.Value = PrevStartDate
            dtToPeriod.Value = PrevEndDate
            Exit Sub
        Else
            FromDate = dtFromPeriod.Value
            ToDate = dtToPeriod.Value
            ' The accepted range is remembered so a later invalid pick can revert to it.
            PrevStartDate = FromDate
            PrevEndDate = ToDate
        End If
        ChangeDrawPeriodForHistorical(0)
    End Sub

    ''' <summary>
    ''' Closing either picker re-checks the whole range, because the check needs both dates.
    ''' </summary>
    Private Sub dtFromPeriod_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtFromPeriod.CloseUp
        Try
            GenerateCustomChart()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub dtToPeriod_CloseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtToPeriod.CloseUp
        Try
            GenerateCustomChart()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

    Public Sub ClearChart()
        StockChartX1.ClearDrawings()
        StockChartX1.ClearAllSeries()
        StockChartX1.RemoveAllSeries()
        ActiveIndicators.Clear()
        ' Both are set to 0 so that no scroll range is left over from the cleared series.
        Me.HScrollBar1.Maximum = 0
        Me.HScrollBar1.Value = 0
    End Sub

#End Region


#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

#End Region

End Class
