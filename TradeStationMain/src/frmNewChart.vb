''' <summary>
''' Shows one price chart for a chosen scrip in CtlChart1, loading base data from byte arrays and
''' then adding live ticks. Picking a scrip, or a data request from the chart control, leads to
''' OpenMyChart. OpenMyChart either sends a data request or, when bytes for the scrip are already
''' cached, queues FillNewChart on the thread pool. FillNewChart marshals back to the UI thread,
''' loads the bytes and sets m_IsChartLoadComplete, after which UpdateNewChart passes ticks through.
''' Historical and last-three-day data come in through FillHistoricalChart and
''' FillLastThreeDayChart. All chart forms share ChartArr (most recently activated form first),
''' m_ChartOpenCount, and m_AddScripSetting, which lets the MDI scrip-add panel hidden on maximize
''' be restored on restore or when the last chart closes.
''' </summary>
Public NotInheritable Class frmNewChart
    Inherits Form
#Region "Variable"
    Private Shared OpenCount As Long
    Private MyStudyName As String
    ''' <summary>
    ''' Chart mode held in m_ChartType. CtlChart1_ChartTypeChange assigns the control's eChartType
    ''' into it by underlying number, so these numbers must line up with that enum for the test in
    ''' UpdateChartDetail to match.
    ''' </summary>
    Enum ChartType
        None = 0
        Intradya = 1
        Historical = 2
        LastThreeDay = 3
    End Enum
    ''' <summary>
    ''' None means no panel decision has been recorded, Visible means the MDI scrip-add panel was
    ''' shown and this form hid it on maximize, and Invisible means it was already hidden then.
    ''' </summary>
    Enum AddScripSetting
        None = 0
        Visible = 1
        Invisible = 2

    End Enum
    ''' <summary>
    ''' Open chart forms ordered by activation: index 0 is the most recently activated form, and
    ''' each form removes itself when it closes.
    ''' </summary>
    Public Shared ChartArr As New ArrayList
    ''' <summary>
    ''' Raised in Load and lowered in FormClosing; when it returns to zero the scrip-add panel is
    ''' restored if a maximize had hidden it.
    ''' </summary>
    Public Shared m_ChartOpenCount As Short = 0
    ''' <summary>
    ''' Shared by every chart form, so the first maximize records the panel state for all of them
    ''' until a restore or the last close resets it to None.
    ''' </summary>
    Private Shared m_AddScripSetting As AddScripSetting
    Private m_ChartType As ChartType
    Private m_Exch As Char
    Private m_ExchType As Char
    Private m_ScripCode As Long
    Private m_Symbol As String
    Private m_Open As Double
    Private m_PClose As Double
    Private m_Left As Short
    Private m_top As Short
    ''' <summary>
    ''' Gate for UpdateNewChart: it stays False while base data is pending, so ticks that arrive
    ''' before the chart is filled are dropped.
    ''' </summary>
    Private m_IsChartLoadComplete As Boolean = False

#End Region

#Region "Properties"
    ''' <summary>
    ''' Saved position applied in Load, but only when MyLeft or MyTop is positive; 0,0 keeps the
    ''' default placement.
    ''' </summary>
    Public Property MyLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal value As Short)
            m_Left = value
        End Set
    End Property

    Public Property MyTop() As Short
        Get
            Return m_top
        End Get
        Set(ByVal value As Short)
            m_top = value
        End Set
    End Property

    Public Property MyChartType() As ChartType
        Get
            Return m_ChartType
        End Get
        Set(ByVal value As ChartType)
            m_ChartType = value
        End Set
    End Property
    Public Property Exchange() As Char
        Get
            Return m_Exch
        End Get
        Set(ByVal value As Char)
            m_Exch = value
        End Set
    End Property
    Public Property ExchType() As Char
        Get
            Return m_ExchType
        End Get
        Set(ByVal value As Char)
            m_ExchType = value
        End Set
    End Property
    Public Property ScripCode() As Long
        Get
            Return m_ScripCode
        End Get
        Set(ByVal value As Long)
            m_ScripCode = value
        End Set
    End Property
    Public Property Symbol() As String
        Get
            Return m_Symbol
        End Get
        Set(ByVal value As String)
            m_Symbol = value
        End Set
    End Property
    Public Property Open() As Double
        Get
            Return m_Open
        End Get
        Set(ByVal Value As Double)
            m_Open = Value
        End Set
    End Property
    Public Property PreClose() As Double
        Get
            Return m_PClose
        End Get
        Set(ByVal value As Double)
            m_PClose = value
        End Set
    End Property
#End Region

#Region "Event"

    ''' <summary>
    ''' Turns off the custom period view, then opens an intraday chart for the picked scrip;
    ''' failures are logged and the wait sign is hidden.
    ''' </summary>
    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String) Handles ScripAdd1.OnScripAdd
        Try

            CtlChart1.ShowCustomPeriod(False)
            OpenMyChart(Exch, ExchType, Scripcode, Symbol, ScripFullName)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub
    ''' <summary>
    ''' Resets the load flag, stores the scrip, takes open and previous close from cached broadcast
    ''' data, and configures CtlChart1 for intraday. Cached chart bytes are drawn straight away on
    ''' the pool; otherwise a request is sent and FillNewChart runs when the reply arrives.
    ''' </summary>
    Private Sub OpenMyChart(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String)
        Try
            m_IsChartLoadComplete = False
            ' Only the first character of Exch is kept. An empty Exch throws here and ends in the
            ' Catch, which hides the wait sign.
            m_Exch = Exch.Substring(0, 1)
            m_ExchType = ExchType
            ' The string scrip code is converted implicitly to Long, so non-numeric text throws
            ' and is logged.
            m_ScripCode = Scripcode
            m_Symbol = Symbol
            Me.Text = "Chart For " & m_Symbol & "(" & CStr(m_ScripCode) & ")"
            WaitSineForChart(True)
            ' The broadcast key joins code, exchange and type as text: code 500 with "B" and "C"
            ' gives "500BC". On a miss, open and close are zeroed and a single-scrip detail
            ' request is sent. The calling thread then blocks for 500 ms. FillNewChart reads the
            ' key again, so values that arrive later still reach the chart.
            If Not (alBCastdata1.ContainsKey(Scripcode & Exch & ExchType)) Then
                m_Open = 0
                m_PClose = 0
                CtlChart1.Open = 0
                CtlChart1.PClose = 0
                RequestForSingleScripDetail(m_ScripCode, m_Exch, ExchType)
                System.Threading.Thread.Sleep(500)
            Else
                Dim objBcast As BcastData = alBCastdata1.Item(Scripcode & Exch & ExchType)
                m_Open = objBcast.Open
                m_PClose = objBcast.Close
            End If
            CtlChart1.ChartType = TSChart.ctlChart.eChartType.IntraDay
            CtlChart1.Exchange = Exch
            CtlChart1.ScripCode = CLng(Scripcode)
            CtlChart1.Name = Symbol
            CtlChart1.ExchType = ExchType
            ' Divider by exchange and type: M with U gives 10000, N with U gives 10000000, and
            ' anything else gives 100. FillNewChart repeats this mapping, so both places must
            ' change together.
            If CtlChart1.Exchange = "M" And CtlChart1.ExchType = "U" Then
                CtlChart1.NumberDivider = 10000
            ElseIf CtlChart1.Exchange = "N" And CtlChart1.ExchType = "U" Then
                CtlChart1.NumberDivider = 10000000
            Else
                CtlChart1.NumberDivider = 100
            End If
            CtlChart1.SetDefaultSetting()
            CtlChart1.HistoricalChart = Nothing
            CtlChart1.Open = m_Open
            CtlChart1.PClose = m_PClose
            CtlChart1.HistoricalChart = Nothing

            ' Cached intraday bytes are keyed by scrip code alone. A hit queues the fill and sets
            ' the load flag at once. A miss sends a request and leaves the flag False until
            ' FillNewChart completes.
            If g_ChatScripDetail1.ContainsKey(CStr(m_ScripCode)) = False Then
                SendIntradayChartDataRequest(m_ScripCode, m_Symbol, m_Exch, m_ExchType)
            Else
                Dim BytesReq() As Byte
                BytesReq = g_ChatScripDetail1.Item(CStr(m_ScripCode))
                CreateByThread(BytesReq)
                m_IsChartLoadComplete = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub
    ''' <summary>
    ''' Converts TickTime, together with the login date, into the chart's second count through the
    ''' two MyFunc helpers. The tick is added only for IntraDay or LastThreeDay charts, so
    ''' historical charts ignore live ticks.
    ''' </summary>
    Public Sub UpdateNewChart(ByVal TickTime As Long, ByVal LastRate As Double, ByVal LastQty As Long, ByVal High As Double, ByVal Low As Double)
        Try
            If m_IsChartLoadComplete = False Then Exit Sub
            Dim lTime As Long = 0
            lTime = Functions.MyFunc.SecondsFrom01011980(Functions.MyFunc.SecondsFrom6AMToDt(TickTime, GlobalParam.LoginDt))
            If CtlChart1.ChartType = TSChart.ctlChart.eChartType.IntraDay OrElse CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay Then
                CtlChart1.AddTick(lTime, LastRate, CDbl(LastQty), High, Low)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "Class Methods"
    ''' <summary>
    ''' Hands the bytes to FillNewChart on a pool thread. Any exception raised while queuing is
    ''' swallowed silently.
    ''' </summary>
    Public Sub CreateByThread(ByVal BytesReq() As Byte)
        Try
            Dim oThread As New System.Threading.WaitCallback(AddressOf FillNewChart)
            System.Threading.ThreadPool.QueueUserWorkItem(oThread, BytesReq)
        Catch ex As Exception
        End Try
    End Sub
    Private Delegate Sub uFillNewChart(ByVal ResByte() As Byte)
    ''' <summary>
    ''' On a pool thread, it calls itself through Invoke, which blocks that thread until the UI
    ''' thread finishes the fill. A Nothing array shows lblMessage; any other array hides it.
    ''' </summary>
    Public Sub FillNewChart(ByVal ResByte() As Byte)
        Try
            If Me.InvokeRequired Then
                Dim d As New uFillNewChart(AddressOf FillNewChart)
                Dim args() As Object = {ResByte}
                Me.Invoke(d, args)
            Else
                If Not ResByte Is Nothing Then
                    lblMessage.Visible = False
                Else
                    lblMessage.Visible = True

                End If

                ' Reads open and close again here because the detail request sent by OpenMyChart
                ' may have answered since. The key uses the single-character m_Exch.
                If alBCastdata1.ContainsKey(m_ScripCode & m_Exch & m_ExchType) Then
                    Dim objBcast As BcastData = alBCastdata1.Item(m_ScripCode & m_Exch & m_ExchType)
                    m_Open = objBcast.Open
                    m_PClose = objBcast.Close
                End If
                CtlChart1.ScripSymbol = m_Symbol
                ' The control's current type chooses where the bytes go.
                ' CtlChart1_RequestForChartData sets LastThreeDay before queuing cached bytes, so
                ' they land in LastThreeDayChartData. With a Historical type neither branch
                ' assigns data.
                If CtlChart1.ChartType = TSChart.ctlChart.eChartType.IntraDay Then
                    CtlChart1.ChartData = ResByte
                    CtlChart1.Open = m_Open
                    CtlChart1.PClose = m_PClose
                ElseIf CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay Then
                    CtlChart1.LastThreeDayChartData = ResByte
                    CtlChart1.Open = m_Open
                    CtlChart1.PClose = m_PClose
                End If

                CtlChart1.Exchange = m_Exch
                CtlChart1.ExchType = m_ExchType
                If CtlChart1.Exchange = "M" And CtlChart1.ExchType = "U" Then
                    CtlChart1.NumberDivider = 10000
                ElseIf CtlChart1.Exchange = "N" And CtlChart1.ExchType = "U" Then
                    CtlChart1.NumberDivider = 10000000
                Else
                    CtlChart1.NumberDivider = 100
                End If
                CtlChart1.ScripCode = m_ScripCode


                ' Candle is applied only when no draw type is set, so a style already chosen
                ' survives reloads.
                If CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.None Then CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.Candle
                CtlChart1.ShowVolumePanel = True
                CtlChart1.LoadIntraDayChartNew(True)
                m_IsChartLoadComplete = True

                WaitSineForChart(False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub
    Private Delegate Sub uFillLastThreeDayChart(ByVal ResByte() As Byte)
    ''' <summary>
    ''' Marshals to the UI thread the same way as FillNewChart. It zeroes open and close and does
    ''' not set m_IsChartLoadComplete, so ticks still depend on an earlier load having set it.
    ''' </summary>
    Public Sub FillLastThreeDayChart(ByVal ResByte() As Byte)
        Try
            If Me.InvokeRequired Then
                Dim d As New uFillLastThreeDayChart(AddressOf FillLastThreeDayChart)
                Dim args() As Object = {ResByte}
                Me.Invoke(d, args)
                Exit Sub
            Else

                CtlChart1.LastThreeDayChartData = ResByte
                CtlChart1.ScripSymbol = m_Symbol
                CtlChart1.Open = 0
                CtlChart1.Exchange = m_Exch
                CtlChart1.ExchType = m_ExchType
                CtlChart1.PClose = 0

                If CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.None Then CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.Candle
                CtlChart1.ShowVolumePanel = True
                ' The type is set before both load calls and set again after them, so the control
                ' ends in LastThreeDay.
                CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay
                CtlChart1.LoadIntraDayChartNew(True)
                CtlChart1.LoadChart(True, TSChart.ctlChart.eChartType.LastThreeDay)
                CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay

                WaitSineForChart(False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub
    ''' <summary>
    ''' Queues FillLastThreeDayChart on the thread pool; any exception raised while queuing is
    ''' swallowed.
    ''' </summary>
    Public Sub LastThreeDayChartByThread(ByVal BytesReq() As Byte)
        Try
            Dim oThread As New System.Threading.WaitCallback(AddressOf FillLastThreeDayChart)
            System.Threading.ThreadPool.QueueUserWorkItem(oThread, BytesReq)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Has no InvokeRequired check, so callers must be on the UI thread. It sets the load flag, but
    ''' UpdateNewChart still skips ticks for Historical charts.
    ''' </summary>
    Public Sub FillHistoricalChart(ByVal ResByte() As Byte)
        Try
            WaitSineForChart(False)
            CtlChart1.HistoricalChart = ResByte
            CtlChart1.ScripSymbol = m_Symbol
            If CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.None Then CtlChart1.ChartDrawType = TSChart.ctlChart.enumChartDrawType.Candle
            CtlChart1.ShowVolumePanel = True
            CtlChart1.LoadHistoricalData()
            CtlChart1.LoadChart(True, TSChart.ctlChart.eChartType.Historical)
            m_IsChartLoadComplete = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub

    ''' <summary>
    ''' Moves this form to index 0 of ChartArr. ArrayList.Remove does nothing when the form is
    ''' absent, so a newly activated second form is simply inserted at the front.
    ''' </summary>
    Private Sub frmNewChart_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            If ChartArr.Count <= 0 Then
                ChartArr.Add(Me)
            ElseIf Not ChartArr.Item(0).Equals(Me) Then
                ChartArr.Remove(Me)
                ChartArr.Insert(0, Me)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Saves the position, lowers the open count, and restores the panel when the last chart
    ''' closes. The scrip codes are cleared before StopChartProcessOnClose. The 500 ms sleep and
    ''' DoEvents run before the form is disposed and removed from ChartArr.
    ''' </summary>
    Private Sub frmNewChart_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call CharPosition(Me.Height, Me.Width, Me.Left, Me.Top)
            m_ChartOpenCount -= 1
            If m_ChartOpenCount = 0 Then
                If m_AddScripSetting = AddScripSetting.Visible Then
                    Module1.frmMDI.mnuAddNewScrip.Checked = True
                    Module1.frmMDI.ScripAdd1.Visible = True
                    Module1.frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                End If
                m_AddScripSetting = AddScripSetting.None
            End If

            m_ScripCode = 0
            CtlChart1.ScripCode = 0
            CtlChart1.StopChartProcessOnClose()
            ChartArr.Remove(Me)
            System.Threading.Thread.Sleep(500)
            Application.DoEvents()
            MyBase.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmNewChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            m_ChartOpenCount += 1
            ScripAdd1.MarketAnalyasisToolVisible = False
            If MyTop > 0 Or MyLeft > 0 Then
                Me.Top = MyTop
                Me.Left = MyLeft
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Does nothing when ScripCode is 0, which is what Nothing means for a Long. It refreshes the
    ''' scrip-add control and reopens only intraday charts; the other types change nothing.
    ''' </summary>
    Public Sub UpdateChartDetail()
        Try
            If ScripCode = Nothing Then Exit Sub
            ScripAdd1.fillScripAddControl(Exchange, ExchType, Symbol, ScripCode)
            If MyChartType = ChartType.Intradya Then
                OpenMyChart(Exchange, ExchType, ScripCode, Symbol, "")

            ElseIf MyChartType = ChartType.Historical Then

            ElseIf MyChartType = ChartType.LastThreeDay Then

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Centers a 30 by 30 label over the chart: a 600 by 400 chart gives Left 285 and Top 185.
    ''' DoEvents lets the label paint before the blocking work that follows.
    ''' </summary>
    Public Sub WaitSineForChart(ByVal bIsStart As Boolean)
        Try
            If bIsStart Then
                lblWaitSine.Width = 30
                lblWaitSine.Height = 30
                lblWaitSine.Visible = True
                lblWaitSine.BringToFront()
                Me.CtlChart1.SendToBack()
                lblWaitSine.Left = CInt(Me.CtlChart1.Width / 2 - (lblWaitSine.Width / 2))
                lblWaitSine.Top = CInt(Me.CtlChart1.Height / 2 - (lblWaitSine.Height / 2))
                Application.DoEvents()
            Else
                Me.lblWaitSine.Visible = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Records the form's size and position on every move, just as ResizeEnd and FormClosing do.
    ''' </summary>
    Private Sub frmNewChart_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            CharPosition(Me.Height, Me.Width, Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub frmNewChart_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            CharPosition(Me.Height, Me.Width, Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' On maximize with no recorded state, it hides the scrip-add panel if its menu is checked and
    ''' records Visible; otherwise it records Invisible. On return to Normal, it shows the panel
    ''' again only for Visible and resets to None. Minimizing changes nothing.
    ''' </summary>
    Private Sub frmNewChart_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            If Me.WindowState = FormWindowState.Maximized Then
                If m_AddScripSetting = AddScripSetting.None Then
                    If Module1.frmMDI.mnuAddNewScrip.Checked Then
                        Application.DoEvents()
                        m_AddScripSetting = AddScripSetting.Visible
                        Module1.frmMDI.mnuAddNewScrip.Checked = False
                        Module1.frmMDI.ScripAdd1.Visible = False
                        Module1.frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                    Else
                        m_AddScripSetting = AddScripSetting.Invisible
                    End If
                End If
            ElseIf Me.WindowState = FormWindowState.Normal Then
                If m_AddScripSetting = AddScripSetting.Visible Then
                    Module1.frmMDI.mnuAddNewScrip.Checked = True
                    Module1.frmMDI.ScripAdd1.Visible = True
                    Module1.frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                End If
                m_AddScripSetting = AddScripSetting.None
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps MyChartType in step with the control, so UpdateChartDetail reopens the right kind of
    ''' chart.
    ''' </summary>
    Private Sub CtlChart1_ChartTypeChange(ByVal p_ChartType As TSChart.ctlChart.eChartType) Handles CtlChart1.ChartTypeChange
        Try
            MyChartType = p_ChartType
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Forwards control errors to the log; a failure while logging is swallowed.
    ''' </summary>
    Private Sub CtlChart1_OnError(ByVal StackTrace As String, ByVal ErrMsg As String) Handles CtlChart1.OnError
        Try
            ErrorLog(StackTrace, ErrMsg)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Routes the control's data request. Historical goes to OpenHistoricalChart and IntraDay to
    ''' OpenMyChart. LastThreeDay uses bytes cached under the scrip code in g_preChartDetail1, or
    ''' asks the web service when none are cached.
    ''' </summary>
    Private Sub CtlChart1_RequestForChartData(ByVal ChartType As TSChart.ctlChart.eChartType, ByVal Exchange As Char, ByVal ScripCode As Long, ByVal Symbol As String, ByVal ExchType As String) Handles CtlChart1.RequestForChartData
        Try
            WaitSineForChart(True)
            If ChartType = TSChart.ctlChart.eChartType.Historical Then
                OpenHistoricalChart(ScripCode, CStr(Exchange), Symbol, True, ExchType)
            ElseIf ChartType = TSChart.ctlChart.eChartType.LastThreeDay Then
                ChartType = TSChart.ctlChart.eChartType.LastThreeDay
                CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay

                If g_preChartDetail1.ContainsKey(CStr(ScripCode)) = False Then
                    Module1.frmMDI.WriteSys("Last Three Chart Data Request For :" & Symbol, False, False)
                    WebSerMethod.GetLastThreeDayChar(ScripCode, CStr(Exchange), ExchType)
                Else
                    WaitSineForChart(True)
                    CtlChart1.Exchange = Exchange
                    CtlChart1.ScripCode = ScripCode
                    CtlChart1.Name = Symbol
                    CtlChart1.ExchType = ExchType

                    CtlChart1.SetDefaultSetting()
                    CtlChart1.HistoricalChart = Nothing
                    CtlChart1.Open = 0
                    CtlChart1.PClose = 0
                    Dim BytesReq() As Byte
                    BytesReq = g_preChartDetail1.Item(CStr(ScripCode))
                    CreateByThread(BytesReq)
                    CtlChart1.ChartType = TSChart.ctlChart.eChartType.LastThreeDay
                End If
            ElseIf ChartType = TSChart.ctlChart.eChartType.IntraDay Then
                OpenMyChart(Exchange, ExchType, ScripCode, Symbol, "")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            WaitSineForChart(False)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the drawing, shows the no-data message and hides the custom period; exceptions are
    ''' ignored.
    ''' </summary>
    Public Sub ClearChart()
        Try
            CtlChart1.ClearChart()
            lblMessage.Visible = True
            CtlChart1.ShowCustomPeriod(False)
        Catch ex As Exception

        End Try
    End Sub
#End Region

End Class
