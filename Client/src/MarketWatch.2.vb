' Builds and styles a market watch form's C1FlexGrid from a saved grid setting, fills it with the
' scrips of a group, and handles activation, closing and the F5 key. InitGrid rebuilds every
' column from three comma-separated lists (names, visibility flags, widths) and assigns types and
' formats by caption. LoadSetting then reapplies visibility, widths, colours, fonts, borders and
' resizing to that existing layout, so it expects the column count InitGrid produced. PopulateGrid
' asks GroupHandler for the group's scrip codes, excluding those already held in m_ScripCodes1
' (joined by GetExistingScrip), selects matching master rows, requests rates and fills or appends
' grid rows. The setup and fill methods log exceptions through ErrorLog instead of rethrowing.
#Region "Imports"
Imports C1.Win.C1FlexGrid
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Threading
Imports System.Drawing.Printing
Imports ReadMsmq
#End Region

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    Public Property IDNo() As Short
        Get
            IDNo = nIDNo
        End Get
        Set(ByVal Value As Short)
            nIDNo = Value
            ' Setting the number also retitles the window, e.g. 3 gives "Market Watch [MW3]";
            ' PopulateGrid later replaces this title with the group name and scrip count.
            Me.Text = "Market Watch [MW" & CStr(nIDNo) & "]"
        End Set
    End Property

    Public Property Index() As Short()
        Get
            Index = nIndex
        End Get
        Set(ByVal Value As Short())
            nIndex = Value
        End Set
    End Property

    Public Property GroupName() As String
        Get
            GroupName = mGroupName
        End Get
        Set(ByVal Value As String)
            mGroupName = Value
        End Set
    End Property

    Public Property GrpNmDataBeingAdded() As String
        Get
            GrpNmDataBeingAdded = mGrpNmDataBeingAdded
        End Get
        Set(ByVal Value As String)
            mGrpNmDataBeingAdded = Value
        End Set
    End Property

    Public Property hWnd() As Integer
        Get
            hWnd = mhWnd
        End Get
        Set(ByVal Value As Integer)
            mhWnd = Value
        End Set
    End Property

    Public Property IsGroupSelect() As Boolean
        Get
            IsGroupSelect = m_GroupSelect
        End Get
        Set(ByVal value As Boolean)
            m_GroupSelect = value
        End Set
    End Property

    Private WithEvents objHideshow As MarketWatchColumns
    Private WithEvents objMwGridSetting As MWGridSetting
    Private WithEvents objAddScrip1 As frmNewScrip
    Private WithEvents objAddCommScrip1 As frmAddScrip
    Private WithEvents objSelectFNO As frmSelectFNO
    Private WithEvents ObjWeb As frmwebBrowser
#Region "Grid And Form Setting"
    Public Sub InitGrid(ByVal TempMWGridSetting As CMWGridSetting)
        Dim dSampleDouble As Double
        Dim lSampleLong As Long
        Dim sSampleString As String = ""
        Dim nCountTemp As Short
        Dim ColNmArray() As String
        Dim ColTagArray() As String
        Dim ColWidArray() As String
        Dim nColCount As Short
        Try
            Dim MwSetting As CMWGridSetting = TempMWGridSetting
            ' Removing all columns first means a repeated call leaves nothing of the previous
            ' layout; the grid restarts as one fixed header row and one fixed row-header column.
            Grid.Cols.RemoveRange(0, Grid.Cols.Count)
            Grid.Rows.Count = 1
            Grid.Cols.Count = 1
            Grid.Cols.Fixed = 1
            Grid.Rows.Fixed = 1
            ColNmArray = Split(MwSetting.ColumnName, ",")
            ColTagArray = Split(MwSetting.Col, ",")
            ColWidArray = Split(MwSetting.ColWidth, ",")
            ' One extra column is added for the fixed column 0. For example, "Symbol,LTP,Change"
            ' has upper bound 2, so 4 columns result and data occupies columns 1 to 3.
            Grid.Cols.Count = ColNmArray.GetUpperBound(0) + 2
            Grid.Cols(0).Width = 12
            For nColCount = 1 To ColNmArray.GetUpperBound(0) + 1
                Grid.Cols(nColCount).Name = ColNmArray(nColCount - 1)
                Grid.Cols(nColCount).Caption = ColNmArray(nColCount - 1)
                ' The name, flag and width lists are indexed in step. A shorter flag or width
                ' list, or a non-numeric width, throws here and stops the remaining setup, which
                ' is only logged.
                Grid.Cols(nColCount).Width = CInt(ColWidArray(nColCount - 1))
                ' The flag is compared numerically, so "1" makes the column visible and any other
                ' number hides it.
                If CDbl(Split(MwSetting.Col, ",")(nColCount - 1)) = 1 Then
                    Grid.Cols(nColCount).Visible = True
                Else
                    Grid.Cols(nColCount).Visible = False
                End If
            Next
            MwSetting = Nothing

            For nColCount = 0 To ColNmArray.GetUpperBound(0)

                nCountTemp = nColCount + 1
                ' Types are chosen by caption, which equals the name taken from ColumnName. A
                ' caption matching no case keeps the grid's default data type.
                Select Case Grid.Cols(nCountTemp).Caption
                    Case cCATEGORY, cEXCH, cEXCHTYPE, cSYMBOL, _
                        cSERIES
                        Grid.Cols(nCountTemp).DataType = sSampleString.GetType()
                    Case cTOKEN, cOpenInterest, cLASTQTY, cBIDQTY, _
                        cOFFQTY, cTOTQTY, cTotalBidQty, cTotalOffQty
                        Grid.Cols(nCountTemp).DataType = lSampleLong.GetType
                        ' Integer columns show no group separators, and zero still prints as "0".
                        Grid.Cols(nCountTemp).Format = "########0"
                    Case cIndicator
                        ' The indicator column holds images rather than text or numbers.
                        Grid.Cols(nCountTemp).DataType = GetType(System.Drawing.Image)
                    Case cLASTRATE, cPCHG, cBIDRATE, cOFFRATE, _
                    cOPEN, cCHANGE, cHIGH, cLOW, cPRCLOSE, cWAVGRATE, cVALUE
                        Grid.Cols(nCountTemp).DataType = dSampleDouble.GetType()
                        ' Price and value columns always show two decimals, e.g. 1234.5 displays
                        ' as "1234.50".
                        Grid.Cols(nCountTemp).Format = "########0.00"
                End Select
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Only visibility, widths and styling are changed here; columns are not created, so the grid
    ''' needs at least one more column than there are entries in Col.
    ''' </summary>
    Public Sub LoadSetting(ByVal TempMWGridSetting As CMWGridSetting)
        Dim ColTagArray() As String
        Dim ColWidArray() As String
        Dim nColCount As Short
        Try
            Dim MwSetting As CMWGridSetting = TempMWGridSetting
            ColTagArray = Split(MwSetting.Col, ",")
            ColWidArray = Split(MwSetting.ColWidth, ",")
            Grid.Cols(0).Width = 15
            For nColCount = 1 To ColTagArray.GetUpperBound(0) + 1
                ' Unlike InitGrid, this compares the exact string "1", so an entry such as "1.0"
                ' is shown by InitGrid but hidden here.
                Grid.Cols(nColCount).Visible = IIf(ColTagArray(nColCount - 1) = "1", True, False)
                Grid.Cols(nColCount).Width = CInt(ColWidArray(nColCount - 1))
            Next
            Grid.BackColor = MwSetting.GridBColor
            ' An empty alternate colour falls back to the normal back colour, which makes
            ' alternate rows look identical to the others.
            If TempMWGridSetting.GridAlterColor = Color.Empty Then
                Grid.Styles.Alternate.BackColor = MwSetting.GridBColor
            Else
                Grid.Styles.Alternate.BackColor = MwSetting.GridAlterColor
            End If
            MyHeaderStyle.BackColor = MwSetting.HeaderBColor
            MyHeaderStyle.ForeColor = MwSetting.HeaderFColor
            MyHeaderStyle.Font = MwSetting.HeaderFont
            MyCellStyle.BackColor = MwSetting.GridBColor
            MyCellStyle.ForeColor = MwSetting.GridFcolor
            MyCellStyle.Font = MwSetting.GridFont
            ' MyBlackStyle copies the cell back colour and MyBlackStyle1 the alternate back
            ' colour, so these lines must follow the alternate-colour assignment above.
            MyBlackStyle.BackColor = MyCellStyle.BackColor
            MyBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor
            MyBlackStyle.ForeColor = MyCellStyle.ForeColor
            MyBlackStyle1.ForeColor = MyCellStyle.ForeColor

            If MwSetting.RowSelect = True Then
                Grid.SelectionMode = SelectionModeEnum.Row
            Else
                Grid.SelectionMode = SelectionModeEnum.Cell
            End If
            ' The highlight colour comes from the shared GeneralMWSetting rather than this
            ' window's setting; the highlight font is a bold copy of the grid font.
            Grid.Styles.Highlight.BackColor = GeneralMWSetting.SelectedRowColor
            Grid.Styles.Highlight.Font = New Font(MwSetting.GridFont, FontStyle.Bold)
            ' The flat white border is reset on every call, so the branch below decides its
            ' direction afresh; with neither row nor column lines it turns the border off
            ' entirely.
            MyCellStyle.Border.Style = BorderStyleEnum.Flat
            MyCellStyle.Border.Color = Color.White
            Grid.Refresh()
            If MwSetting.ColLine = True And MwSetting.RowLine = True Then
                MyCellStyle.Border.Direction = BorderDirEnum.Both
            ElseIf MwSetting.ColLine = True And MwSetting.RowLine = False Then
                MyCellStyle.Border.Direction = BorderDirEnum.Vertical
            ElseIf MwSetting.ColLine = False And MwSetting.RowLine = True Then
                MyCellStyle.Border.Direction = BorderDirEnum.Horizontal
            Else
                MyCellStyle.Border.Style = BorderStyleEnum.None
            End If

            If MwSetting.RowResize = True And MwSetting.ColumnResize = True Then
                Grid.AllowResizing = AllowResizingEnum.Both
            ElseIf MwSetting.RowResize = True And MwSetting.ColumnResize = False Then
                Grid.AllowResizing = AllowResizingEnum.Rows
            ElseIf MwSetting.RowResize = False And MwSetting.ColumnResize = True Then
                Grid.AllowResizing = AllowResizingEnum.Columns
            ElseIf MwSetting.RowResize = False And MwSetting.ColumnResize = False Then
                Grid.AllowResizing = AllowResizingEnum.None
            End If

            ' The coloured styles take the grid font, so a font change in the setting reaches
            ' cells drawn with them as well.
            MyRedStyle.Font = MyCellStyle.Font
            MyGreenStyle.Font = MyCellStyle.Font
            MyBlackStyle.Font = MyCellStyle.Font
            MyBlackStyle1.Font = MyCellStyle.Font
            Grid.Refresh()
            MwSetting = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

#End Region
#Region "Public Functions"

    ''' <summary>
    ''' With bModeFlag False the rows are filled by FillGridFromDS1 and the title takes the group
    ''' being added; with True the new rows are appended and the current group name is kept.
    ''' </summary>
    Private Sub PopulateGrid(Optional ByVal bModeFlag As Boolean = False, Optional ByVal sGrpNm As String = "")
        Dim sScripCodes As String
        Dim dsScrip As DataRow()
        Dim nGridRowUpperBound As Integer = 0
        Dim dScrpCode As Double = 0
        Dim dLastTradedPrise As Double = 0

        Try
            mGroupName = IIf(bModeFlag = True, mGroupName, mGrpNmDataBeingAdded)
            If sGrpNm = "" Then
                sGrpNm = mGrpNmDataBeingAdded
            End If
            ' Codes already present are passed along so the returned comma list holds only new
            ' scrips. An empty result exits before the title is updated.
            sScripCodes = GroupHandler.GetScripDetailsForGroup(sGrpNm, (GetExistingScrip(m_ScripCodes1)))
            If sScripCodes.Trim = "" Then
                Exit Sub
            End If
            ' The returned list is placed directly inside an IN filter, so it must consist of
            ' values the DataTable filter syntax accepts.
            dsScrip = g_DSScripMaster.Tables(0).Select("ScripCode  in (" & sScripCodes & ")")
            If dsScrip.GetUpperBound(0) >= 0 Then
                ' When nothing is loaded yet, the title takes the group being added even in append
                ' mode; otherwise appended rows start at the index equal to the existing scrip
                ' count.
                If m_ScripCodes1.Count <= 0 Then
                    mGroupName = mGrpNmDataBeingAdded
                Else
                    nGridRowUpperBound = m_ScripCodes1.Count
                End If
                Call RequestForRate(dsScrip, True)
                If bModeFlag = False Then
                    FillGridFromDS1(dsScrip, sScripCodes)
                Else
                    ' The grid grows by the number of matched rows, e.g. 6 rows (header plus 5
                    ' scrips) and 3 matches give 9.
                    Grid.Rows.Count = (dsScrip.GetUpperBound(0) + 1) + Grid.Rows.Count
                    FillGridFromDS(dsScrip, nGridRowUpperBound, True, -1)
                End If
            End If
            ' One is subtracted for the header row, so 9 rows produce "[8 Scrips]".
            Me.Text = "Market Watch :: " & mGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Scrips]"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Joins the list with commas and strips the trailing comma, e.g. 101 and 205 give "101,205",
    ''' while an empty list gives "". If an exception occurs, the partly built string is returned.
    ''' </summary>
    Public Function GetExistingScrip(ByVal ExistingScrip As ArrayList) As String
        Dim sTempScrip As String = ""
        Dim nCounter As Integer

        Try
            If ExistingScrip.Count <= 0 Then
                Return ""
            Else
                For nCounter = 0 To ExistingScrip.Count - 1
                    sTempScrip = sTempScrip & ExistingScrip(nCounter) & ","
                Next
                If sTempScrip.Length <= 0 Then
                    Return ""
                Else
                    sTempScrip = sTempScrip.Substring(0, sTempScrip.Length - 1)
                    Return sTempScrip

                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return sTempScrip
        End Try
    End Function
#End Region

    Private Sub MarketWatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            ' Each activation clears the shared bCtrlIsPress flag.
            bCtrlIsPress = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    Private Sub MarketWatch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The last-window snapshot object is created on first use, and the state of this window is
        ' captured into it on every close.
        If g_LastMWSetting Is Nothing Then
            g_LastMWSetting = New MarketWatchWindow
        End If
        g_LastMWSetting.CraeteMyObject(Me)
        ' For the GUEST order code, the global frmMarketWatch reference is also cleared when the
        ' form closes.
        If g_OrderRequestCode.ToUpper() = "GUEST" Then
            frmMarketWatch = Nothing
        End If
    End Sub

    Private Sub MarketWatch_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F5 opens market depth using the option and on-top values from the general settings.
        If e.KeyCode = Keys.F5 Then
            Call MarketDepth(GeneralMWSetting.OptionForMarketDepthOpen, GeneralSetting.MarketDepthOnTop)
        End If
    End Sub

End Class
