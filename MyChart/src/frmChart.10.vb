' Handles the chart form's menu actions: adding and removing technical studies, toggling display
' options, zooming the visible data range, switching trendline drawing mode, and copying display
' settings to and from the shared CommChartStudyIntra object. Most study handlers follow one
' pattern: seed the cStudyValueN fields from MyStudy, show a modal dialog, and treat a nonzero
' value read back afterwards as confirmation. On confirmation they copy the values into MyStudy,
' call AddStudy and redraw through frmChart_Resize. StudyName and MyStudyVal are parallel lists
' that AddStudy and RemoveStudy keep index-aligned. SaveGlobalChartSetting writes state only when
' ChartType is 1, while ApplyGlobalChartSetting reads it back and syncs the menu check marks.
Imports TASDK.N2NCONNECTLib
Imports TASDK.TAUTILSLib
Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

#Region " Draw Chart "


    ''' <summary>
    ''' Appends a study name and its parameter set to the two parallel lists at the same index, then
    ''' saves the settings. The limit check fires once 12 names are present: with 11 present the add
    ''' goes through and the count becomes 12, and the next attempt is refused. After any successful
    ''' add the count is at least one, so the study menu items are always switched on here.
    ''' </summary>
    Private Sub AddStudy(ByVal sStudyName As String, ByVal StudyValue As StudyValues)
        Try

            If StudyName.Count > 11 Then
                MsgBox("Sorry, you can not add more than 12 studies simultaneously")
                Exit Sub
            End If

            ' Both lists must be added to together. RemoveStudy uses the index found in StudyName
            ' to remove from MyStudyVal, so they must stay the same length and order.
            StudyName.Add(sStudyName)
            MyStudyVal.Add(StudyValue)
            SaveGlobalChartSetting()
            If StudyName.Count > 0 Then
                ShowStudy = True
                ShowStudiesToolStripMenuItem.Checked = True
                ShowStudiesToolStripMenuItem.Enabled = True
                tsmModifyStudy.Enabled = True
                tsmRemoveStudy.Enabled = True
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "AddRemoveStudy", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Finds the first entry whose name matches and removes that index from both parallel lists. An
    ''' unknown name leaves both lists unchanged. If a name was added twice, only the earliest copy
    ''' goes.
    ''' </summary>
    Private Sub RemoveStudy(ByVal sStudyName As String)
        Try
            Dim iIndex As Integer = StudyName.IndexOf(sStudyName)
            If iIndex >= 0 Then
                StudyName.RemoveAt(iIndex)
                MyStudyVal.RemoveAt(iIndex)
            End If
            ' Once the last study is gone, study display is turned off and the modify and remove
            ' items are disabled. This mirrors what AddStudy switches on.
            If StudyName.Count = 0 Then
                ShowStudy = False
                ShowStudiesToolStripMenuItem.Checked = False
                ShowStudiesToolStripMenuItem.Enabled = False
                tsmModifyStudy.Enabled = False
                tsmRemoveStudy.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "RemoveStudy", ex.ToString)
        End Try
    End Sub

#End Region
#Region " Chart Menu "
    ''' <summary>
    ''' Seeds the first two parameters from MyStudy for frmMA and reads them back after the dialog
    ''' closes. A nonzero first value counts as acceptance. Only then are MyStudy's parameters,
    ''' including the moving average line colour, overwritten.
    ''' </summary>
    Private Sub MovingAverageToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MovingAverageToolStripMenuItem.Click
        Try
            Dim dlg As New frmMA
            cStudyValue1 = MyStudy.StudyValue1
            cStudyValue2 = MyStudy.StudyValue2
            dlg.ShowDialog()
            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                MyStudy.StudyValue2 = cStudyValue2
                MyStudy.LineColor = cMALineColor
                AddStudy("MA", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "MovingAverageToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The flag is set from the check state before the check mark is flipped, so ShowBidOffer ends
    ''' up equal to the new Checked value. The change is then saved and the chart redrawn.
    ''' </summary>
    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
        Try
            If Not ToolStripMenuItem4.Checked Then
                ShowBidOffer = True
            Else
                ShowBidOffer = False
            End If
            ToolStripMenuItem4.Checked = Not ToolStripMenuItem4.Checked
            SaveGlobalChartSetting()
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "ToolStripMenuItem4_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Prompts for a custom intraday period. Blank or non-numeric input does nothing, because
    ''' IsNumeric rejects an empty string. A value of 101 or more is refused before any state
    ''' changes.
    ''' </summary>
    Private Sub MoreToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoreToolStripMenuItem.Click
        Try
            Dim value As String
            value = InputBox("Enter Period:", "Intraday Chart Data Period", "").Trim
            If Not value = "" And IsNumeric(value) Then
                If value >= 101 Then
                    MsgBox("Period should be between 0 to 120")
                    Exit Sub
                End If
                ' The period is stored and saved before the data is rebuilt, so the saved setting
                ' matches what is drawn. For example, entering "45" sets Interval to 45, regroups
                ' the intraday data with ProcessIntradayData(45), and then forces a full redraw.
                Interval = value
                SaveGlobalChartSetting()
                ProcessIntradayData(Interval)
                DrawChartRealtime(True)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "MoreToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Any state other than Normal, including Minimized, falls to the else branch and restores the
    ''' window to Normal.
    ''' </summary>
    Private Sub ZOOMUNZOOMToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ZOOMUNZOOMToolStripMenuItem.Click
        Try
            If Me.WindowState = FormWindowState.Normal Then
                Me.WindowState = FormWindowState.Maximized
            Else
                Me.WindowState = FormWindowState.Normal
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "ZOOMUNZOOMToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Toggles the study pane from its current check state, like the bid/offer item. This handler
    ''' does not call SaveGlobalChartSetting, so the choice lasts only while the form is open.
    ''' </summary>
    Private Sub ShowStudiesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ShowStudiesToolStripMenuItem.Click
        Try
            If Not ShowStudiesToolStripMenuItem.Checked Then
                ShowStudy = True
                picStudy.Visible = True
            Else
                ShowStudy = False
                picStudy.Visible = False
            End If
            ShowStudiesToolStripMenuItem.Checked = Not ShowStudiesToolStripMenuItem.Checked
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "ShowStudiesToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub
    Private Sub frmChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs outside the Try, so the trendline array always exists with one element before
        ' anything else in Load can fail. Both prices are zero, the same state that
        ' mnuClearDrawings produces.
        ReDim Trendlines(0)
        Try
            Trendlines(0).X1Price = 0
            Trendlines(0).X2Price = 0
            ' These are default study parameters. The study dialogs later read them through
            ' MyStudy, and several handlers raise them to their own minimums.
            MyStudy.StudyValue1 = 5
            MyStudy.StudyValue2 = 0
            MyStudy.StudyValue3 = 3
            MyStudy.StudyValue4 = 1
            MyStudy.StudyValue5 = 9

            ' Modify and remove stay disabled until a study exists. AddStudy or
            ' ApplyGlobalChartSetting enables them.
            tsmModifyStudy.Enabled = False
            tsmRemoveStudy.Enabled = False
            cGrid.Width = 1
            Me.Left = m_iLeft
            Me.Top = m_iTop
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_Load", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' After the frmDisplay dialog closes, the settings are saved and the chart redrawn, so any
    ''' display change is both stored and shown.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem7.Click
        Try
            frmDisplay.ShowDialog()
            SaveGlobalChartSetting()
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "ToolStripMenuItem7_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies the form's current colours, style, period, visibility flags and study lists into
    ''' CommChartStudyIntra. This happens only when ChartType is 1; for any other chart type the
    ''' call leaves the stored settings untouched. Pen colours are stored rather than the pens
    ''' themselves.
    ''' </summary>
    Private Sub SaveGlobalChartSetting()
        Try
            If ChartType = 1 Then
                CommChartStudyIntra.BackGroundColor = cBackColor
                CommChartStudyIntra.SideLineColor = cLines.Color
                CommChartStudyIntra.HVLineColor = cGrid.Color
                CommChartStudyIntra.TechStudyColor = cStudies.Color
                CommChartStudyIntra.PriceUpColor = cUpColor.Color
                CommChartStudyIntra.PriceDownColor = cDownColor.Color
                CommChartStudyIntra.VolumeBarColor = cVolume.Color

                CommChartStudyIntra.ChartStyle = ChartStyle
                CommChartStudyIntra.Period = Interval
                CommChartStudyIntra.ShowLineOPCATP = ShowLines
                CommChartStudyIntra.ShowVolume = picVolume.Visible

                CommChartStudyIntra.HLine = ShowHGrid
                CommChartStudyIntra.VLine = ShowVGrid
                CommChartStudyIntra.Best5BO = ShowBidOffer
                CommChartStudyIntra.StudyName = StudyName
                CommChartStudyIntra.StudyValue = MyStudyVal
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "SaveGlobalChartSetting", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Restores the state written by SaveGlobalChartSetting. New pens are built from the stored
    ''' colours, and every menu check mark is set to match its flag. The period is applied only when
    ''' ChartType is 1, which matches the save side.
    ''' </summary>
    Private Sub ApplyGlobalChartSetting()
        Try
            cBackColor = CommChartStudyIntra.BackGroundColor
            cLines = New Pen(CommChartStudyIntra.SideLineColor)
            cGrid = New Pen(CommChartStudyIntra.HVLineColor)
            cStudies = New Pen(CommChartStudyIntra.TechStudyColor)
            cUpColor = New Pen(CommChartStudyIntra.PriceUpColor)
            cDownColor = New Pen(CommChartStudyIntra.PriceDownColor)
            cVolume = New Pen(CommChartStudyIntra.VolumeBarColor)

            ChartStyle = CommChartStudyIntra.ChartStyle
            ' The style number decides which menu item is checked: 0 is Line, 1 is OHLC bar and 2
            ' is Candlestick. Any other value leaves all three check marks as they were.
            If ChartStyle = 0 Then
                BarOHLCToolStripMenuItem.Checked = False
                CandlestickToolStripMenuItem.Checked = False
                LineToolStripMenuItem.Checked = True
            ElseIf ChartStyle = 1 Then
                BarOHLCToolStripMenuItem.Checked = True
                CandlestickToolStripMenuItem.Checked = False
                LineToolStripMenuItem.Checked = False
            ElseIf ChartStyle = 2 Then
                BarOHLCToolStripMenuItem.Checked = False
                CandlestickToolStripMenuItem.Checked = True
                LineToolStripMenuItem.Checked = False
            End If

            If ChartType = 1 Then Interval = CommChartStudyIntra.Period
            ShowLines = CommChartStudyIntra.ShowLineOPCATP
            ToolStripMenuItem9.Checked = CommChartStudyIntra.ShowLineOPCATP
            ShowHGrid = CommChartStudyIntra.HLine
            ShowHGridToolStripMenuItem.Checked = CommChartStudyIntra.HLine
            ShowVGrid = CommChartStudyIntra.VLine
            ShowVGridToolStripMenuItem.Checked = CommChartStudyIntra.VLine
            ShowBidOffer = CommChartStudyIntra.Best5BO
            ToolStripMenuItem4.Checked = CommChartStudyIntra.Best5BO
            picVolume.Visible = CommChartStudyIntra.ShowVolume
            ShowVolumeToolStripMenuItem.Checked = CommChartStudyIntra.ShowVolume
            StudyName = CommChartStudyIntra.StudyName
            MyStudyVal = CommChartStudyIntra.StudyValue
            ' Menus are enabled only when the restored list is non-empty. An empty list does not
            ' disable them here.
            If StudyName.Count > 0 Then
                ShowStudy = True
                ShowStudiesToolStripMenuItem.Checked = True
                ShowStudiesToolStripMenuItem.Enabled = True
                tsmModifyStudy.Enabled = True
                tsmRemoveStudy.Enabled = True
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "ApplyGlobalChartSetting", ex.ToString)
        End Try
    End Sub
#End Region
#Region " Mouse Down "

    ''' <summary>
    ''' Discards every trendline by shrinking the array back to a single zeroed element, as Load
    ''' does, and then redraws.
    ''' </summary>
    Private Sub mnuClearDrawings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClearDrawings.Click
        Try
            ReDim Trendlines(0)
            Trendlines(0).X1Price = 0
            Trendlines(0).X2Price = 0
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuClearDrawings_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The menu caption doubles as the drawing state. "Cancel Drawing" means drawing is active, so
    ''' this click turns it off. Changing either caption string without changing the comparison
    ''' would stop the toggle from switching back.
    ''' </summary>
    Private Sub mnuTrendLines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTrendLines.Click
        Try
            If mnuTrendLines.Text = "Cancel Drawing" Then
                TrendLine = False
                Label1.Text = ""
                mnuTrendLines.Text = "Draw Trend Line"
            Else
                mnuTrendLines.Text = "Cancel Drawing"
                TrendLine = True
                Label1.Text = "Select Starting Point for Trendline"
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuTrendLines_Click", ex.ToString)
        End Try
    End Sub

#End Region
#Region " Public function "

#Region " Study "
    ''' <summary>
    ''' Opens frmBand and adds the result under the name "BAND". CurrentChart is cleared here, while
    ''' the ATR handler sets it to "Average True Range" before opening the same dialog.
    ''' </summary>
    Private Sub MACDToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MACDToolStripMenuItem.Click
        Try
            Dim dlg As New frmBand
            cStudyValue1 = MyStudy.StudyValue1
            cStudyValue2 = MyStudy.StudyValue2
            CurrentChart = ""
            ' Only the dialog's seed values are raised, not MyStudy itself. For example, the Load
            ' default of 5 for StudyValue1 is offered as 10, and 0 for StudyValue2 is offered as
            ' 2.
            If MyStudy.StudyValue2 <= 1 Then cStudyValue2 = 2
            If MyStudy.StudyValue1 <= 9 Then cStudyValue1 = 10
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                MyStudy.StudyValue2 = cStudyValue2
                ShowStudy = True
                AddStudy("BAND", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "MACDToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses frmBand with only the first parameter. The study is added under "ATR" and the study
    ''' pane is made visible when the value read back is nonzero.
    ''' </summary>
    Private Sub AverageTrueRangeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AverageTrueRangeToolStripMenuItem.Click
        Try
            CurrentChart = "Average True Range"
            Dim dlg As New frmBand
            cStudyValue1 = MyStudy.StudyValue1
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                AddStudy("ATR", MyStudy)
                picStudy.Visible = True
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "AverageTrueRangeToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The first, third and fifth values are seeded with fixed numbers, 12, 21 and 9, rather than
    ''' MyStudy's values. Acceptance is judged by the third value, and on acceptance all five
    ''' parameters are copied into MyStudy.
    ''' </summary>
    Private Sub MACDToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MACDToolStripMenuItem1.Click
        Try
            Dim dlg As New frmMACD
            cStudyValue1 = 12
            cStudyValue2 = MyStudy.StudyValue2
            cStudyValue3 = 21
            cStudyValue4 = MyStudy.StudyValue4
            cStudyValue5 = 9
            dlg.ShowDialog()

            If cStudyValue3 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                MyStudy.StudyValue2 = cStudyValue2
                MyStudy.StudyValue3 = cStudyValue3
                MyStudy.StudyValue4 = cStudyValue4
                MyStudy.StudyValue5 = cStudyValue5
                picStudy.Visible = True
                AddStudy("MACD", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "MACDToolStripMenuItem1_Click", ex.ToString)
        End Try
    End Sub

    Private Sub StochasticsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StochasticsToolStripMenuItem.Click
        Try
            Dim dlg As New frmStoch
            cStudyValue1 = MyStudy.StudyValue1
            cStudyValue2 = MyStudy.StudyValue2
            cStudyValue3 = MyStudy.StudyValue3
            ' A second parameter below 1 is offered as 3, so the Load default of 0 becomes 3 in
            ' the dialog.
            If MyStudy.StudyValue2 < 1 Then cStudyValue2 = 3
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                MyStudy.StudyValue2 = cStudyValue2
                MyStudy.StudyValue3 = cStudyValue3
                picStudy.Visible = True
                AddStudy("STOC", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "StochasticsToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' CurrentChart is set to "Momentum" before frmMA opens and cleared after a normal return, so
    ''' later frmMA uses start with it empty.
    ''' </summary>
    Private Sub MomentumToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MomentumToolStripMenuItem.Click
        Try
            CurrentChart = "Momentum"
            Dim dlg As New frmMA
            cStudyValue1 = MyStudy.StudyValue1
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                picStudy.Visible = True
                AddStudy("Momentum", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "MomentumToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    Private Sub MoneyFlowIndexToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoneyFlowIndexToolStripMenuItem.Click
        Try
            CurrentChart = "MFI"
            Dim dlg As New frmMA
            Dim ip As Integer = 0
            cStudyValue1 = MyStudy.StudyValue1
            ' The period offered to the dialog is at least 8. For example, a stored 5 is shown as
            ' 8, and a stored 14 stays 14.
            If MyStudy.StudyValue1 < 8 Then cStudyValue1 = 8
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                picStudy.Visible = True
                AddStudy("MFI", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "MoneyFlowIndexToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens no dialog and adds "OBV" with MyStudy as it stands. A second OBV is never added
    ''' because the method exits when the name is already present.
    ''' </summary>
    Private Sub OnBalanceVolumeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OnBalanceVolumeToolStripMenuItem.Click
        Try
            If StudyName.IndexOf("OBV") < 0 Then
            Else : Exit Sub
            End If
            picStudy.Visible = True
            AddStudy("OBV", MyStudy)
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "OnBalanceVolumeToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    Private Sub RateOfChangeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RateOfChangeToolStripMenuItem.Click
        Try
            CurrentChart = "PRC"
            Dim dlg As New frmMA
            ' Stored periods below 20 are offered as 21, so the default 5 becomes 21. A stored
            ' value of exactly 20 is kept as 20.
            If MyStudy.StudyValue1 < 20 Then
                cStudyValue1 = 21
            Else
                cStudyValue1 = MyStudy.StudyValue1
            End If
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                picStudy.Visible = True
                AddStudy("PRC", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "RateOfChangeToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same frmMA pattern as Momentum, with CurrentChart set to "RSI" while the dialog is open.
    ''' </summary>
    Private Sub RelativeStrengthToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RelativeStrengthToolStripMenuItem.Click
        Try
            CurrentChart = "RSI"
            Dim dlg As New frmMA
            cStudyValue1 = MyStudy.StudyValue1
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                picStudy.Visible = True
                AddStudy("RSI", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "RelativeStrengthToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    Private Sub StandardDeviationToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StandardDeviationToolStripMenuItem.Click
        Try
            Dim dlg As New frmStd
            ' Unlike the other handlers, this writes to MyStudy itself before the dialog opens. A
            ' zero third parameter becomes 1 even if the user then cancels.
            If MyStudy.StudyValue3 = 0 Then MyStudy.StudyValue3 = 1
            cStudyValue1 = MyStudy.StudyValue1
            cStudyValue2 = MyStudy.StudyValue2
            cStudyValue3 = MyStudy.StudyValue3
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                MyStudy.StudyValue2 = cStudyValue2
                MyStudy.StudyValue3 = cStudyValue3
                picStudy.Visible = True
                AddStudy("STD", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "StandardDeviationToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same frmMA pattern, with CurrentChart set to "WR" and the study added under "WR".
    ''' </summary>
    Private Sub WilliamsRToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WilliamsRToolStripMenuItem.Click
        Try
            CurrentChart = "WR"
            Dim dlg As New frmMA
            cStudyValue1 = MyStudy.StudyValue1
            dlg.ShowDialog()

            If cStudyValue1 <> 0 Then
                MyStudy.StudyValue1 = cStudyValue1
                picStudy.Visible = True
                AddStudy("WR", MyStudy)
                Call frmChart_Resize(sender, e)
            End If
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "WilliamsRToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub
#End Region
    
#Region " Data Zoom "

    ''' <summary>
    ''' Moves the first drawn record back by 10 while it is above 12. For example, 25 becomes 15 and
    ''' the zoom tag stays on. At 12 or below it jumps straight to 1 and clears the tag. Exceptions
    ''' here are swallowed without logging.
    ''' </summary>
    Private Sub mnuZoomMinus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomMinus.Click
        Try
            If DataStartRec > 12 Then
                DataStartRec -= 10
                ZoomInfo = "[ZOOM]"
            Else
                DataStartRec = 1
                ZoomInfo = ""
            End If
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuZoomPlus_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomPlus.Click
        ' The tag is cleared before the bounds check, so a click that exits early also leaves
        ' ZoomInfo empty.
        ZoomInfo = ""
        Dim LastPos As Integer = 0

        Try
            ' For chart types 1 and 2 with Interval 0, the intraday list sets the bound. Every
            ' other case uses EODList.
            If ChartType = 1 Or ChartType = 2 Then
                If Interval = 0 Then
                    ' The click stops once the start record reaches UBound minus 11. With an upper
                    ' bound of 100, a start of 89 or more is refused, and a start of 88 advances
                    ' to 98.
                    If DataStartRec >= UBound(IntradayList) - 11 Then Exit Sub
                Else
                    If DataStartRec >= UBound(EODList) - 11 Then Exit Sub
                End If
            Else
                If DataStartRec >= UBound(EODList) - 11 Then Exit Sub
            End If
            LastPos = DataStartRec
            DataStartRec = DataStartRec + 10
            ZoomInfo = "[ZOOM]"
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns to the full data range, starting at record 1, with no zoom tag, and then redraws.
    ''' </summary>
    Private Sub mnuZoomReset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuZoomReset.Click
        Try
            ZoomInfo = ""
            DataStartRec = 1
            Call frmChart_Resize(sender, e)
        Catch ex As Exception
            ErrorLog(Me.Name, "mnuZoomReset_Click", ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Clears the check mark on each of the twelve study menu items. The StudyName and MyStudyVal
    ''' lists are not touched.
    ''' </summary>
    Private Sub DeSelectAllStudies()
        Try

            MovingAverageToolStripMenuItem.Checked = False
            MACDToolStripMenuItem.Checked = False
            AverageTrueRangeToolStripMenuItem.Checked = False
            StochasticsToolStripMenuItem.Checked = False
            MACDToolStripMenuItem1.Checked = False
            MomentumToolStripMenuItem.Checked = False
            MoneyFlowIndexToolStripMenuItem.Checked = False
            OnBalanceVolumeToolStripMenuItem.Checked = False
            RateOfChangeToolStripMenuItem.Checked = False
            RelativeStrengthToolStripMenuItem.Checked = False
            StandardDeviationToolStripMenuItem.Checked = False
            WilliamsRToolStripMenuItem.Checked = False
        Catch ex As Exception
            ErrorLog(Me.Name, "DeSelectAllStudies", ex.ToString)
        End Try
    End Sub

  
#End Region

End Class
