' Hosts one market-analysis grid (action watch, 52-week high or 52-week low) in its own window for
' the equity, commodity or currency segment. FormType and WindowType must be set before MyGrid,
' because the MyGrid setter immediately runs CreateControls. CreateControls reads both values to
' choose the caption and to load saved geometry from global window records. VisibleChanged then
' applies that geometry, and ResizeEnd saves the new geometry under a key built from the segment
' and the window type. On closing, a 52-week grid is put back into a tab page of the main analyzer
' form, and the analyzer is re-shown first if it is hidden.
Option Explicit On
Imports Functions

Public Class frmSingleMrkAnalysis
    ''' <summary>
    ''' Chooses the caption, the saved-geometry record and the closing behaviour, together with
    ''' m_FormType.
    ''' </summary>
    Private m_WindowType As MarketAnalysis
    ''' <summary>
    ''' The grid shown by this window. It is also handed back to the main analyzer form when the
    ''' window closes.
    ''' </summary>
    Public m_Grid As DataGridView
    ''' <summary>
    ''' Segment name, compared case-insensitively against "EQUITY", "COMMODITY" and "CURRENCY". Any
    ''' other value gives no caption, no grid placement and no saved position.
    ''' </summary>
    Private m_FormType As String
    'handling window position
    Private m_Left As Int32 = 0, m_Top As Int32 = 0, m_Height As Int32 = 0, m_Width As Int32 = 0


    Public Property WindowType() As MarketAnalysis
        Get
            WindowType = m_WindowType
        End Get
        Set(ByVal Value As MarketAnalysis)
            m_WindowType = Value
        End Set
    End Property

    Public Property FormType() As String
        Get
            FormType = m_FormType
        End Get
        Set(ByVal Value As String)
            m_FormType = Value
        End Set
    End Property
    ''' <summary>
    ''' Assigning a grid also builds the window, so FormType must already hold a value. A Nothing
    ''' FormType raises an error inside CreateControls, which is logged, and the grid is never
    ''' added.
    ''' </summary>
    Public Property MyGrid() As DataGridView
        Get
            MyGrid = m_Grid
        End Get
        Set(ByVal Value As DataGridView)
            m_Grid = Value
            CreateControls()
        End Set
    End Property
    'handling window position
    Public Property pLeft() As Int32
        Get
            pLeft = m_Left
        End Get
        Set(ByVal value As Int32)
            m_Left = value
        End Set
    End Property

    Public Property pTop() As Int32
        Get
            pTop = m_Top
        End Get
        Set(ByVal value As Int32)
            m_Top = value
        End Set
    End Property

    Public Property pHeight() As Int32
        Get
            pHeight = m_Height
        End Get
        Set(ByVal value As Int32)
            m_Height = value
        End Set
    End Property

    Public Property pWidth() As Int32
        Get
            pWidth = m_Width
        End Get
        Set(ByVal value As Int32)
            m_Width = value
        End Set
    End Property

    ''' <summary>
    ''' Sets the caption and docks m_Grid to fill the form. Where a saved record exists for the
    ''' segment and window type, it copies that record's geometry into m_Left, m_Top, m_Width and
    ''' m_Height for VisibleChanged to apply.
    ''' </summary>
    Private Sub CreateControls()
        Try
            If FormType.ToUpper = "EQUITY".ToUpper Then

                If m_WindowType = MarketAnalysis.ActionWatch Then
                    Me.Text() = "Action Watch ( Equity )"
                    ' Adding the grid to this form's Controls takes it out of any container it was
                    ' previously in, since a WinForms control has a single parent.
                    Me.Controls.Add(m_Grid)
                    'handling window position

                    If g_FrmSinMrkAnalAWEQ.Height > 10 Then
                        ' A saved height of 10 or less is treated as "no saved position". The
                        ' fields then stay 0, and VisibleChanged leaves the form's default bounds
                        ' alone.
                        pLeft = g_FrmSinMrkAnalAWEQ.Left
                        pTop = g_FrmSinMrkAnalAWEQ.Top
                        pWidth = g_FrmSinMrkAnalAWEQ.Width
                        pHeight = g_FrmSinMrkAnalAWEQ.Height
                    End If

                    ' Docking is set after the grid is added, so the grid fills this form rather
                    ' than its former container.
                    m_Grid.Dock = DockStyle.Fill

                ElseIf m_WindowType = MarketAnalysis.Week52High Then
                    Me.Text() = "52 Week High ( Equity )"
                    Me.Controls.Add(m_Grid)
                    'handling window position

                    If g_FrmSinMrkAnalW52HEQ.Height > 10 Then
                        pLeft = g_FrmSinMrkAnalW52HEQ.Left
                        pTop = g_FrmSinMrkAnalW52HEQ.Top
                        pWidth = g_FrmSinMrkAnalW52HEQ.Width
                        pHeight = g_FrmSinMrkAnalW52HEQ.Height
                    End If

                    m_Grid.Dock = DockStyle.Fill

                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    Me.Text() = "52 Week Low ( Equity )"
                    Me.Controls.Add(m_Grid)
                    'handling window position

                    If g_FrmSinMrkAnalW52LEQ.Height > 10 Then
                        pLeft = g_FrmSinMrkAnalW52LEQ.Left
                        pTop = g_FrmSinMrkAnalW52LEQ.Top
                        pWidth = g_FrmSinMrkAnalW52LEQ.Width
                        pHeight = g_FrmSinMrkAnalW52LEQ.Height
                    End If

                    m_Grid.Dock = DockStyle.Fill
                End If

            ElseIf FormType.ToUpper = "COMMODITY".ToUpper Then
                ' Commodity action watch copies no saved geometry, even though ResizeEnd records
                ' one under "FrmSinMrkAnalAWComm".
                If m_WindowType = MarketAnalysis.ActionWatch Then
                    Me.Text() = "Action Watch ( Commodity )"
                    Me.Controls.Add(m_Grid)
                    m_Grid.Dock = DockStyle.Fill


                ElseIf m_WindowType = MarketAnalysis.Week52High Then
                    Me.Text() = "52 Week High ( Commodity )"
                    Me.Controls.Add(m_Grid)
                    'handling window position

                    If g_FrmSinMrkAnalW52HComm.Height > 10 Then
                        pLeft = g_FrmSinMrkAnalW52HComm.Left
                        pTop = g_FrmSinMrkAnalW52HComm.Top
                        pWidth = g_FrmSinMrkAnalW52HComm.Width
                        pHeight = g_FrmSinMrkAnalW52HComm.Height
                    End If

                    m_Grid.Dock = DockStyle.Fill

                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    Me.Text() = "52 Week Low ( Commodity )"
                    Me.Controls.Add(m_Grid)
                    'handling window position

                    If g_FrmSinMrkAnalW52LComm.Height > 10 Then
                        pLeft = g_FrmSinMrkAnalW52LComm.Left
                        pTop = g_FrmSinMrkAnalW52LComm.Top
                        pWidth = g_FrmSinMrkAnalW52LComm.Width
                        pHeight = g_FrmSinMrkAnalW52LComm.Height
                    End If

                    m_Grid.Dock = DockStyle.Fill

                End If

            ElseIf FormType.ToUpper = "CURRENCY".ToUpper Then
                ' No saved geometry is read for any currency window, so currency windows always
                ' open with their default bounds.
                If m_WindowType = MarketAnalysis.ActionWatch Then
                    Me.Text() = "Action Watch ( Currency )"
                    Me.Controls.Add(m_Grid)
                    m_Grid.Dock = DockStyle.Fill


                ElseIf m_WindowType = MarketAnalysis.Week52High Then
                    Me.Text() = "52 Week High ( Currency )"
                    Me.Controls.Add(m_Grid)
                    m_Grid.Dock = DockStyle.Fill

                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    Me.Text() = "52 Week Low ( Currency )"
                    Me.Controls.Add(m_Grid)
                    m_Grid.Dock = DockStyle.Fill

                End If


            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns a 52-week grid to the analyzer form that owns it. Equity and currency grids go to
    ''' objMarketAnalEqu, commodity grids to objMarketAnalComm. Nothing happens if that analyzer
    ''' reference is Nothing.
    ''' </summary>
    Private Sub frmSingleMrkAnalysis_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim count As Integer = 0
        Try

            ' Currency shares the equity analyzer form. The right side "CURRENCY" is compared
            ' without ToUpper, but it is already upper case.
            If FormType.ToUpper = "EQUITY".ToUpper Or FormType.ToUpper = "CURRENCY" Then
                If Not (frmMDI.objMarketAnalEqu Is Nothing) Then
                    'handling window position

                    If Not (frmMDI.objMarketAnalEqu.Visible) Then
                        ' The analyzer's saved geometry is applied only when the stored height is
                        ' above 10. Its height and width are set directly, while left and top go
                        ' through its pLeft/pTop properties.
                        If g_MarketAnalyzerEQ.Height > 10 Then
                            frmMDI.objMarketAnalEqu.pLeft = g_MarketAnalyzerEQ.Left
                            frmMDI.objMarketAnalEqu.pTop = g_MarketAnalyzerEQ.Top
                            frmMDI.objMarketAnalEqu.Height = g_MarketAnalyzerEQ.Height
                            frmMDI.objMarketAnalEqu.Width = g_MarketAnalyzerEQ.Width
                        End If
                        ' The hidden analyzer is shown before its tab pages are changed, so the
                        ' re-inserted tab becomes the visible selection.
                        frmMDI.objMarketAnalEqu.Show()
                    End If

                    ' Only the two 52-week types are handed back. An action-watch grid is not
                    ' returned to any tab.
                    If m_WindowType = MarketAnalysis.Week52High Then


                        ' Insert position for the high tab. With 8 or more pages it goes at index
                        ' 1. With exactly 7 pages it goes at 1 if tabPage9 is present and at 0
                        ' otherwise. With fewer pages, count stays 0. For example, with 7 pages
                        ' and tabPage9 absent, the tab is inserted first.
                        If frmMDI.objMarketAnalEqu.tabCont1.TabPages.Count >= 8 Then
                            count = 1
                        ElseIf frmMDI.objMarketAnalEqu.tabCont1.TabPages.Count >= 7 Then
                            count = IIf(frmMDI.objMarketAnalEqu.tabCont1.TabPages.IndexOf(frmMDI.objMarketAnalEqu.tabPage9) >= 0, 1, 0)
                        End If

                        frmMDI.objMarketAnalEqu.tabCont1.TabPages.Insert(count, frmMDI.objMarketAnalEqu.tabPage1)
                        frmMDI.objMarketAnalEqu.tabCont1.SelectedTab = frmMDI.objMarketAnalEqu.tabPage1
                        ' The control added to tabPage1 is whatever gr52WeekHigh refers to at this
                        ' moment. Only afterwards is the field pointed at this window's grid.
                        frmMDI.objMarketAnalEqu.tabPage1.Controls.Add(frmMDI.objMarketAnalEqu.gr52WeekHigh)
                        frmMDI.objMarketAnalEqu.gr52WeekHigh = m_Grid


                    ElseIf m_WindowType = MarketAnalysis.Week52Low Then

                        ' Insert position for the low tab: index 2 with 8 or more pages, 1 with
                        ' exactly 7, and 0 with fewer. For example, with 8 pages the low tab lands
                        ' third.
                        If frmMDI.objMarketAnalEqu.tabCont1.TabPages.Count >= 8 Then
                            count = 2
                        ElseIf frmMDI.objMarketAnalEqu.tabCont1.TabPages.Count >= 7 Then
                            count = 1
                        End If

                        frmMDI.objMarketAnalEqu.tabCont1.TabPages.Insert(count, frmMDI.objMarketAnalEqu.TabPage2)
                        frmMDI.objMarketAnalEqu.tabCont1.SelectedTab = frmMDI.objMarketAnalEqu.TabPage2
                        frmMDI.objMarketAnalEqu.TabPage2.Controls.Add(frmMDI.objMarketAnalEqu.gr52WeekLow)
                        frmMDI.objMarketAnalEqu.gr52WeekLow = m_Grid

                    End If

                End If

            ElseIf FormType.ToUpper = "COMMODITY".ToUpper Then
                ' Same hand-back as the equity branch, applied to the commodity analyzer form and
                ' its own saved geometry.
                If Not (frmMDI.objMarketAnalComm Is Nothing) Then
                    'handling window position

                    If Not (frmMDI.objMarketAnalComm.Visible) Then
                        If g_MarketAnalyzerComm.Height > 10 Then
                            frmMDI.objMarketAnalComm.pLeft = g_MarketAnalyzerComm.Left
                            frmMDI.objMarketAnalComm.pTop = g_MarketAnalyzerComm.Top
                            frmMDI.objMarketAnalComm.Height = g_MarketAnalyzerComm.Height
                            frmMDI.objMarketAnalComm.Width = g_MarketAnalyzerComm.Width
                        End If
                        frmMDI.objMarketAnalComm.Show()
                    End If

                    If m_WindowType = MarketAnalysis.Week52High Then

                        ' Same index rule as for the equity high tab: 8 or more pages gives 1, 7
                        ' pages gives 1 only when tabPage9 is present, and anything else gives 0.
                        If frmMDI.objMarketAnalComm.tabCont1.TabPages.Count >= 8 Then
                            count = 1
                        ElseIf frmMDI.objMarketAnalComm.tabCont1.TabPages.Count >= 7 Then
                            count = IIf(frmMDI.objMarketAnalComm.tabCont1.TabPages.IndexOf(frmMDI.objMarketAnalComm.tabPage9) >= 0, 1, 0)
                        End If

                        frmMDI.objMarketAnalComm.tabCont1.TabPages.Insert(count, frmMDI.objMarketAnalComm.tabPage1)
                        frmMDI.objMarketAnalComm.tabCont1.SelectedTab = frmMDI.objMarketAnalComm.tabPage1
                        frmMDI.objMarketAnalComm.tabPage1.Controls.Add(frmMDI.objMarketAnalComm.gr52WeekHigh)
                        frmMDI.objMarketAnalComm.gr52WeekHigh = m_Grid


                    ElseIf m_WindowType = MarketAnalysis.Week52Low Then

                        ' Same index rule as for the equity low tab: 8 or more pages gives 2, 7
                        ' pages gives 1, and fewer gives 0.
                        If frmMDI.objMarketAnalComm.tabCont1.TabPages.Count >= 8 Then
                            count = 2
                        ElseIf frmMDI.objMarketAnalComm.tabCont1.TabPages.Count >= 7 Then
                            count = 1
                        End If

                        frmMDI.objMarketAnalComm.tabCont1.TabPages.Insert(count, frmMDI.objMarketAnalComm.TabPage2)
                        frmMDI.objMarketAnalComm.tabCont1.SelectedTab = frmMDI.objMarketAnalComm.TabPage2
                        frmMDI.objMarketAnalComm.TabPage2.Controls.Add(frmMDI.objMarketAnalComm.gr52WeekLow)
                        frmMDI.objMarketAnalComm.gr52WeekLow = m_Grid
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Escape closes the window, which runs FormClosing and so hands a 52-week grid back to its
    ''' analyzer.
    ''' </summary>
    Private Sub frmSingleMrkAnalysis_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the current geometry after a move or resize. The key joins the window type with the
    ''' segment. The values are passed in the order left, top, height, width. Currency windows are
    ''' not saved.
    ''' </summary>
    Private Sub frmSingleMrkAnalysis_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            If FormType.ToUpper = "EQUITY".ToUpper Then
                If m_WindowType = MarketAnalysis.ActionWatch Then
                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalAWEQ", Me.Left, Me.Top, Me.Height, Me.Width)

                ElseIf m_WindowType = MarketAnalysis.Week52High Then
                    'handling window position
                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalW52HEQ", Me.Left, Me.Top, Me.Height, Me.Width)

                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    'handling window position
                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalW52LEQ", Me.Left, Me.Top, Me.Height, Me.Width)
                End If

            ElseIf FormType.ToUpper = "COMMODITY".ToUpper Then
                If m_WindowType = MarketAnalysis.ActionWatch Then

                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalAWComm", Me.Left, Me.Top, Me.Height, Me.Width)

                ElseIf m_WindowType = MarketAnalysis.Week52High Then
                    'handling window position
                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalW52HComm", Me.Left, Me.Top, Me.Height, Me.Width)


                ElseIf m_WindowType = MarketAnalysis.Week52Low Then
                    'handling window position
                    modWindows.MarketAnalyserWinPos("FrmSinMrkAnalW52LComm", Me.Left, Me.Top, Me.Height, Me.Width)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs whenever visibility changes, including on first show. It restores the stored geometry
    ''' only when the stored height is above 10, so windows with no saved record keep their default
    ''' bounds.
    ''' </summary>
    Private Sub frmSingleMrkAnalysis_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        Try
            'handling window position

            If m_Height > 10 Then
                Me.Left = m_Left
                Me.Top = m_Top
                Me.Height = m_Height
                Me.Width = m_Width

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class
