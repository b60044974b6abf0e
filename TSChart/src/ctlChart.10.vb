' Handles the chart control's user actions: scrolling, choosing intraday intervals or historical
' periods, and loading or saving indicator templates and chart settings. Each handler catches its
' own exceptions and reports them through OnError, so no exception leaves these methods. The
' interval handlers store the new value in m_InterVal before redrawing and persisting, because
' SaveChartSetting writes m_InterVal. ActiveIndicators is kept in step with the series on
' StockChartX1: template loads add entries and deletions from the indicator list remove them.
' Settings are persisted as two files: a template at the chosen path and a text file at that path
' with ".txt" appended.
Option Strict Off
Option Explicit On

Imports TSChart
Namespace Global.TSChart
Partial Public Class ctlChart
    Inherits System.Windows.Forms.UserControl
    

    ''' <summary>
    ''' Raised from every Catch block here with the stack trace first and the full exception text
    ''' second, so a host can log failures that would otherwise be swallowed.
    ''' </summary>
    Public Event OnError As OnErrorEventHandler
#Region "Scrollbar Event"

    ''' <summary>
    ''' Maps each scrollbar action onto the chart's own scroll calls. SmallChange and LargeChange
    ''' come from SetScrollBarValues, and ThumbPosition, EndScroll, First and Last are ignored.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        Try
            If e.[Type] = ScrollEventType.SmallDecrement Then
                StockChartX1.ScrollLeft(HScrollBar1.SmallChange())
            End If
            If e.[Type] = ScrollEventType.SmallIncrement Then
                StockChartX1.ScrollRight(HScrollBar1.SmallChange())
            End If
            If e.[Type] = ScrollEventType.LargeDecrement Then
                StockChartX1.ScrollLeft(HScrollBar1.LargeChange())
            End If
            If e.[Type] = ScrollEventType.LargeIncrement Then
                StockChartX1.ScrollRight(HScrollBar1.LargeChange())
            End If

            ' During a thumb drag the chart is moved by the difference between the old and new
            ' positions. For example, old 50 and new 60 passes -10 to ScrollLeft, so the sign
            ' carries the direction.
            If e.[Type] = ScrollEventType.ThumbTrack Then
                StockChartX1.ScrollLeft(e.OldValue() - e.NewValue())
            End If

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Sizes the scrollbar from the main panel's Y2 value. For example, 400 gives SmallChange 20,
    ''' LargeChange 40 and Maximum 440. Under Option Strict Off the Double quotients are converted
    ''' to Integer implicitly.
    ''' </summary>
    Private Sub SetScrollBarValues()
        Try
            HScrollBar1.Minimum = 0
            HScrollBar1.SmallChange = StockChartX1.get_PanelY2(MainPanel) / 20
            HScrollBar1.LargeChange = StockChartX1.get_PanelY2(MainPanel) / 10
            HScrollBar1.Maximum = StockChartX1.get_PanelY2(MainPanel)
            ' WinForms lets the user reach at most Maximum - LargeChange + 1. Adding LargeChange
            ' therefore lets the value reach the full panel extent. LargeChange is read only after
            ' Maximum is set, because the WinForms getter caps it at the scroll range.
            HScrollBar1.Maximum += HScrollBar1.LargeChange()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region

#Region "Indicator To Chart"
    ''' <summary>
    ''' Removes the indicator's series from the chart, redraws, marks indicators as unsaved, and
    ''' drops the first ActiveIndicators entry with the same instance name.
    ''' </summary>
    Private Sub frmIndList_DeleteIndicator(ByVal Ind As IndicatorDefination) Handles frmIndList.DeleteIndicator
        Try
            StockChartX1.RemoveSeries(Ind.InstanceName)
            StockChartX1.Update()
            StockChartX1.Refresh()
            m_IsIndicatorSave = False
            For Each IndIns As IndicatorDefination In ActiveIndicators
                If Ind.InstanceName = IndIns.InstanceName Then
                    ActiveIndicators.Remove(IndIns)
                    ' Leaving the loop right after Remove is required. Continuing a For Each over
                    ' a List after changing it throws InvalidOperationException.
                    Exit For
                End If
            Next
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' m_InterVal is in seconds, so 300 is five minutes. The value goes to the tick list and the
    ''' chart, and is then saved to FChartSetting so the choice persists.
    ''' </summary>
    Private Sub mnu5Minute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu5Minute.Click
        Try
            m_InterVal = 300
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu3Minute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu3Minute.Click
        Try
            m_InterVal = 180
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Switches to intraday mode, discards previously received data and asks the host, through
    ''' RequestForChartData, to supply fresh data for the current instrument. DoEvents lets pending
    ''' UI messages run before the request is raised.
    ''' </summary>
    Private Sub lbl1Day_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl1Day.Click
        Try
            ChartType = eChartType.IntraDay
            Me.alDataReceved.Clear()
            Application.DoEvents()
            ChangeManuSettinforZoom(1)
            ShowCustomPeriod(False)
            RaiseEvent RequestForChartData(eChartType.IntraDay, m_Exch, m_ScripCode, m_ScripSymbol, m_ExchType)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Resets MinDate and redraws the historical chart over a month count matching the label. The
    ''' other period labels pass 3, 6, 12, 24 and 60, and Max passes -1 instead of a count.
    ''' </summary>
    Private Sub lbl1Month_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl1Month.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(1)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lbl3Months_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl3Months.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(3)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lbl1Year_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl1Year.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(12)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lbl2year_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl2year.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(24)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' -1 is the only non-positive count passed to ChangeDrawPeriodForHistorical by these labels.
    ''' </summary>
    Private Sub lblMax_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblMax.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(-1)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lbl6Month_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl6Month.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(6)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lbl5Year_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl5Year.Click
        Try
            MinDate = Date.MinValue
            ChangeDrawPeriodForHistorical(60)
            ShowCustomPeriod(True)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu10Minute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu10Minute.Click
        Try
            m_InterVal = 600
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu20Minute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu20Minute.Click
        Try
            m_InterVal = 1200
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu30Minute_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu30Minute.Click
        Try
            m_InterVal = 1800
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The historical menu items pass a day count: 3, 5, 10, 30, 90 or 180. Unlike the intraday
    ''' interval items, they do not call SaveChartSetting.
    ''' </summary>
    Private Sub mnu3Days_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu3Days.Click
        Try
            ChangeChartDrawTypeHistorical(3)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    Private Sub mnu5Days_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu5Days.Click
        Try
            ChangeChartDrawTypeHistorical(5)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub Mnu10Days_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Mnu10Days.Click
        Try
            ChangeChartDrawTypeHistorical(10)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu1Month_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu1Month.Click
        Try
            ChangeChartDrawTypeHistorical(30)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu3Months_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu3Months.Click
        Try
            ChangeChartDrawTypeHistorical(90)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnu6Months_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnu6Months.Click
        Try
            ChangeChartDrawTypeHistorical(180)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The dialog result is not checked. A cancelled dialog leaves FileName empty, and the empty
    ''' check below treats that as cancel.
    ''' </summary>
    Private Sub mnuLoadIndicator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadIndicator.Click
        Try

            Dim oFind As New OpenFileDialog
            oFind.Filter = "scx (scx File)|*.scx"
            oFind.ShowDialog()
            Dim FilePath As String = oFind.FileName

            If FilePath = "" Then
                Exit Sub
            End If
            AddIndicatorOnAutoInsert(FilePath)

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub mnuSaveIndicator_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveIndicator.Click
        Try
            Dim objfile As New SaveFileDialog
            objfile.Reset()
            objfile.FileName = "Setting"
            objfile.Filter = "scx (scx File)|*.scx"
            ' vbCancel and DialogResult.Cancel share the value 2, so this comparison works against
            ' the dialog's result.
            If objfile.ShowDialog() <> vbCancel Then
                If Trim(objfile.FileName <> "") Then
                    StockChartX1.SaveGeneralTemplate(objfile.FileName)
                End If
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Copies m_LIndicatorFPath into m_LocalIndicatorFilePath and reapplies that template if the
    ''' file exists. This is the file that mnuLoadSetting overwrites with the current chart
    ''' template.
    ''' </summary>
    Public Sub ApplyTempIndicatorSetting()
        Try
            m_LocalIndicatorFilePath = m_LIndicatorFPath
            If m_LocalIndicatorFilePath <> "" Then
                If System.IO.File.Exists(m_LocalIndicatorFilePath) Then
                    AddIndicatorOnAutoInsert(m_LocalIndicatorFilePath)
                End If
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Finds series that a template load adds by snapshotting the series names before and after
    ''' LoadGeneralTemplate. Each new name gets an IndicatorDefination whose IndicatorId comes from
    ''' M_StudyList, whose entries are "name|id" strings matched exactly on the name part.
    ''' </summary>
    Private Sub AddIndicatorOnAutoInsert22(ByVal sFileName1 As String)
        Try
            Dim TmpArray1 As New ArrayList
            Dim TmpArray2 As New ArrayList
            Dim ctr As Integer, ictr As Integer

            For ictr = 0 To StockChartX1.SeriesCount - 1
                TmpArray1.Add(StockChartX1.get_SeriesName(ictr))
            Next

            If sFileName1 = "" Then
                Exit Sub
            End If
            StockChartX1.LoadGeneralTemplate(sFileName1)
            For ictr = 0 To StockChartX1.SeriesCount - 1
                TmpArray2.Add(StockChartX1.get_SeriesName(ictr))
            Next
            ' New names are looked for only when the series count grew. If the template replaced
            ' series without increasing the count, nothing is added.
            If TmpArray1.Count < TmpArray2.Count Then
                For ctr = 0 To TmpArray2.Count - 1
                    If TmpArray1.IndexOf(TmpArray2(ctr)) < 0 Then
                        Dim objIndDef As New IndicatorDefination
                        For bctr = 0 To M_StudyList.Count - 1
                            If M_StudyList.Item(bctr).ToString().Split("|")(0) = TmpArray2.Item(ctr) Then
                                objIndDef.IndicatorId = M_StudyList.Item(bctr).ToString().Split("|")(1)
                                Exit For
                            End If
                        Next
                        objIndDef.IndicatorName = TmpArray2(ctr)
                        objIndDef.InstanceName = TmpArray2(ctr)
                        ActiveIndicators.Add(objIndDef)
                    End If
                Next
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Loads a template, reapplies this control's up and down colours after the load so they stay
    ''' in effect, then registers every series whose name begins with a known study name.
    ''' </summary>
    Private Sub AddIndicatorOnAutoInsert(ByVal sFileName1 As String)
        Try
            Dim TmpArray1 As New ArrayList

            If sFileName1 = "" Then
                Exit Sub
            End If
            StockChartX1.LoadGeneralTemplate(sFileName1)
            StockChartX1.UpColor = UpColor
            StockChartX1.DownColor = DownColor
            Dim ctr As Integer, bctr As Integer
            For ctr = 0 To StockChartX1.SeriesCount - 1
                TmpArray1.Add(StockChartX1.get_SeriesName(ctr))
            Next
            ' Series names that start with no study name are skipped and never become indicators.
            For ctr = 0 To TmpArray1.Count - 1

                Dim objIndDef As New IndicatorDefination
                For bctr = 0 To M_StudyList.Count - 1
                    ' IndexOf = 0 means a prefix match, so a series named "MACD 1" matches a study
                    ' entry "MACD|...". Only the series name is stored, so which study matched
                    ' first does not change the result, and IndicatorId is left unset.
                    If TmpArray1(ctr).ToString.IndexOf(M_StudyList.Item(bctr).ToString().Split("|")(0)) = 0 Then
                        objIndDef.IndicatorName = TmpArray1(ctr)
                        objIndDef.InstanceName = TmpArray1(ctr)
                        ' Instance names already present are skipped. Loading the same template
                        ' twice does not duplicate entries.
                        If Not ActiveIndicators.Exists(Function(i) i.InstanceName = objIndDef.InstanceName) Then ActiveIndicators.Add(objIndDef)
                        Exit For
                    End If
                Next
            Next

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Asks for a custom interval in minutes. A blank reply, which is what a cancelled InputBox
    ''' returns, exits silently; non-numeric text and values outside 1 to 120 inclusive show a
    ''' message.
    ''' </summary>
    Private Sub mnuCustomeMin_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCustomeMin.Click

        Try
            Dim sMin As String
            sMin = InputBox("Please enter the interval in minute from 1 to 120", "Chart Interval", 1)
            If sMin.Trim = "" Then
                Exit Sub
            End If
            If Not (IsNumeric(sMin)) Then
                MsgBox("Please enter the numeric value between 1 to 120")
                Exit Sub
            End If
            If CDbl(sMin) > 120 Or CDbl(sMin) < 1 Then
                MsgBox("Please enter the numberic value between 1 to 120")
                Exit Sub
            End If

            ' Minutes are converted to the seconds used by m_InterVal. For example, 45 becomes
            ' 2700, the same unit as the fixed menu items.
            m_InterVal = CDbl(sMin) * 60
            frmTickList.pInterVal = m_InterVal
            ChangeChartDrawType(m_InterVal, eChartType.IntraDay)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Only sets the StopDeQueing flag; any code that reads that flag is what acts on it.
    ''' </summary>
    Public Sub StopChartProcessOnClose()
        Try
            StopDeQueing = True
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Same flow as lbl1Day, but for the last three days, with zoom setting 3.
    ''' </summary>
    Private Sub lbl3Days_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lbl3Days.Click
        Try
            ChartType = eChartType.LastThreeDay
            Me.alDataReceved.Clear()
            Application.DoEvents()
            ChangeManuSettinforZoom(3)
            ShowCustomPeriod(False)
            RaiseEvent RequestForChartData(eChartType.LastThreeDay, m_Exch, m_ScripCode, m_ScripSymbol, m_ExchType)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Writes a pair of files. The settings text goes to the chosen name plus ".txt", for example
    ''' "Setting.scx.txt", and the chart template goes to the chosen name. mnuLoadSetting reads both
    ''' using the same naming, so the two files must stay together.
    ''' </summary>
    Private Sub mnuSaveSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSaveSetting.Click
        Try
            Dim objfile As New SaveFileDialog
            objfile.Reset()
            objfile.FileName = "Setting"
            objfile.Filter = "scx (scx File)|*.scx"
            If objfile.ShowDialog() <> vbCancel Then
                SaveChartSetting(objfile.FileName & ".txt")
                StockChartX1.SaveGeneralTemplate(objfile.FileName)
                MsgBox("Settings saved successfully.")
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' The parameter is untyped and so is Object under Option Strict Off. The string is encrypted
    ''' by SaveEncryptedStringToDisk before it is written.
    ''' </summary>
    Public Sub SaveChartSetting(ByVal sFileName)
        Try
            ' Layout: sections split by "|", fields by "@", colour channels by ",". For example:
            ' "Color @255,0,128,0@255,255,0,0| Volume@True@300| ChartType@2", with up colour, down
            ' colour, volume panel flag, interval in seconds and draw type as an integer. A reader
            ' must split the same way and allow for the spaces after each "|".
            SaveEncryptedStringToDisk("Color @" & CStr(UpColor.A) & "," & CStr(UpColor.R) & "," & CStr(UpColor.G) & "," & CStr(UpColor.B) & "@" & CStr(DownColor.A) & "," & CStr(DownColor.R) & "," & CStr(DownColor.G) & "," & CStr(DownColor.B) & "| Volume@" & ShowVolumePanel.ToString & "@" & m_InterVal.ToString & "| ChartType@" & Convert.ToInt32(m_ChartDrawType).ToString, sFileName)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Restores a saved pair: the ".txt" settings are read first and the chart is rebuilt, then the
    ''' template, if present, adds its indicators.
    ''' </summary>
    Private Sub mnuLoadSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLoadSetting.Click
        Try
            Dim oFind As New OpenFileDialog
            oFind.Filter = "scx (scx File)|*.scx"
            oFind.ShowDialog()
            Dim FilePath As String = oFind.FileName
            If FilePath = "" Then
                Exit Sub
            End If
            LoadChartSetting(FilePath & ".txt")
            LocalChartSetting = False
            LoadIntraDayChartNew(True)
            If System.IO.File.Exists(FilePath) Then
                AddIndicatorOnAutoInsert(FilePath)
            End If
            ' The loaded state is then written back as the working files, the template to
            ' m_LocalIndicatorFilePath and the settings to FChartSetting. That way
            ' ApplyTempIndicatorSetting and later saves start from what was just loaded.
            m_LocalIndicatorFilePath = m_LIndicatorFPath
            StockChartX1.SaveGeneralTemplate(m_LocalIndicatorFilePath)
            SaveChartSetting(FChartSetting)
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new ChartSetting form on each click and shows it modelessly. ObjChartSetting then
    ''' refers only to the newest form.
    ''' </summary>
    Private Sub mnuChartColor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChartColor.Click
        Try
            ObjChartSetting = New ChartSetting
            ObjChartSetting.Show()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString())
        End Try
    End Sub





End Class
End Namespace
