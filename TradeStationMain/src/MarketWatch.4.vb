' Builds and styles a C1FlexGrid market watch from a grid-setting object and fills it with scrip
' rows chosen from the scrip master table. InitGrid rebuilds the columns from comma-separated
' caption, visibility and width lists and gives each column a data type by its caption.
' LoadSetting applies visibility, widths, colours, fonts, borders, selection and resizing to those
' columns through shared style objects. PopulateGrid turns the current scrip codes into a filter
' and checks exchange rights and scrip limits against a shared running total. It then requests
' rates and hands the matching rows to the fill routines. GetExistingScrip builds a similar filter
' expression from pipe-delimited entries.
Imports C1.Win.C1FlexGrid
Imports System.Text

Partial Public Class MarketWatch
    Inherits Form

#Region "Grid and Setting"
    ''' <summary>
    ''' The three comma lists are parallel by position: entry i maps to grid column i+1, because
    ''' column 0 is the fixed header column. .Col and .ColWidth need at least as many entries as
    ''' .ColumnName, or the indexing throws and the catch only logs it, leaving a partly built grid.
    ''' For example, ColumnName "A,B,C" has upper bound 2, so Cols.Count becomes 4.
    ''' </summary>
    Public Sub InitGrid(ByVal TempMWGridSetting As CMWGridSetting)
        ' These three locals are read only for their GetType values, which give the Long, Double
        ' and String column types below.
        Dim lVal As Long
        Dim dVal As Double
        Dim sVal As String = ""
        Try
            Dim I As Short, ColIdx As Short
            Dim arrColCaption() As String

            With TempMWGridSetting
                ' Removing every column and resetting to one fixed row and column clears any
                ' earlier layout before the new captions are applied.
                Grid.Cols.RemoveRange(0, Grid.Cols.Count)
                Grid.Rows.Count = 1
                Grid.Cols.Count = 1
                Grid.Cols.Fixed = 1
                Grid.Rows.Fixed = 1
                Grid.AutoSizeRows()
                arrColCaption = Split(.ColumnName, ",")
                Dim arrColPosnForThisChart() As String
                arrColPosnForThisChart = Split(.Col, ",")
                Dim arrColWidth() As String
                arrColWidth = Split(.ColWidth, ",")
                Grid.Cols.Count = arrColCaption.GetUpperBound(0) + 2
                Grid.Cols(0).Width = 12
                For I = 1 To (arrColCaption.GetUpperBound(0) + 1)
                    Grid.Cols(I).Name = arrColCaption(I - 1)
                    Grid.Cols(I).Caption = arrColCaption(I - 1)
                    Grid.Cols(I).Width = arrColWidth(I - 1)
                    ' An entry equal to 1 shows the column, and any other numeric value hides it.
                    If Split(.Col, ",")(I - 1) = 1 Then
                        Grid.Cols(I).Visible = True
                    Else
                        Grid.Cols(I).Visible = False
                    End If
                Next I
            End With

            For I = 0 To arrColCaption.GetUpperBound(0)
                ColIdx = I + 1
                ' Matching is by caption, so the caption constants must equal the ColumnName
                ' entries exactly. Columns whose caption matches no case keep the grid's default
                ' type and format.
                Select Case Grid.Cols(ColIdx).Caption
                    Case cCATEGORY, cEXCH, cEXCHTYPE, cSYMBOL, cSERIES
                        Grid.Cols(ColIdx).DataType = sVal.GetType
                    ' Token and quantity columns become Long, and the "########0" format shows
                    ' them as plain integers without separators.
                    Case cTOKEN, cOpenInterest, cLASTQTY, cBIDQTY, cOFFQTY, cTOTQTY, cTotalBidQty, cTotalOffQty
                        Grid.Cols(ColIdx).DataType = lVal.GetType
                        Grid.Cols(ColIdx).Format = "########0"
                    Case cIndicator
                        Grid.Cols(ColIdx).DataType = GetType(Image)
                    Case cChart
                        Grid.Cols(ColIdx).DataType = GetType(Image)
                    ' Rate, change and value columns become Double and are right-aligned.
                    Case cLASTRATE, cPCHG, cBIDRATE, cOFFRATE, cOPEN, cCHANGE, cHIGH, cLOW, cPRCLOSE, cWAVGRATE, cVALUE
                        Grid.Cols(ColIdx).DataType = dVal.GetType

                        Grid.Cols(ColIdx).TextAlign = TextAlignEnum.RightCenter
                End Select
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies display settings to a grid whose columns already exist from InitGrid. Here
    ''' arrColCaption actually holds the visibility flags from .Col, and these flags index columns
    ''' 1..n just as in InitGrid.
    ''' </summary>
    Sub LoadSetting(ByVal TempMWGridSetting As CMWGridSetting)
        Try
            Dim I As Short
            Dim arrColCaption() As String
            Dim arrColWidth() As String
            With TempMWGridSetting
                arrColCaption = Split(.Col, ",")
                arrColWidth = Split(.ColWidth, ",")
                Grid.Cols(0).Width = 15
                For I = 1 To (arrColCaption.GetUpperBound(0) + 1)
                    ' Only the exact string "1" makes a column visible.
                    Grid.Cols(I).Visible = IIf(arrColCaption(I - 1) = "1", True, False)
                    Grid.Cols(I).Width = arrColWidth(I - 1)
                Next I
                Grid.BackColor = .GridBColor
                ' rowOdd and rowEven store contrastColor results for the plain and alternate
                ' backgrounds. Further down they decide which chart image each row gets.
                rowOdd = contrastColor(.GridBColor)
                ' With no alternate colour set, both row kinds use the grid background, so both
                ' flags come from the same colour.
                If TempMWGridSetting.GridAlterColor = Nothing Then
                    Grid.Styles.Alternate.BackColor = .GridBColor
                    rowEven = contrastColor(.GridBColor)
                Else
                    Grid.Styles.Alternate.BackColor = .GridAlterColor
                    rowEven = contrastColor(.GridAlterColor)
                End If
                MyHeaderStyle.BackColor = .HeaderBColor
                MyHeaderStyle.ForeColor = .HeaderFColor
                MyHeaderStyle.Font = .HeaderFont
                MyCellStyle.BackColor = .GridBColor
                MyCellStyle.ForeColor = .GridFcolor
                MyCellStyle.Font = .GridFont
                ' MyBlackStyle takes the plain row background and MyBlackStyle1 the alternate one,
                ' and both use the normal cell text colour.
                MyBlackStyle.BackColor = MyCellStyle.BackColor
                MyBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor
                MyBlackStyle.ForeColor = MyCellStyle.ForeColor
                MyBlackStyle1.ForeColor = MyCellStyle.ForeColor
                If .RowSelect = True Then
                    Grid.SelectionMode = SelectionModeEnum.Row
                Else
                    Grid.SelectionMode = SelectionModeEnum.Cell
                End If

                Grid.Styles.Highlight.BackColor = GeneralMWSetting.SelectedRowColor
                ' The highlight colour comes from the shared GeneralMWSetting, and its font is a
                ' bold copy of the grid font.
                Grid.Styles.Highlight.Font = New Font(.GridFont, FontStyle.Bold)

                MyCellStyle.Border.Style = BorderStyleEnum.Flat
                MyCellStyle.Border.Color = Color.White

                Grid.Refresh()
                ' Each combination of column and row lines sets the border direction. When neither
                ' is on, the border style is turned off entirely rather than given a direction.
                If .ColLine = True And .RowLine = True Then
                    MyCellStyle.Border.Direction = BorderDirEnum.Both
                ElseIf .ColLine = True And .RowLine = False Then
                    MyCellStyle.Border.Direction = BorderDirEnum.Vertical
                ElseIf .ColLine = False And .RowLine = True Then
                    MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
                Else
                    MyCellStyle.Border.Style = BorderStyleEnum.None
                End If
                If .RowResize = True And .ColumnResize Then
                    ' AllowResizingEnum values are flags, so adding Columns and Rows permits both
                    ' kinds of resizing.
                    Grid.AllowResizing = AllowResizingEnum.Columns + AllowResizingEnum.Rows
                ElseIf .RowResize = True And .ColumnResize = False Then
                    Grid.AllowResizing = AllowResizingEnum.Rows
                ElseIf .RowResize = False And .ColumnResize = True Then
                    Grid.AllowResizing = AllowResizingEnum.Columns
                ElseIf .RowResize = False And .ColumnResize = False Then
                    Grid.AllowResizing = AllowResizingEnum.None
                End If
                MyRedStyle.Font = MyCellStyle.Font
                MyGreenStyle.Font = MyCellStyle.Font
                MyBlackStyle.Font = MyCellStyle.Font
                MyBlackStyle1.Font = MyCellStyle.Font
                If singleUpdate = True Then
                    For I = 0 To Grid.Rows.Count - 2
                        With Grid.Rows(I + 1)
                            If (I + 1) Mod 2 = 0 Then
                                If rowOdd = True Then
                                    .Item(cChart) = ImageList2.Images(4)
                                Else
                                    .Item(cChart) = ImageList2.Images(5)
                                End If
                            Else
                                If rowEven = True Then
                                    .Item(cChart) = ImageList2.Images(4)
                                Else
                                    .Item(cChart) = ImageList2.Images(5)
                                End If
                            End If
                        End With
                    Next
                    singleUpdate = False
                End If
                Grid.Refresh()
                Grid.AutoSizeRows()
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' When bModeFlag is False, the group name comes from mGrpNmDataBeingAdded and FillGridFromDS1
    ''' fills the grid. When it is True, the current name is kept and the rows are appended. The
    ''' flag is finally stored in one of two save flags, chosen by the parent group.
    ''' </summary>
    Private Sub PopulateGrid(Optional ByVal bModeFlag As Boolean = False, Optional ByVal sGrpNm As String = "")
        Dim ScripCount As Integer = 0
        Dim StrNewFromat As String
        Dim DRows() As DataRow
        Dim sScrips As String = ""
        Dim sSql As String
        Try
            Dim sScripDtlsForGrp As String
            Dim I As Long

            Me.mGroupName = IIf(bModeFlag = True, Me.mGroupName, mGrpNmDataBeingAdded)
            If sGrpNm = "" Then
                sGrpNm = mGrpNmDataBeingAdded
            End If
            For I = 0 To m_ScripCodes1.Count - 1
                sScrips = sScrips & m_ScripCodes1(I).ToString.Split("|")(0) & ","
            Next
            If sScrips.Length >= 2 Then sScrips = sScrips.Substring(0, sScrips.Length - 1)
            sScripDtlsForGrp = GroupHandler.GetScripDetailsForGroup(sGrpNm, sScrips)
            MyHeaderText(Me.mGroupName)
            ' With no details for the group, the method exits after setting the header and leaves
            ' the grid unchanged.
            If sScripDtlsForGrp.Trim = "" Then
                Exit Sub
            End If
            ' Removes the pipes from the group details and uses the result as the IN list against
            ' the concatenated ScripCode, Exch and ExchType. This relies on the details forming a
            ' valid DataTable.Select list once the pipes are gone.
            sSql = " ScripCode + Exch + ExchType  in(" & Replace(sScripDtlsForGrp, "|", "") & ")"
            DRows = g_DSScripMaster.Tables(0).Select(sSql)
            Dim iCounter As Integer
            If DRows.GetUpperBound(0) >= 0 Then
                For iCounter = 0 To DRows.GetUpperBound(0)
                    g_TotalScripsInAllMW = g_TotalScripsInAllMW + 1
                    If RightsForBCast(DRows(iCounter).Item(cEXCH), DRows(iCounter).Item("ExchType")) = False Then
                        StrNewFromat = "You do not have rights for "
                        If DRows(iCounter).Item(cEXCH) = "B" And DRows(iCounter).Item("ExchType") = "C" Then
                            StrNewFromat = StrNewFromat & "BSE Cash"
                        ElseIf DRows(iCounter).Item(cEXCH) = "B" And DRows(iCounter).Item("ExchType") = "D" Then
                            StrNewFromat = StrNewFromat & "BSE Derivative"
                        ElseIf DRows(iCounter).Item(cEXCH) = "N" And DRows(iCounter).Item("ExchType") = "C" Then
                            StrNewFromat = StrNewFromat & "NSE Cash"
                        ElseIf DRows(iCounter).Item(cEXCH) = "N" And DRows(iCounter).Item("ExchType") = "D" Then
                            StrNewFromat = StrNewFromat & "NSE Derivative"
                        ElseIf DRows(iCounter).Item(cEXCH) = "M" And DRows(iCounter).Item("ExchType") = "D" Then
                            StrNewFromat = StrNewFromat & "MCX"
                        ElseIf DRows(iCounter).Item(cEXCH) = "N" And DRows(iCounter).Item("ExchType") = "X" Then
                            StrNewFromat = StrNewFromat & "NCDX"
                        ElseIf DRows(iCounter).Item(cEXCH) = "B" And DRows(iCounter).Item("ExchType") = "U" Then
                            StrNewFromat = StrNewFromat & "BSE Currency"
                        ElseIf DRows(iCounter).Item(cEXCH) = "N" And DRows(iCounter).Item("ExchType") = "U" Then
                            StrNewFromat = StrNewFromat & "NSE Currency"
                        End If
                        StrNewFromat = StrNewFromat & ". Please try to add the scrip excluding this."
                        MsgBox(Trim(StrNewFromat))
                        g_TotalScripsInAllMW = g_TotalScripsInAllMW - (iCounter + 1)
                        Exit Sub
                    End If
                Next
                If m_ScripCodes1.Count <= 0 Then
                    mGroupName = mGrpNmDataBeingAdded
                Else
                    ScripCount = m_ScripCodes1.Count
                End If

                '' modification for demo and trial id...ther should not be more than
                '' 50 scrips in all market watch together..
                If (g_TotalScripsInAllMW > 50 And g_IsDemoOrTrial = True) Then
                    MsgBox("With Demo/Trial ID you can not have more than 50 scrips in market watch", MsgBoxStyle.Information, "Trade Station")
                    ' After a completed For loop, iCounter is one past the upper bound, which
                    ' equals DRows.Length. For example, 4 matched rows leave iCounter at 4, so
                    ' this subtraction restores the shared total exactly. The same holds for the
                    ' 750 check.
                    g_TotalScripsInAllMW = g_TotalScripsInAllMW - iCounter
                    If bModeFlag = False Then
                        Me.Hide()
                    End If
                    Exit Sub
                End If
                If g_TotalScripsInAllMW > 750 Then
                    MsgBox("You can add only 750 scrips in total market watch." & vbCrLf & "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.", MsgBoxStyle.Information, "Trade Station")
                    g_TotalScripsInAllMW = g_TotalScripsInAllMW - iCounter
                    If bModeFlag = False Then
                        Me.Hide()
                    End If
                    Exit Sub
                End If
                ' These two checks count only the rows of this request, not the shared total.
                ' Fifty or more rows stop a demo or trial user, while more than 750 rows only
                ' produce a warning and filling continues.
                If DRows.Length >= 50 Then
                    If g_IsDemoOrTrial = True Then
                        MsgBox("With Demo/Trail ID you can not have more than 50 scrips in a market watch. ")
                        Exit Sub
                    End If
                End If
                If DRows.Length > 750 Then

                    MsgBox("In future support for more than 750 scrips in one market watch will not be available. Please keep only 750 scrips in a market watch." & vbCrLf & "To quickly view scrip details for many scrips please use the F5 key to open Snap Quote/Market Depth window.")
                End If

                ' Rates are requested for the matched rows before they are written to the grid.
                RequestForRate(DRows, True)
                If bModeFlag = False Then
                    FillGridFromDS1(DRows, sScripDtlsForGrp)
                Else
                    ' In append mode, the row count grows by the number of matched rows, and then
                    ' FillGridFromDS writes them with the earlier scrip count passed in.
                    Grid.Rows.Count = DRows.GetUpperBound(0) + 1 + Grid.Rows.Count
                    FillGridFromDS(DRows, ScripCount, True, -1)
                End If
            End If
            MyHeaderText(Me.mGroupName)
            ' The parent group name is compared without regard to case.
            If sParentGroupName.ToUpper = "User Defined".ToUpper Then
                m_IsSaveGroup = bModeFlag
            Else
                m_IsSavePreDefineGroup = bModeFlag
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Each entry's first three pipe fields are joined and quoted. For example, "101|N|C" and
    ''' "202|B|D" give "ScripCode + Exch + ExchType in('101NC','202BD')". An empty list returns "".
    ''' An entry with fewer than three fields throws, is logged, and also returns "".
    ''' </summary>
    Function GetExistingScrip(ByVal ExistingScrip As ArrayList) As String
        Dim iExistingScripCount As Integer
        Dim sScrip As StringBuilder
        Try
            iExistingScripCount = ExistingScrip.Count
            If iExistingScripCount = 0 Then
                Return ""
            End If
            sScrip = New StringBuilder
            sScrip.Append("ScripCode + Exch + ExchType in(")
            For iCount As Integer = 0 To iExistingScripCount - 1
                sScrip.Append("'" & ExistingScrip(iCount).Split("|")(0) & ExistingScrip(iCount).Split("|")(1) & ExistingScrip(iCount).Split("|")(2) & "',")
            Next
            If sScrip.Length <= 0 Then
                Return ""
            End If
            ' Drops the trailing comma left by the last entry before the list is closed.
            sScrip.Remove(sScrip.Length - 1, 1)
            sScrip.Append(")")
            Return sScrip.ToString
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ""
        End Try

    End Function

    Private Sub MarketWatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Each activation clears the Ctrl-pressed flag and gives the grid keyboard focus.
            bCtrlIsPress = False
            Grid.Focus()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub MarketWatch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' Dispose is called on the base form only while it is not yet disposed. Any failure is
            ' logged and reported in a message box.
            If Not IsDisposed Then MyBase.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Problem in dispose")
        End Try
    End Sub
End Class
