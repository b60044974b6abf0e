' Keeps the market-watch grid's layout, export and live updates in step with the rest of the form.
' Column show/hide events and returned grid settings are applied to the grid, and then, if a group
' name is set, a fresh snapshot from GetMyGridSetting is pushed to GroupHandler. GetMyGridSetting
' and GetMyHeaderSetting read the live grid back into a settings object or a caption/visibility
' table. Grid2File and Grid2String export the cell text as delimited text or as an HTML table.
' Broadcast and open-interest updates are marshalled onto the form's thread with Invoke before
' they touch the grid. Fixed column 0 is skipped everywhere, so settings index j maps to grid
' column j+1.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports Functions

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Column names used as keys: Indicator and Chart columns are left out of exports, and Open
    ''' Interest is addressed by name when updated.
    ''' </summary>
    Public Const cIndicator As String = "Indicator"
    Public Const cOpenInterest As String = "Open Interest"
    Public Const cChart As String = "Chart"

    ''' <summary>
    ''' ColHeaders row j drives grid column j+1, and a "1" in its second slot means visible. If
    ''' there are more rows than data columns, Grid.Cols throws, the error is logged, later columns
    ''' keep their old visibility and no group snapshot is saved.
    ''' </summary>
    Private Sub objHideshow_UpdateMWHeader(ByVal ColHeaders(,) As String) Handles objHideshow.UpdateMWHeader
        Try
            Dim j As Short
            For j = 0 To ColHeaders.GetUpperBound(0)
                Grid.Cols(j + 1).Visible = IIf(ColHeaders(j, 1) = "1", True, False)
            Next
            ' Saving right after the visibility change makes the group keep the new column layout.
            If mGroupName IsNot Nothing AndAlso mGroupName <> "" Then
                GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the field stops later code from using a disposed dialog; any exception here is
    ''' ignored.
    ''' </summary>
    Private Sub objHideshow_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objHideshow.Disposed
        Try
            objHideshow = Nothing

        Catch ex As Exception

        End Try
        sender = Nothing
    End Sub

    Private Sub ObjMwGridSetting_ReturnGridSetting(ByVal ReturnedSetting As CMWGridSetting) Handles objMwGridSetting.ReturnGridSetting
        Try
            ' The flag is raised before LoadSetting applies the returned setting and is not reset
            ' in this handler.
            singleUpdate = True
            LoadSetting(ReturnedSetting)
            If mGroupName IsNot Nothing AndAlso mGroupName <> "" Then
                GroupHandler.SetMWGridSetting(GetMyGridSetting(mGroupName))
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ObjMwGridSetting_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objMwGridSetting.Disposed
        Try
            objMwGridSetting = Nothing

        Catch ex As Exception

        End Try
        sender = Nothing
    End Sub
    ''' <summary>
    ''' An empty MyGroupName falls back to mGroupName. Colours and fonts come from the grid and from
    ''' MyCellStyle and MyHeaderStyle, not from individual cells.
    ''' </summary>
    Public Function GetMyGridSetting(Optional ByVal MyGroupName As String = "") As CMWGridSetting
        Dim ObjMWGridSet As New CMWGridSetting, colNo As Short = 0
        Try
            If MyGroupName = "" Then
                MyGroupName = mGroupName
            End If
            With ObjMWGridSet
                .ClientCode = g_OrderRequestCode
                .GroupName = MyGroupName
                .GridBColor = Grid.BackColor
                .GridAlterColor = Grid.Styles.Alternate.BackColor
                .GridFcolor = MyCellStyle.ForeColor
                .HeaderBColor = MyHeaderStyle.BackColor
                .HeaderFColor = MyHeaderStyle.ForeColor
                .HeaderFont = MyHeaderStyle.Font
                .GridFont = MyCellStyle.Font
                .RowResize = True
                .RowSelect = IIf(Grid.SelectionMode = SelectionModeEnum.Cell, False, True)
                ' Border mapping: None turns off both line kinds, Both turns on both, and
                ' otherwise only the line matching the single direction is kept (Vertical gives
                ' column lines, Horizontal gives row lines).
                If MyCellStyle.Border.Style = BorderStyleEnum.None Then
                    .ColLine = False
                    .RowLine = False
                ElseIf MyCellStyle.Border.Direction = BorderDirEnum.Both Then
                    .ColLine = True
                    .RowLine = True
                Else
                    .ColLine = MyCellStyle.Border.Direction = BorderDirEnum.Vertical
                    .RowLine = MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
                End If

                .RowResize = Grid.AllowResizing = AllowResizingEnum.Both Or Grid.AllowResizing = AllowResizingEnum.Rows
                .ColumnResize = Grid.AllowResizing = AllowResizingEnum.Both Or Grid.AllowResizing = AllowResizingEnum.Columns
                .Col = ""
                .ColWidth = ""
                ' Builds parallel comma-separated lists in column order. For example, A visible at
                ' width 60 and B hidden at width 80 give Col "1,0" and ColWidth "60,80" once the
                ' trailing commas are trimmed below.
                For colNo = 1 To Grid.Cols.Count - 1
                    .ColumnName = .ColumnName + Grid.Cols(colNo).Name + ","
                    .Col &= IIf(Grid.Cols(colNo).Visible = True, "1", "0") & ","
                    .ColWidth &= Grid.Cols(colNo).Width & ","
                Next
                ' With no data columns the strings are empty, so Substring(0, -1) throws. The
                ' error is logged and the partly filled object is still returned.
                .ColumnName = .ColumnName.Substring(0, .ColumnName.Length - 1)
                .ColWidth = .ColWidth.Substring(0, .ColWidth.Length - 1)
                .Col = .Col.Substring(0, .Col.Length - 1)
            End With
            Return ObjMWGridSet
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ObjMWGridSet
        End Try

    End Function

    ''' <summary>
    ''' One row per data column, holding the caption and a "1"/"0" visibility flag. This is the same
    ''' shape that objHideshow_UpdateMWHeader reads.
    ''' </summary>
    Public Function GetMyHeaderSetting() As String(,)
        Dim HeaderSetting(Grid.Cols.Count - 2, 1) As String
        Dim i As Short
        Try
            For i = 1 To Grid.Cols.Count - 1
                HeaderSetting(i - 1, 0) = Grid.Cols(i).Caption
                HeaderSetting(i - 1, 1) = IIf(Grid.Cols(i).Visible = True, "1", "0")
            Next
            Return HeaderSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return HeaderSetting
        End Try
    End Function
    Public Sub Grid2File(ByVal sFilter As String, ByVal sColSep As String, Optional ByVal sRowSep As String = vbCrLf)
        Dim CSVStr As String = "", FileName As String = ""
        Try
            If Not mGroupName Is Nothing Then
                FileName = mGroupName
            Else
                FileName = "Default"
            End If
            ' Adds the first three filter characters to the suggested name. For example, group
            ' "NSE" with filter "CSV files|*.csv" suggests "NSE_CSV"; a null group uses "Default".
            If sFilter.Length > 3 Then
                FileName = FileName & "_" & sFilter.Substring(0, 3)
            End If

            SDialog1.Reset()
            SDialog1.FileName = FileName
            SDialog1.Filter = sFilter
            If SDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK AndAlso Trim(SDialog1.FileName <> "") Then
                ' A plain row prefix and an empty column postfix mean no HTML wrapping, so the
                ' output is plain separated text.
                CSVStr = Grid2String(sColSep, "", sRowSep, , )
                If MyFileIO.WriteToFile(SDialog1.FileName, CSVStr, True) = False Then
                    MsgBox("Unable to write data into file", MsgBoxStyle.Information, "Trade Station")
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' A non-empty sRowPreFix switches on the HTML table header and footer. Every cell, the last
    ''' one included, is followed by sColSep, so delimited rows end with a trailing separator.
    ''' </summary>
    Public Function Grid2String(ByVal sColSep As String, ByVal sColPostFix As String, Optional ByVal sRowPostFix As String = vbCrLf, Optional ByVal sColPreFix As String = "", Optional ByVal sRowPreFix As String = "") As String
        Dim iCols As Integer, iRows As Integer, sHeader As String = "", sFooter As String = "", sData As String
        sData = ""
        Dim noRows As Integer = Grid.Rows.Count, noCols As Integer = Grid.Cols.Count

        If sRowPreFix <> "" Then
            sHeader = HtmlHeaderFooter(True)
            sFooter = HtmlHeaderFooter(False)
        End If
        sData = sHeader & sRowPreFix
        Try
            For iCols = 1 To noCols - 1
                ' Indicator and Chart are skipped both here and in the data loop, which keeps
                ' header and data columns aligned.
                If Grid.Cols(iCols).Name <> cIndicator And Grid.Cols(iCols).Name <> cChart Then
                    sData = sData & sColPreFix & Grid.Cols(iCols).Caption & sColPostFix & sColSep
                End If
            Next
            ' Each row ends with its postfix followed by the next row's prefix. After the last
            ' row, the extra postfix at the end closes that dangling prefix: with "<tr>"/"</tr>"
            ' the output ends "</tr><tr></tr></table>", and plain text gains a trailing blank
            ' line.
            sData = sData & sRowPostFix & sRowPreFix
            For iRows = 1 To noRows - 1
                For iCols = 1 To noCols - 1
                    If Grid.Cols(iCols).Name <> cIndicator And Grid.Cols(iCols).Name <> cChart Then
                        ' Convert.ToString turns an empty (Nothing) cell into "", so the column
                        ' count stays fixed.
                        sData &= sColPreFix & Convert.ToString(Grid.Rows(iRows)(iCols)) & sColPostFix & sColSep
                    End If
                Next
                sData = sData & sRowPostFix & sRowPreFix
            Next
            sData += sRowPostFix
            sData += sFooter
            Return sData
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return sData
        End Try
    End Function

    Private Function HtmlHeaderFooter(ByVal Header As Boolean) As String
        Dim s As String = ""
        Try
            If Header Then
                s = "<table border=1 cellpadding=0 cellspacing=0"
                s += " style=border-collapse: collapse bordercolor=#111111 width=100% id=AutoNumber1>"
            Else
                s = "</table>"
            End If
            Return s
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return s
        End Try
    End Function

    Private Sub ClearGrid()
        Try
            m_ScripCodes1.Clear()
            ' Keeps only the fixed header row 0, then refreshes the header text for the current
            ' group.
            Grid.Rows.Count = 1
            MyHeaderText(mGroupName)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub



    ''' <summary>
    ''' Intended for non-UI threads. Invoke blocks until UpdateOPInt has run on the form's thread.
    ''' There is no handle check here, so if Invoke fails the error is only logged.
    ''' </summary>
    Public Sub UpdateOpenInt(ByVal iRowNo As Integer, ByVal OpenIntr As UInteger)
        Try
            Dim cUpdateOpenIntO As New cUpdateOpenInt(AddressOf UpdateOPInt)
            Me.Invoke(cUpdateOpenIntO, iRowNo, OpenIntr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub UpdateOPInt(ByVal iRowNo As Integer, ByVal OpenIntr As UInteger)
        Try
            ' Looks the column up by name, so it works wherever Open Interest sits; iRowNo must be
            ' an existing row.
            Grid.Rows(iRowNo)(cOpenInterest) = OpenIntr
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub UpdateBcastF1(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, _
    ByVal TotalQty As Long, ByVal HeighRate As Double, ByVal LowRate As Double, ByVal OpenRate As Double, ByVal CloseRate As Double, _
    ByVal AvgRate As Double, ByVal Time As Date, ByVal BidQty As Long, ByVal BidRate As Double, _
    ByVal OffQty As Long, ByVal OffRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long)
        Try
            ' Invoke needs a live window handle, so updates that arrive before the form is created
            ' or after it is disposed are dropped and logged. Otherwise the caller waits while
            ' m_dUpdateBcastF1 runs on the UI thread.
            If Me.IsHandleCreated = True AndAlso Me.IsDisposed = False Then
                Me.Invoke(m_dUpdateBcastF1, ScripCode, Exch, ExchType, LastRate, LastQty, _
                TotalQty, HeighRate, LowRate, OpenRate, CloseRate, AvgRate, Time, BidQty, _
                    BidRate, OffQty, OffRate, TotalBidQty, TotalOffQty)
            Else
                UserActionLog("MarketWatch", "UpdateBcastF1", Me.IsHandleCreated.ToString)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
