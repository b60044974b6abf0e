''' <summary>
''' A separate window that shows one market-analysis grid and, when closed, gives that grid back to
''' the main analysis form as a tab. WindowType must be set before MyGrid, because the MyGrid setter
''' calls CreateControls, which reads m_WindowType to set the title and dock the grid. On closing,
''' the form shows the shared analysis form again at g_marketAnalyser's bounds if it is hidden, then
''' puts back the matching tab page. Pressing Escape closes the window and runs the same steps.
''' </summary>
Public Class frmSingleMrkAnalysis

    Private m_WindowType As MarketAnalysis
    Public m_Grid As DataGridView
    Public Property WindowType() As MarketAnalysis
        Get
            Return m_WindowType
        End Get
        Set(ByVal Value As MarketAnalysis)
            m_WindowType = Value
        End Set

    End Property


    Public Property MyGrid() As DataGridView
        Get
            Return m_Grid
        End Get
        Set(ByVal Value As DataGridView)
            m_Grid = Value
            ' Setting MyGrid again adds the new grid as a second control; it does not replace the
            ' first one.
            CreateControls()
        End Set
    End Property

    Private Sub CreateControls()
        Try
            ' For a window type other than these three, nothing is added, so the window stays
            ' empty with its default title.
            If m_WindowType = MarketAnalysis.ActionWatch Then
                Text = "Action Watch"
                Me.Controls.Add(m_Grid)
                m_Grid.Dock = DockStyle.Fill
            ElseIf m_WindowType = MarketAnalysis.Week52High Then
                Text = "52 Week High"
                Me.Controls.Add(m_Grid)
                m_Grid.Dock = DockStyle.Fill
            ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                Text = "52 Week Low"
                Me.Controls.Add(m_Grid)
                m_Grid.Dock = DockStyle.Fill
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmSingleMrkAnalysis_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim index As Integer = 0
        Try
            If Not frmMDI.objMarketAnal Is Nothing Then
                If frmMDI.objMarketAnal.Visible = False Then
                    ' The bounds are copied into the p properties before Show, so the form reopens
                    ' where g_marketAnalyser sits.
                    frmMDI.objMarketAnal.pLeft = g_marketAnalyser.Left
                    frmMDI.objMarketAnal.pTop = g_marketAnalyser.Top
                    frmMDI.objMarketAnal.pHeight = g_marketAnalyser.Height
                    frmMDI.objMarketAnal.pWidth = g_marketAnalyser.Width
                    frmMDI.objMarketAnal.Show()
                End If
                ' ActionWatch has no branch here, so closing it puts no tab back.
                If m_WindowType = MarketAnalysis.Week52High Then
                    ' With 8 or more pages, the tab goes back at index 1. With exactly 7, it goes
                    ' at 1 only if tabPage9 is present, otherwise at 0. With fewer than 7, index
                    ' stays 0.
                    If frmMDI.objMarketAnal.tabCont1.TabPages.Count >= 8 Then
                        index = 1
                    ElseIf frmMDI.objMarketAnal.tabCont1.TabPages.Count >= 7 Then
                        index = CInt(IIf(frmMDI.objMarketAnal.tabCont1.TabPages.IndexOf(frmMDI.objMarketAnal.tabPage9) >= 0, 1, 0))
                    End If
                    frmMDI.objMarketAnal.tabCont1.TabPages.Insert(index, frmMDI.objMarketAnal.tabPage1)
                    frmMDI.objMarketAnal.tabCont1.SelectedTab = frmMDI.objMarketAnal.tabPage1
                    ' The control added here is the one gr52WeekHigh points to before the next
                    ' line makes it point to this window's grid.
                    frmMDI.objMarketAnal.tabPage1.Controls.Add(frmMDI.objMarketAnal.gr52WeekHigh)
                    frmMDI.objMarketAnal.gr52WeekHigh = m_Grid

                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    ' With 8 or more pages the index is 2, with exactly 7 it is 1, and otherwise
                    ' it is 0.
                    If frmMDI.objMarketAnal.tabCont1.TabPages.Count >= 8 Then
                        index = 2
                    ElseIf frmMDI.objMarketAnal.tabCont1.TabPages.Count >= 7 Then
                        index = 1
                    End If
                    frmMDI.objMarketAnal.tabCont1.TabPages.Insert(index, frmMDI.objMarketAnal.TabPage2)
                    frmMDI.objMarketAnal.tabCont1.SelectedTab = frmMDI.objMarketAnal.TabPage2
                    frmMDI.objMarketAnal.TabPage2.Controls.Add(frmMDI.objMarketAnal.gr52WeekLow)
                    frmMDI.objMarketAnal.gr52WeekLow = m_Grid
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmSingleMrkAnalysis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
