' Shows a grid of mutual fund schemes. Schemes picked in frmNewScheme arrive through its AddScheme
' event and are looked up in g_DSSchemeMaster. RequestForRate refreshes their NAV figures from a
' web service, and FillGridFromDS writes them into grid rows. m_ScripCodes1 is kept parallel to
' the grid's data rows (list index = grid row - 1), so every insert, move or removal changes both,
' and ReBindArray rebuilds the list from the grid after sorts, drags and deletes. InitGrid and
' then LoadSetting apply a CMWGridSetting, and GetMyGridSetting writes the same shapes back; Buy
' and Sell raise MFOrder with details of the selected scheme.
Imports System.ComponentModel
Imports System.Threading
Public Class frmMarketWatch
    Private oMyColor As Color
    ''' <summary>
    ''' One "SchemeCode,Exch" string per data row, for example "101,N". Index i matches grid row i+1
    ''' because row 0 is the fixed header. The save routines persist this list, and the add handler
    ''' searches it for duplicates, so it must stay in step with the grid.
    ''' </summary>
    Public m_ScripCodes1 As New ArrayList
    ''' <summary>
    ''' Source and target rows of a mouse drag-reorder. Grid_MouseDown sets the source and
    ''' Grid_MouseUp sets the target; both go back to 0 after a move, and 0 means no drag is
    ''' pending.
    ''' </summary>
    Dim iRowMove1 As Integer
    Dim iRowMove2 As Integer

    ''' <summary>
    ''' Each constant is both the Name and the Caption of a grid column. Cells are read and written
    ''' through these names. Exch, Series, Symbol and ISIN are also used as column names on scheme
    ''' master DataRows, so renaming one of those affects both lookups.
    ''' </summary>
    Public Const cCATEGORY = "Category"
    Public Const cEXCH = "Exch"
    Public Const cTOKEN = "Token"
    Public Const cSYMBOL = "Symbol"
    Public Const cSERIES = "Series"
    Public Const cNAVDate = "NAV Date"
    Public Const cRtSchemeCode = "RT Scheme Code"
    Public Const cAmcSchemeCode = "AMC Scheme Code"
    Public Const cSellNAVPrice = "Sell NAV Price"
    Public Const cCatStartTime = "Cat Start Time"
    Public Const cCatEndTime = "Cat End Time"
    Public Const cFName = "Scheme Name"
    Public Const cPrevBuyNav = "Prev Buy NAV Price"
    Public Const cPrevSellNav = "Prev Sell NAV Price"
    Public Const cMinSubscrAddl = "Addl Pur Price"
    Public Const cBuyNAVPrice = "NAV Price(Rs.)"
    Public Const cMinSubscrFresh = "Min Buy Price"
    Public Const cMinSellUnits = "Min Sell Units"
    Public Const cISIN = "ISIN"

    Private nIDNo As Int16
    Private nIndex() As Int16
    Private objGroupExplore As frmGroupExplore
    Private mMFGroupName As String = "Saved scheme"
    Private mGrpNmDataBeingAdded As String
    ''' <summary>
    ''' Not a window handle: the Load handler fills it with Rnd scaled by 100000000 and converted
    ''' with CInt.
    ''' </summary>
    Private mhWnd As Integer
    Private m_IsRowHightChang As Boolean = False
    Private m_RowHeight As Integer = 20
    Private m_IsFontChange As Boolean = False
    ''' <summary>
    ''' Times of the current and previous key press in the grid. Grid_KeyDown compares them with
    ''' DateDiff in seconds and restarts the type-ahead search when more than one second has passed
    ''' between presses.
    ''' </summary>
    Private m_dtLastGridActionT1 As DateTime
    Private m_dtLastGridActionT2 As DateTime
    ''' <summary>
    ''' Type-ahead prefix built from key presses and compared with the start of each row's Symbol
    ''' cell.
    ''' </summary>
    Private SearchStr As String
    ''' <summary>
    ''' These style fields are fetched or created in the Load handler before InitGrid and
    ''' LoadSetting run. LoadSetting, GetMyGridSetting and getBColorMW all dereference them, so they
    ''' must not be used before Load.
    ''' </summary>
    Private MWHeaderStyle As C1.Win.C1FlexGrid.CellStyle
    Private MWCellStyle As C1.Win.C1FlexGrid.CellStyle
    Private MWRedStyle As C1.Win.C1FlexGrid.CellStyle
    Private MWGreenStyle As C1.Win.C1FlexGrid.CellStyle
    Private MWBlackStyle As C1.Win.C1FlexGrid.CellStyle
    Private MWBlackStyle1 As C1.Win.C1FlexGrid.CellStyle
    ''' <summary>
    ''' Declared WithEvents so the dialog's AddScheme and Disposed events reach the handlers in this
    ''' form.
    ''' </summary>
    Private WithEvents objAddScrip1 As frmNewScheme
    ''' <summary>
    ''' Parallel lists filled by AddPremiumScrip: each matched derivative code and its cash code are
    ''' added at the same index. RequestForPreScrip reads the cash list.
    ''' </summary>
    Public g_DeriPremiumScrip As New ArrayList
    Public g_CashPremiumScrip As New ArrayList
    Private m_DR() As DataRow
    Private PreviousRowNo As Integer
    Private CurrentRowNo As Integer
    Private RowMoveFlage As Boolean = False
    ''' <summary>
    ''' Modifier-key state is captured on KeyDown and KeyUp, then cleared by Grid_Click after each
    ''' click. The Activated handler also clears Ctrl.
    ''' </summary>
    Private bCtrlIsPress As Boolean = False
    Private bAltIsPress As Boolean = False
    Private bShiftIsPress As Boolean = False
    Private m_GroupSelect As Boolean = False
    ''' <summary>
    ''' Set once the type-ahead search finds a match; a Down press wraps back to row 1 only while
    ''' this is True.
    ''' </summary>
    Private m_bSearch As Boolean = False

    ''' <summary>
    ''' Setting the ID also retitles the window, for example 3 gives "Market Watch [MW3]". Later
    ''' grid fills, removals and rebinds overwrite that title with the scheme count.
    ''' </summary>
    Public Property IDNo() As Int16
        Get
            Return (nIDNo)
        End Get
        Set(ByVal Value As Int16)
            nIDNo = Value
            Me.Text = "Market Watch [MW" & CStr(nIDNo) & "]"
        End Set
    End Property

    Public Property Index() As Int16()
        Get
            Return nIndex
        End Get
        Set(ByVal value() As Int16)
            nIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Group name shown in the title. GetMyGridSetting uses it when called without a name.
    ''' </summary>
    Public Property GroupName() As String
        Get
            Return (mMFGroupName)
        End Get
        Set(ByVal Value As String)
            mMFGroupName = Value
        End Set
    End Property

    ''' <summary>
    ''' Group whose saved grid setting the Load handler fetches; an empty name falls back to the
    ''' default column setting.
    ''' </summary>
    Public Property GrpNmDataBeingAdded() As String
        Get
            Return (mGrpNmDataBeingAdded)
        End Get
        Set(ByVal Value As String)
            mGrpNmDataBeingAdded = Value
        End Set
    End Property

    Public Property hWnd() As Integer
        Get
            Return (mhWnd)
        End Get
        Set(ByVal Value As Integer)
            mhWnd = Value
        End Set
    End Property

    Public Property IsGroupSelect() As Boolean
        Get
            Return (m_GroupSelect)
        End Get
        Set(ByVal Value As Boolean)
            m_GroupSelect = Value
        End Set
    End Property

    ''' <summary>
    ''' Raised only by OrderWindowForOdin, which fills every argument positionally, so handlers
    ''' depend on this exact order. The calling form is passed ByRef as Callingfrm, and the scheme's
    ''' full Name is passed as SchemeName.
    ''' </summary>
    Public Event MFOrder(ByVal RequestType As Int16, ByVal OrderType As Int16, ByVal Exch As String, ByVal ExchType As String, _
                    ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, _
                    ByVal CurrentPrice As Double, ByVal QtyOrValue As Long, ByVal DisQty As Long, ByVal Pur_Type As String, _
                    ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, _
                    ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, _
                    ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Decimal, _
                    ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, _
                    ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, _
                    ByVal lTermianlID As Long, ByVal sCategory As String, _
                    ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, _
                    ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, _
                    ByRef Callingfrm As Windows.Forms.Form, _
                    ByVal Folio As String, _
                    ByVal SchemeName As String)

    ''' <summary>
    ''' Rebuilds the columns from the setting's comma-separated ColumnName list. Column 0 is a
    ''' narrow fixed column, and column i takes its name and caption from entry i-1, so 12 names
    ''' give 13 columns. Default widths are then set by column name, and Token is hidden.
    ''' LoadSetting applies the saved widths and visibility afterwards.
    ''' </summary>
    Public Sub InitGrid(ByVal TempMWGridSetting As CMWGridSetting)

        Try

            Dim s() As String
            Dim i As Int16
            Dim ColVisible() As String
            Dim ColWidth() As String

            ' This built-in list is replaced by the setting's own ColumnName below before it is
            ' ever read.
            s = Split(cEXCH & "," & _
                      cCATEGORY & "," & _
                      cTOKEN & "," & _
                      cSYMBOL & _
                      ", " & cSERIES & _
                      "," & cFName & _
                      "," & cBuyNAVPrice & _
                      "," & cNAVDate & _
                      "," & cMinSubscrFresh & _
                      "," & cMinSubscrAddl & _
                      "," & cMinSellUnits & _
                      "," & cISIN, ",")

            With TempMWGridSetting
                ' Dropping every column and setting one header row and one fixed column discards
                ' any scheme rows. Fill rows only after InitGrid, as the Load handler does.
                Me.Grid.Cols.RemoveRange(0, Grid.Cols.Count)
                Me.Grid.Rows.Count = 1
                Me.Grid.Cols.Count = 1
                Me.Grid.Cols.Fixed = 1
                Me.Grid.Rows.Fixed = 1
                s = Split(.ColumnName, ",")
                ColVisible = Split(.Col, ",")
                ColWidth = Split(.ColWidth, ",")
                ' Upper bound + 1 data columns plus one for the fixed column 0.
                Me.Grid.Cols.Count = s.GetUpperBound(0) + 1 + 1
                Grid.Cols(0).Width = 12
                For i = 1 To s.GetUpperBound(0) + 1
                    Me.Grid.Cols(i).Name = s(i - 1)
                    Me.Grid.Cols(i).Caption = s(i - 1)
                Next
                ' Widths here are defaults addressed by name; LoadSetting overwrites them from the
                ' setting's ColWidth list.
                Grid.Cols(cEXCH).Width = 20
                Grid.Cols(cCATEGORY).Width = 60
                Grid.Cols(cTOKEN).Width = 70
                Grid.Cols(cSERIES).Width = 50
                Grid.Cols(cSYMBOL).Width = 100
                Grid.Cols(cFName).Width = 130
                Grid.Cols(cBuyNAVPrice).Width = 70
                Grid.Cols(cNAVDate).Width = 90
                Grid.Cols(cMinSubscrFresh).Width = 100
                Grid.Cols(cMinSubscrAddl).Width = 100
                Grid.Cols(cMinSellUnits).Width = 70

                ' Token holds the scheme code. It stays hidden but is read by order, removal,
                ' rebind and save code.
                Grid.Cols(cTOKEN).Visible = False
                Grid.Cols(cISIN).Width = 90
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies per-column visibility and width, then colours, fonts, selection mode, border lines
    ''' and resizing. The Col and ColWidth lists are positional: entry k-1 applies to column k. They
    ''' must therefore have as many entries as InitGrid created data columns, and the style fields
    ''' from the Load handler must already exist.
    ''' </summary>
    Public Sub LoadSetting(ByVal TempMWGridSetting As CMWGridSetting)
        Try

            With TempMWGridSetting

                Dim s() As String
                Dim ColWidth() As String
                Dim k As Int16

                s = Split(.Col, ",")
                ColWidth = Split(.ColWidth, ",")

                Grid.Cols(0).Width = 15
                For k = 1 To s.GetUpperBound(0) + 1
                    ' Only "1" shows a column, and any other flag hides it. For example, Col
                    ' "1,0,1" shows columns 1 and 3 and hides column 2.
                    Grid.Cols(k).Visible = IIf(s(k - 1) = "1", True, False)
                    ' The width string is converted implicitly. A non-numeric entry throws, and
                    ' the Catch skips the remaining styling.
                    Grid.Cols(k).Width = ColWidth(k - 1)
                Next

                Me.Grid.BackColor = .GridBColor

                ' A default (empty) Color means no alternate colour was saved. The background
                ' colour is reused so the rows do not stripe.
                If TempMWGridSetting.GridAlterColor = Nothing Then

                    Grid.Styles.Alternate.BackColor = .GridBColor
                Else
                    Grid.Styles.Alternate.BackColor = .GridAlterColor
                End If


                MWHeaderStyle.BackColor = .HeaderBColor

                MWHeaderStyle.ForeColor = .HeaderFColor
                MWHeaderStyle.Font = .HeaderFont

                MWCellStyle.BackColor = .GridBColor
                MWCellStyle.ForeColor = .GridFcolor
                MWCellStyle.Font = .GridFont

                ' The two black styles copy the normal and alternate back colours. getBColorMW can
                ' then return an unchanged-value style that matches the row's stripe.
                MWBlackStyle.BackColor = MWCellStyle.BackColor

                MWBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor

                MWBlackStyle.ForeColor = MWCellStyle.ForeColor

                MWBlackStyle1.ForeColor = MWCellStyle.ForeColor

                If .RowSelect = True Then
                    Grid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Row
                Else
                    Grid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell
                End If

                ' The selected-row colour comes from the general settings rather than from this
                ' grid's setting; the highlight font is the grid font in bold.
                Grid.Styles.Highlight.BackColor = GeneralMWSetting.SelectedRowColor
                Grid.Styles.Highlight.Font = New Font(.GridFont, FontStyle.Bold)

                MWCellStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Flat
                MWCellStyle.Border.Color = System.Drawing.Color.White
                Grid.Refresh()

                ' Line flags map to border direction: both flags give Both, ColLine alone gives
                ' Horizontal, and RowLine alone gives Vertical. GetMyGridSetting reverses exactly
                ' this mapping, so change the two together.
                If .ColLine = True And .RowLine = True Then
                    MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
                ElseIf .ColLine = True And .RowLine = False Then
                    MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal
                ElseIf .ColLine = False And .RowLine = True Then
                    MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical
                Else
                    ' With neither line, the border style becomes None, which GetMyGridSetting
                    ' reads back as both flags False.
                    MWCellStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None
                End If


                ' Each of the four flag combinations maps to one AllowResizing value;
                ' GetMyGridSetting reads RowResize and ColumnResize back from it.
                If .RowResize = True And .ColumnResize = True Then
                    Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
                ElseIf .RowResize = True And .ColumnResize = False Then
                    Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Rows

                ElseIf .RowResize = False And .ColumnResize = True Then
                    Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns

                ElseIf .RowResize = False And .ColumnResize = False Then
                    Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.None

                End If

                ' The change-indicator styles take the grid font and fore colour, so only their
                ' back colours can differ from normal cells.
                MWRedStyle.Font = MWCellStyle.Font
                MWRedStyle.ForeColor = MWCellStyle.ForeColor

                MWGreenStyle.Font = MWCellStyle.Font
                MWBlackStyle.Font = MWCellStyle.Font
                MWBlackStyle1.Font = MWCellStyle.Font

                MWGreenStyle.ForeColor = MWCellStyle.ForeColor
                MWBlackStyle.ForeColor = MWCellStyle.ForeColor
                MWBlackStyle1.ForeColor = MWCellStyle.ForeColor
                Grid.Refresh()

            End With


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Joins the items with commas and drops the trailing comma. For example, {"101,N","202,B"}
    ''' gives "101,N,202,B"; an empty list gives "".
    ''' </summary>
    Public Function GetExistingScrip(ByVal ExistingScrip As ArrayList) As String
        Dim i As Int32
        Dim sScripName As String = ""
        Try
            If ExistingScrip.Count <= 0 Then
                Return ""
            End If
            For i = 0 To ExistingScrip.Count - 1
                sScripName = sScripName & ExistingScrip.Item(i) & ","
            Next
            If sScripName.Length > 0 Then
                sScripName = sScripName.Substring(0, sScripName.Length - 1)
            Else
                Return ""
            End If
            Return sScripName
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return sScripName
        End Try
    End Function

    ''' <summary>
    ''' Clearing Ctrl here means a Ctrl state captured before the window was reactivated is not
    ''' applied to the next grid click.
    ''' </summary>
    Private Sub MarketWatch_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            bCtrlIsPress = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The window state is always captured into g_LastMW_Setting first. When the close does not
    ''' come from the MDI parent closing, the user is offered a save if bSaveMFMarketW is set, and
    ''' the flag is then cleared.
    ''' </summary>
    Private Sub MarketWatch_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        If g_LastMW_Setting Is Nothing Then
            g_LastMW_Setting = New MarketWatchWindow
        End If
        g_LastMW_Setting.CreateMyObject(Me)
        If e.CloseReason.ToString <> "MdiFormClosing" Then
            SaveMFMarketWatch(bSaveMFMarketW)
            bSaveMFMarketW = False
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when IsSave is False. Otherwise it asks for confirmation, then writes
    ''' m_ScripCodes1 through SaveMFMWSchemes with a wait cursor, reporting a False result.
    ''' </summary>
    Public Sub SaveMFMarketWatch(ByVal IsSave As Boolean)
        Try
            If IsSave = True Then
                If MsgBox("Do you want to save mutual fund schemes", MsgBoxStyle.YesNo, "Trade Station") = MsgBoxResult.No Then
                    Exit Sub

                End If
                Me.Cursor = Windows.Forms.Cursors.WaitCursor
                If SaveMFMWSchemes(m_ScripCodes1) = False Then
                    MsgBox("Unable to save the mutual fund scheme", MsgBoxStyle.Information, "Trade Station")
                End If
                Me.Cursor = Windows.Forms.Cursors.Default

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Me.Cursor = Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Turns entries "SchemeCode,Exch" into one string "code|'codeExch',...". For example,
    ''' {"101,N","202,B"} with request code R gives "R|'101N','202B'", which matches the SchemeCode
    ''' + Exch filter used by LoadMFMarketWatch. The dirty flag is cleared before anything else, so
    ''' it is reset even when the save fails.
    ''' </summary>
    Public Function SaveMFMWSchemes(ByVal SchemeCds1 As ArrayList) As Boolean
        bSaveMFMarketW = False
        Try
            Dim strTradeScrip As String = ""
            Dim i As Int32
            For i = 0 To SchemeCds1.Count - 1
                ' Each entry must contain a comma. An entry without one, such as the "-1"
                ' placeholder ReBindArray can add, makes Split(...)(1) throw and the function
                ' return False.
                strTradeScrip = strTradeScrip & "'" & SchemeCds1.Item(i).ToString.Split(",")(0) & SchemeCds1.Item(i).ToString.Split(",")(1) & "',"
            Next
            ' For an empty list the string stays "" and is written without the request-code
            ' prefix.
            If strTradeScrip <> "" Then
                strTradeScrip = Mid(strTradeScrip, 1, strTradeScrip.Length - 1)
                strTradeScrip = g_OrderRequestCode & "|" & strTradeScrip
            End If

            ' Each request code has its own file in the application folder, so different logins
            ' keep separate scheme lists.
            UserDefineSchemeDetails = System.Windows.Forms.Application.StartupPath & "\" & g_OrderRequestCode & "SchemeDetailsMF.txt"
            If Not IO.File.Exists(UserDefineSchemeDetails) Then
                IO.File.Create(UserDefineSchemeDetails).Close()
            End If
            MySecurity.SaveEncryptedStringToDisk(strTradeScrip, UserDefineSchemeDetails)

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Reads the encrypted list and uses the text after "|" as an IN list over the expression
    ''' SchemeCode + Exch in the master DataSet. The grid is filled only when the text before "|"
    ''' equals the current g_OrderRequestCode. A missing file loads nothing; a file saved from an
    ''' empty list has no "|", so the index into Split throws and is logged.
    ''' </summary>
    Public Sub LoadMFMarketWatch()
        Try
            Dim objDR() As DataRow
            ReDim objDR(-1)
            Dim strScripName As String
            Dim sTradeScript As String
            UserDefineSchemeDetails = System.Windows.Forms.Application.StartupPath & "\" & g_OrderRequestCode & "SchemeDetailsMF.txt"
            If IO.File.Exists(UserDefineSchemeDetails) = False Then Exit Sub
            sTradeScript = MySecurity.LoadEncryptedStringFromDisk(UserDefineSchemeDetails)
            ' For example, "R|'101N','202B'" gives the filter " SchemeCode + Exch in
            ' ('101N','202B')".
            strScripName = " SchemeCode + Exch in (" & sTradeScript.Split("|")(1) & ")"
            objDR = GetDataRow(g_DSSchemeMaster, strScripName)
            If sTradeScript.Split("|")(0) = g_OrderRequestCode Then
                ' NAV values are fetched into the DataRows first, so FillGridFromDS copies the
                ' refreshed figures into the cells.
                RequestForRate(objDR)
                ' Offset 0 inserts from the top of the grid, and -1 means there is no existing row
                ' to reselect.
                FillGridFromDS(objDR, 0, False, -1)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' The order of steps matters. The master is downloaded when empty, general settings are
    ''' restored or defaulted, grid styles are created, InitGrid builds the columns, and the saved
    ''' schemes are loaded. Only then does LoadSetting apply widths and styles, because it needs
    ''' both the columns and the style fields.
    ''' </summary>
    Private Sub MarketWatch_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim g_MWSetting As CMWGridSetting = Nothing
        Try

            ' An empty master DataSet means no scheme lookups can succeed, so it is downloaded
            ' before anything else; a failed download is logged and loading continues.
            If g_DSSchemeMaster.Tables.Count = 0 Then

                Try
                    Dim newSchemeMast As New SchemeDownload

                    newSchemeMast.DownloadStart()
                    LoadForMDI()
                    Me.Cursor = Windows.Forms.Cursors.Default

                Catch ex As Exception
                    ErrorLog(ex.StackTrace, "Download master at market watch load" & ex.ToString)

                End Try
            End If

            ' Without saved settings for this client, defaults are built. Otherwise the saved
            ' public and market-watch settings replace the globals, and any missing parts are
            ' filled in below.
            Dim SavedGenSetting As SaveGeneralSetting = GroupHandler.GetGenralSetting(Trim(g_ClientCode))
            If SavedGenSetting Is Nothing Then
                Call GenSetting(GlobalParam.iClientType)
                GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                Call GenMWSetting()
            Else
                GeneralSetting = New GeneralPublicSetting
                GeneralMWSetting = New GeneralMarketWatchSetting
                GeneralSetting = SavedGenSetting.GenPublicsetting
                GeneralMWSetting = SavedGenSetting.GenMWSetting

                GeneralSetting.WindowType = OrderWindowType.Odin

                ' A missing order-report colour setting also resets the report font. An empty
                ' RowColor array only resets the colours, and a populated one is passed to
                ' UpdateOrderColorSetting.
                If GeneralSetting.OrdRepColorSetting Is Nothing Then
                    GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                    GeneralSetting.OrdReportFont = New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point)
                ElseIf GeneralSetting.OrdRepColorSetting.RowColor.GetUpperBound(0) < 0 Then
                    GeneralSetting.OrdRepColorSetting = modWindows.DefultSettingForOrdRepColor()
                Else
                    Call modWindows.UpdateOrderColorSetting(GeneralSetting.OrdRepColorSetting)
                End If

                ' An unset chart option defaults both the chart and the market-depth options to
                ' DoubleClick.
                If GeneralMWSetting.OptionForChartOpen = OpenWindowOption.NULL Then
                    GeneralMWSetting.OptionForChartOpen = OpenWindowOption.DoubleClick
                    GeneralMWSetting.OptionForMarketDepthOpen = OpenWindowOption.DoubleClick
                End If
                ' An unset bulk upload time defaults to 150.
                If GeneralSetting.BulkUploadTime = Nothing Then
                    GeneralSetting.BulkUploadTime = 150
                End If

            End If
            ' Normal and Fixed are the grid's built-in cell and header styles; the four added
            ' styles are named so they can be assigned to cells by the change-colour logic.
            MWCellStyle = Grid.Styles.Item("Normal")
            MWHeaderStyle = Grid.Styles.Item("Fixed")
            MWGreenStyle = Grid.Styles.Add("MyGreen")
            MWBlackStyle = Grid.Styles.Add("MyBlack")
            MWBlackStyle1 = Grid.Styles.Add("MyBlack1")
            MWRedStyle = Grid.Styles.Add("MyRed")
            ' The focused cell gets a yellow double border on both sides.
            Grid.Styles("Focus").Border.Color = Color.Yellow
            Grid.Styles("Focus").Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.Double
            Grid.Styles("Focus").Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both
            MWBlackStyle.BackColor = Grid.BackColor
            MWBlackStyle1.BackColor = Grid.Styles.Alternate.BackColor
            MWCellStyle.Border.Color = Color.White

            ' A group being added supplies its own saved grid setting; otherwise, or when none is
            ' found, a default setting is built from the general column list.
            If mGrpNmDataBeingAdded <> "" Then
                g_MWSetting = GroupHandler.GetMWGridSetting(mGrpNmDataBeingAdded)
            End If

            If g_MWSetting Is Nothing Then
                g_MWSetting = GroupHandler.getMWDefaultGridSetting(getDefaultColumns)
            End If
            InitGrid(g_MWSetting)
            ' Schemes are loaded between InitGrid and LoadSetting; calling InitGrid again
            ' afterwards would wipe these rows.
            LoadMFMarketWatch()

            LoadSetting(g_MWSetting)

            hWnd = CInt((Rnd() * 100000000))

            Application.DoEvents()
            g_MWSetting = Nothing
            ' Keyboard row deletion is disabled. Rows leave through the remove handlers and
            ' ClearGrid, which update m_ScripCodes1 at the same time.
            Me.Grid.AllowDelete = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Any added row marks the window as needing a save on close.
    ''' </summary>
    Private Sub Grid_AfterAddRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.AfterAddRow
        Try
            bSaveMFMarketW = True
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Grid_AfterDragColumn(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles Grid.AfterDragColumn
        Try

            If mMFGroupName Is Nothing = True Or mMFGroupName = "" Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Dragging reorders grid rows only; rebuilding the list restores the index = row - 1 pairing.
    ''' </summary>
    Private Sub Grid_AfterDragRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.DragRowColEventArgs) Handles Grid.AfterDragRow
        Try
            ReBindArray()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Publishes the selected row's scheme code globally. Row 0 is the header, so only r1 &gt;= 1
    ''' is used.
    ''' </summary>
    Private Sub Grid_AfterRowColChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles Grid.AfterRowColChange
        Try
            If Grid.Rows.Count >= 1 Then
                If Grid.Selection.r1 >= 1 Then
                    g_LastSelectScripCode = Grid.Rows(Grid.Selection.r1)(cTOKEN)


                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sorting reorders grid rows only, so the list is rebuilt to match the new order.
    ''' </summary>
    Private Sub Grid_AfterSort(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.SortColEventArgs) Handles Grid.AfterSort
        Try

            ReBindArray()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' A fresh frmNewScheme is created every time: the old one is disposed, and its Disposed
    ''' handler clears the field. The new dialog is shown modally and disposed afterwards. Chosen
    ''' schemes come back through its AddScheme event to objAddScrip1_AddScrip.
    ''' </summary>
    Private Sub mnuAddScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_AddScheme.Click
        g_LastKPressTime = GetDate()
        Try
            If objAddScrip1 IsNot Nothing Then
                objAddScrip1.Dispose()
            End If
            objAddScrip1 = Nothing
            If objAddScrip1 Is Nothing Then
                objAddScrip1 = New frmNewScheme
            End If

            objAddScrip1.MultiSelect = True
            objAddScrip1.ShowInTaskbar = True
            objAddScrip1.clearBuffer()
            objAddScrip1.ShowDialog()
            If objAddScrip1 IsNot Nothing Then
                objAddScrip1.Dispose()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Removes the selected scheme from the list at index r1-1 and from the grid at row r1, keeping
    ''' the two parallel. g_RemoveScripFMw holds the removed code only during the removal and is
    ''' then reset to -1.
    ''' </summary>
    Private Sub mnuRemoveScheme_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemovScheme.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count > 1 Then
                g_RemoveScripFMw = Grid.Rows(Grid.Selection.r1)(cTOKEN)

                m_ScripCodes1.RemoveAt(Grid.Selection.r1 - 1)
                Grid.Rows.Remove(Grid.Selection.r1)
                g_RemoveScripFMw = -1
                bSaveMFMarketW = True
                ' The count excludes the header row; for example, 4 grid rows show "[3 Schemes]".
                Me.Text = "Mutual Fund Market Watch :: " & mMFGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuRemoveAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRemove_All.Click

        Try
            g_LastKPressTime = GetDate()
            ' Asks for confirmation only when there is at least one data row; ClearGrid then
            ' empties both the grid and the list and marks the window dirty.
            If Grid.Rows.Count > 1 Then
                If MsgBox("Are you sure you want to remove all rows?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Online Mutual Fund") = MsgBoxResult.Yes Then
                    Call ClearGrid()
                    bSaveMFMarketW = True
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Adds schemes arriving as "SchemeCode,Exch" strings with Exch "N" or "B". Schemes already in
    ''' m_ScripCodes1 are skipped. The rest are fetched from the master with one filter per
    ''' exchange, refreshed by RequestForRate, and inserted at the selected row by FillGridFromDS.
    ''' The last duplicate found is reselected afterwards.
    ''' </summary>
    Public Sub objAddScrip1_AddScrip(ByVal sScripCodes As System.Collections.ArrayList, ByVal exchg As Int16) Handles objAddScrip1.AddScheme
        Dim lindex As Int32 = -1
        Dim data() As DataRow
        Dim RowExist As Int32 = 0
        Dim ScripExistedonlocation As Int64 = -1
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Same length as the input. Slots for duplicates stay Nothing and every later loop
            ' skips them, so the array is only empty when the input list is empty.
            Dim AddScrip1(sScripCodes.Count - 1) As String
            For i As Int32 = 0 To sScripCodes.Count - 1
                lindex = m_ScripCodes1.IndexOf(sScripCodes(i))
                If lindex < 0 Then
                    AddScrip1(i) = sScripCodes(i)
                    RowExist += 1
                Else
                    ' The list index of the last duplicate; FillGridFromDS turns it into a grid
                    ' row to reselect.
                    ScripExistedonlocation = lindex
                End If
                lindex = -1
            Next

            ' Only an empty input exits here, moving to the duplicate's row (index + 1) if one was
            ' found.
            If AddScrip1.Length <= 0 Then
                If ScripExistedonlocation >= 0 Then
                    Me.Grid.Row = ScripExistedonlocation + 1
                End If
                Exit Sub
            End If

            Dim NSE As String = ""
            Dim BSE As String = ""
            Dim AllScrip As String = ""
            Dim ScripDetails() As Array
            ' The first pass only checks whether any "N" entry exists, so the Exch='N' clause is
            ' added at most once; the next loop does the same for "B".
            For Z As Integer = 0 To AddScrip1.Length - 1
                ReDim ScripDetails(1)
                If AddScrip1.GetValue(Z) Is Nothing = False Then
                    ScripDetails(0) = Split(AddScrip1(Z), ",")
                    If ScripDetails(0).GetValue(1).ToString = "N" Then
                        NSE = NSE & "Exch='N' AND "
                        Exit For
                    End If
                End If
            Next
            For Z As Integer = 0 To AddScrip1.Length - 1
                ReDim ScripDetails(1)
                If AddScrip1.GetValue(Z) Is Nothing = False Then
                    ScripDetails(0) = Split(AddScrip1(Z), ",")
                    If ScripDetails(0).GetValue(1).ToString = "B" Then
                        BSE = BSE & "Exch='B' AND "
                        Exit For
                    End If
                End If
            Next
            If NSE <> "" Then
                NSE = NSE & " SchemeCOde in ("
            Else
                NSE = NSE & ""
            End If
            If BSE <> "" Then
                BSE = BSE & " SchemeCOde in ("
            Else
                BSE = BSE & ""
            End If

            ' Appends each code to its exchange's IN list; entries with other exchange letters are
            ' ignored.
            For Z As Integer = 0 To AddScrip1.Length - 1
                ReDim ScripDetails(1)
                If AddScrip1.GetValue(Z) Is Nothing = False Then
                    ScripDetails(0) = Split(AddScrip1(Z), ",")
                    If ScripDetails(0).GetValue(1).ToString = "N" Then
                        NSE = NSE & ScripDetails(0).GetValue(0).ToString & ","
                    ElseIf ScripDetails(0).GetValue(1).ToString = "B" Then
                        BSE = BSE & ScripDetails(0).GetValue(0).ToString & ","
                    End If
                    ReDim ScripDetails(0)
                End If
            Next
            ' Drops the trailing comma and closes the list. For example, codes 101 and 102 on N
            ' give "Exch='N' AND  SchemeCOde in (101,102) ".
            If NSE.Length > 1 Then
                NSE = NSE.Substring(0, NSE.Length - 1)
                NSE = NSE & ") "
            Else
                NSE = NSE & ""
            End If
            If BSE.Length > 1 Then
                BSE = BSE.Substring(0, BSE.Length - 1)
                BSE = BSE & ") "
            Else
                BSE = BSE & ""
            End If
            ' With both exchanges present the clauses are joined by OR. In DataTable filter
            ' expressions AND binds tighter than OR, so each code list stays tied to its own
            ' exchange.
            If NSE.Length <= 0 Then
                NSE = NSE & BSE
            ElseIf BSE.Length <= 0 Then
                NSE = NSE & ""
            ElseIf NSE.Length > 1 And BSE.Length > 1 Then
                NSE = NSE & " OR " & BSE
            Else
                NSE = ""
            End If

            ' When every chosen scheme was a duplicate, both clauses are empty and the fixed
            ' Exch='O' filter is used instead.
            If NSE.Length > 0 Then
                data = GetDataRow(g_DSSchemeMaster, NSE)
            Else
                data = GetDataRow(g_DSSchemeMaster, "Exch='O'")
            End If

            ' New rows go in at the selected row's position and push it down. For example, with
            ' row 3 selected RowExist is 2, so the first new scheme becomes list index 2 and grid
            ' row 3. With no data row selected, insertion starts at the top.
            RowExist = Me.Grid.Selection.r1
            If RowExist > 0 Then
                RowExist = RowExist - 1
            Else
                RowExist = 0
            End If

            RequestForRate(data)
            FillGridFromDS(data, RowExist, False, ScripExistedonlocation)
            ' The window is marked dirty only when the lookup returned rows.
            If data.GetUpperBound(0) >= 0 Then bSaveMFMarketW = True

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    'Returns the MarketWatch setting from the form in case the user wishes to save or load irrespective of a group
    Public Function GetMyGridSetting(Optional ByVal MyGroupName As String = "") As CMWGridSetting
        ' Writes the grid into the comma-separated shapes that InitGrid and LoadSetting read.
        ' ColumnName, Col ("1"/"0" visibility) and ColWidth each list columns 1 to n in their
        ' current order, for example "Exch,Category", "1,0" and "20,60".
        Dim MyMWSetting As New CMWGridSetting
        Dim i As Int16 = 0
        Try

            If MyGroupName = "" Then
                MyGroupName = mMFGroupName
            End If

            With MyMWSetting

                .ClientCode = g_OrderRequestCode
                .GroupName = MyGroupName

                .GridBColor = Grid.BackColor

                .GridAlterColor = Grid.Styles.Alternate.BackColor
                .GridFcolor = MWCellStyle.ForeColor

                .HeaderBColor = MWHeaderStyle.BackColor
                .HeaderFColor = MWHeaderStyle.ForeColor
                .HeaderFont = MWHeaderStyle.Font

                .GridFont = MWCellStyle.Font

                ' Any selection mode other than Cell is saved as row selection.
                .RowSelect = IIf(Grid.SelectionMode = C1.Win.C1FlexGrid.SelectionModeEnum.Cell, False, True)
                If MWCellStyle.Border.Style = C1.Win.C1FlexGrid.BorderStyleEnum.None Then
                    .ColLine = False
                    .RowLine = False
                ElseIf MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Both Then
                    .ColLine = True
                    .RowLine = True
                Else
                    .ColLine = (MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Horizontal)
                    .RowLine = (MWCellStyle.Border.Direction = C1.Win.C1FlexGrid.BorderDirEnum.Vertical)
                End If

                .RowResize = (Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both Or Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Rows)
                .ColumnResize = (Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both Or Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Columns)
                ' Each list gains a trailing comma per column, trimmed after the loop. With no
                ' data columns the trimming throws, and the partly filled setting is returned from
                ' the Catch.
                .Col = ""
                .ColWidth = ""

                For i = 1 To Grid.Cols.Count - 1
                    .ColumnName &= Grid.Cols(i).Name & ","
                    .Col &= IIf(Grid.Cols(i).Visible = True, "1", "0") & ","
                    .ColWidth &= CStr(Grid.Cols(i).Width) & ","
                Next
                .ColumnName = .ColumnName.Substring(0, .ColumnName.Length - 1)
                .ColWidth = .ColWidth.Substring(0, .ColWidth.Length - 1)
                .Col = .Col.Substring(0, .Col.Length - 1)

            End With

            Return MyMWSetting
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return MyMWSetting

        End Try
    End Function

    'Returns the MarketWatch Header Details
    Public Function GetMyHeaderSetting() As String(,)
        ' One row per data column: [k,0] is the caption and [k,1] is "1" if visible or "0" if
        ' hidden, where k is the column index minus 1.
        Dim ColumnHeader(Grid.Cols.Count - 2, 1) As String
        Dim i As Int16
        Try
            For i = 1 To Grid.Cols.Count - 1
                ColumnHeader(i - 1, 0) = Grid.Cols(i).Caption
                ColumnHeader(i - 1, 1) = IIf(Grid.Cols(i).Visible = True, "1", "0")
            Next
            Return ColumnHeader
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return ColumnHeader
        End Try
    End Function

    Private Function HtmlHeaderFooter(ByVal Header As Boolean) As String
        ' Returns the opening table tag when Header is True and the closing tag otherwise.
        Dim SHTML As String = ""
        Try
            If Header = True Then
                SHTML = "<table border=1 cellpadding=0 cellspacing=0"
                SHTML = SHTML & " style=border-collapse: collapse bordercolor=#111111 width=100% id=AutoNumber1>"
            Else
                SHTML = "</table>"
            End If
            Return SHTML
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return SHTML
        End Try

    End Function

    ''' <summary>
    ''' Empties the list and drops every row except the header, so both end at zero schemes, and
    ''' updates the title count.
    ''' </summary>
    Private Sub ClearGrid()
        Try
            m_ScripCodes1.Clear()
            Grid.Rows.Count = 1
            Me.Text = "Mutual Fund Market Watch :: " & mMFGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Buy passes order type 0 and the sell handlers pass 1. With only the header row there is
    ''' nothing selected to order.
    ''' </summary>
    Private Sub mnuBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Buy.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count <= 1 Then
                Exit Sub
            End If
            OpenOrderWindow1(0)
            sender = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub mnuSell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnu_Sell.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count <= 1 Then
                Exit Sub
            End If
            OpenOrderWindow1(1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub


    ''' <summary>
    ''' Type-ahead search on the Symbol column. Letters, numpad digits and Space extend SearchStr
    ''' and jump to the first row whose symbol starts with it. Down during a search jumps to the
    ''' next match, wrapping once to the top. Escape, Enter, a pause of more than a second, or
    ''' column 5 being selected resets the prefix.
    ''' </summary>
    Private Sub Grid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyDown

        Try

            If e.KeyCode = Keys.Escape Then
                SearchStr = ""
                m_bSearch = False
                Exit Sub
            End If

            ' Keys.Left to Keys.Right spans Left, Up and Right (37 to 39) but not Down (40), so
            ' Down still reaches the find-next branch. These three keys return before the timing
            ' and modifier state is updated.
            If (e.KeyCode >= Keys.Left) And (e.KeyCode <= Keys.Right) Then Exit Sub

            m_dtLastGridActionT1 = GetDate()
            If DateDiff(DateInterval.Second, m_dtLastGridActionT2, m_dtLastGridActionT1) > 1 Then
                SearchStr = ""
                m_bSearch = False
            End If
            m_dtLastGridActionT2 = m_dtLastGridActionT1

            bCtrlIsPress = e.Control
            bAltIsPress = e.Alt
            bShiftIsPress = e.Shift

            If e.KeyCode = Keys.Enter Then
                SearchStr = ""
                m_bSearch = False
                Exit Sub
            End If
            ' While column 5 is selected, keys are left to the grid and the prefix is discarded.
            If Me.Grid.ColSel = 5 Then
                SearchStr = ""
                Exit Sub
            End If

            Dim i As Int32 = 0
            Dim index As Int32 = 1
            ' Keys.A to Keys.LWin covers the letters A to Z (65 to 90) and LWin. Chr of a letter
            ' code gives the uppercase letter, so the comparison uses uppercase input. Top-row
            ' digit keys (48 to 57) fall outside these ranges and end the handler.
            If (e.KeyCode >= Keys.A And e.KeyCode <= Keys.LWin) Or (e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9) Or (e.KeyCode = Keys.Space) Then
                If e.KeyCode >= Keys.NumPad0 And e.KeyCode <= Keys.NumPad9 Then
                    ' Numpad keys become their digit, for example NumPad7 minus NumPad0 gives 7,
                    ' which is appended as "7".
                    SearchStr = SearchStr & CStr(CInt(e.KeyCode) - CInt(Keys.NumPad0))
                Else
                    SearchStr = SearchStr & Chr(e.KeyCode)
                End If
                index = 1
            ElseIf e.KeyCode = Keys.Down And SearchStr <> "" Then
                ' Find-next starts one row below the current row and reuses the existing prefix.
                index = Grid.Row + 1
            Else
                Exit Sub
            End If

NextLoop1:
            ' Compares the first SearchStr.Length characters of each symbol: "AX" matches
            ' "AXIS..." but not "MAX".
            For i = index To Grid.Rows.Count - 1
                If Mid(Grid.Rows(i).Item(cSYMBOL).ToString, 1, SearchStr.Length) = SearchStr Then
                    ' For an unhandled Down press the row is set one above the match, so the
                    ' grid's own Down-arrow move then lands on it. After the wrap marks the event
                    ' handled, the match row itself is selected.
                    Grid.Row = IIf(e.KeyCode <> Keys.Down Or e.Handled = True, i, i - 1)
                    m_bSearch = True
                    Exit For
                End If
            Next
            ' When the For loop runs past the last row, i equals Rows.Count. If that happens
            ' during a Down search that matched earlier, the search restarts from row 1. Clearing
            ' m_bSearch first ensures the wrap happens at most once when nothing matches.
            If i = Grid.Rows.Count And e.KeyCode = Keys.Down And m_bSearch = True Then
                e.Handled = True
                m_bSearch = False
                index = 1
                GoTo NextLoop1
            End If

        Catch ex As Exception

            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub Grid_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Grid.KeyUp
        Try
            ' Delete may have changed the rows, so the list is rebuilt.
            If e.KeyCode = Keys.Delete Then
                ReBindArray()

            End If
            bCtrlIsPress = e.Control
            bAltIsPress = e.Alt
            bShiftIsPress = e.Shift

            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' Reads the hidden Token and the NAV Price of the first selected row. These, with the row's
    ''' Exch, go to OrderWindowForOdin; an empty Token cell ends silently.
    ''' </summary>
    Public Sub OpenOrderWindow1(ByVal OrderType As Int16)
        Dim ScripCode As Long
        Dim LimitPrice As Double = 0
        Try

            If Grid.Rows(Grid.Selection.r1)(cTOKEN) Is Nothing Then
                Exit Sub
            End If
            ScripCode = Trim(CStr(Grid.Rows(Grid.Selection.r1)(cTOKEN)))

            If OrderType = 0 Then
                LimitPrice = Grid.Rows(Grid.Selection.r1)(cBuyNAVPrice)
            Else
                LimitPrice = Grid.Rows(Grid.Selection.r1)(cBuyNAVPrice)
            End If
            If LimitPrice <= 0 Then
                LimitPrice = Grid.Rows(Grid.Selection.r1)(cBuyNAVPrice)
            End If

            OrderWindowForOdin(Me, Grid.Rows(Grid.Selection.r1)(cEXCH), OrderType, ScripCode, False, LimitPrice)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Looks the scheme up again in the master by code and the first letter of sExch. It then
    ''' raises MFOrder with symbol, series, category code, NAV date and scheme name from that master
    ''' row. The caller's LimitPrice is used as both limit and current price, and no matching master
    ''' row means no event.
    ''' </summary>
    Public Sub OrderWindowForOdin(ByRef MFMarket As Form, ByVal sExch As String, ByVal OrderType As Int16, ByVal ScripCode As Long, ByVal bIsALIASWindow As Boolean, Optional ByVal LimitPrice As Double = 0, Optional ByVal lQty As Long = 0, Optional ByVal OrderScopType As String = "D", Optional ByVal bSquaroff As Boolean = False)
        Dim CategoryIDNo As String
        Dim objDR() As DataRow
        Dim strFilterStr As String = ""
        Dim Expiry As String = ""
        Dim sSymbol As String = ""
        Dim sSeries As String = ""
        Dim Suffix As String = ""
        Try

            ' For example, code 101 with "N" gives "SchemeCode='101' and exch = 'N'". Only the
            ' first character of the trimmed sExch is used.
            strFilterStr = "SchemeCode='" & CStr(ScripCode) & "' and exch = '" & sExch.Trim.Substring(0, 1) & "'"
            objDR = GetDataRow(g_DSSchemeMaster, strFilterStr)

            If objDR.GetUpperBound(0) < 0 Then Exit Sub

            ' Expanded for the event: "N" becomes "NSE" and any other value becomes "BSE".
            sExch = IIf(sExch = "N", "NSE", "BSE")

            sSymbol = Trim(CStr(objDR(0)(cSYMBOL)))

            sSeries = Trim(CStr(objDR(0)(cSERIES)))

            CategoryIDNo = Trim(objDR(0)("CategoryCode"))

            ' NAVDate is stored as an unsigned number converted by SecondsFrom1980ToDt and sent
            ' formatted as "dd/MMM/yyyy".
            Expiry = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(objDR(0)("NAVDate"))), "dd/MMM/yyyy")

            ' The scheme's full Name goes to the event's last argument, SchemeName.
            Suffix = Trim(objDR(0)("Name"))

            '****** PLEASE DO NOT CHANGE THE VALUE 5TH PARAMETER PASSED OF PLACEORDER *****

            RaiseEvent MFOrder(0, OrderType, sExch, "M", ScripCode, sSymbol, sSeries, LimitPrice, LimitPrice, lQty, 0, "Fresh", "", 0, False, _
          False, "", Expiry, 0, "", 0, Decimal.Zero, 0, 0, False, 0, False, "N", 0, CategoryIDNo, OrderScopType, False, False, False, False, Decimal.Zero, MFMarket, 0, Suffix)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds m_ScripCodes1 from the grid in row order, restoring list index = grid row - 1 after
    ''' any sort, drag or delete. A row without a Token gets the placeholder "-1" so later positions
    ''' stay aligned. Tokens are rewritten as whole numbers, for example "101,N". The grid is locked
    ''' before the list; code taking both locks should use that order.
    ''' </summary>
    Public Sub ReBindArray()
        Try
            SyncLock Grid

                SyncLock m_ScripCodes1
                    m_ScripCodes1.Clear()
                    For i As Int32 = 1 To Grid.Rows.Count - 1
                        If Grid.Rows(i)(cTOKEN) Is Nothing Then
                            m_ScripCodes1.Add("-1")
                        Else
                            m_ScripCodes1.Add(CStr(CLng(Grid.Rows(i)(cTOKEN))) & "," & CStr(Grid.Rows(i)(cEXCH)))
                        End If
                    Next


                End SyncLock
            End SyncLock
            Me.Text = "Mutual Fund Market Watch :: " & mMFGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Inserts each DataRow at list index RowExist+i and grid row RowExist+i+1, the +1 skipping the
    ''' header. Master fields are copied into the named cells, a remembered duplicate is reselected,
    ''' and the list is rebuilt. With InEnd True no rows are inserted and the target rows are
    ''' overwritten, so they must already exist.
    ''' </summary>
    Public Sub FillGridFromDS(ByVal DR() As DataRow, ByVal RowExist As Int64, ByVal InEnd As Boolean, ByVal lScripExistedonlocation As Int64)

        Dim i As Int32 = 0
        Try
            If DR.GetUpperBound(0) >= 0 Then

                For i = 0 To DR.GetUpperBound(0)

                    m_ScripCodes1.Insert(CInt(RowExist + i), CStr(CLng(DR(i)("SchemeCode"))) & "," & CStr(DR(i)(cEXCH)))

                    If InEnd = False Then
                        Grid.Rows.Insert(CInt(RowExist + (i + 1)))
                    End If
                    With Grid.Rows(CInt(RowExist + (i + 1)))

                        .Item(cTOKEN) = CLng(DR(i)("SchemeCode"))
                        .Item(cCATEGORY) = DR(i)("CategoryCode")
                        .Item(cSERIES) = DR(i)(cSERIES)
                        .Item(cEXCH) = DR(i)(cEXCH)
                        .Item(cSYMBOL) = Trim(CStr(DR(i)(cSYMBOL)))
                        .Item(cFName) = Trim(CStr(DR(i)("Name")))
                        ' The NAV date is written only when the value is not DBNull, not zero and
                        ' not empty; otherwise the cell keeps its previous content. The nesting
                        ' keeps DBNull away from the numeric comparison.
                        If IsDBNull(DR(i)("NavDate")) = False Then
                            If DR(i)("NavDate") <> 0 Then
                                If CStr(DR(i)("NavDate")) <> "" Then
                                    ' Grid dates use "ddMMMyyyy", unlike the "dd/MMM/yyyy" sent
                                    ' with orders.
                                    .Item(cNAVDate) = Format(Functions.MyFunc.SecondsFrom1980ToDt(CUInt(DR(i)("NavDate"))), "ddMMMyyyy")
                                End If
                            End If
                        End If

                        .Item(cMinSubscrAddl) = DR(i)("MinSubscrAddl")
                        .Item(cBuyNAVPrice) = DR(i)("BuyNAVPrice")
                        .Item(cMinSubscrFresh) = DR(i)("MinSubscrFresh")
                        .Item(cMinSellUnits) = DR(i)("MinSellUnits")
                        .Item(cISIN) = DR(i)(cISIN)
                    End With
                    System.Threading.Thread.Sleep(1)
                    ' The title shows the running row count after each scheme; the final title
                    ' below drops the "Please wait" prefix.
                    Me.Text = "Please wait...Schemes are getting added. Mutual Fund Market Watch :: " & mMFGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"

                Next

                Me.Text = "Mutual Fund Market Watch :: " & mMFGroupName & " :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"

            End If

            ' A duplicate at or after the insertion point has moved down by the number of inserted
            ' rows. For example, with RowExist 2 and the duplicate at list index 4, adding 3 rows
            ' leaves i at 3 after the loop, so grid row 4+3+1 = 8 is selected. A duplicate before
            ' the insertion point keeps row index + 1.
            If lScripExistedonlocation >= RowExist Then
                Me.Grid.Row = lScripExistedonlocation + i + 1
            ElseIf lScripExistedonlocation >= 0 Then
                Me.Grid.Row = lScripExistedonlocation + 1
            End If

            ' Rebuilding from the grid discards the entries inserted above in favour of the grid's
            ' actual order and token values.
            Call ReBindArray()

        Catch ex As IndexOutOfRangeException
            ErrorLog(ex.StackTrace, ex.ToString)
        Catch ex As ArgumentException
            ErrorLog(ex.StackTrace, ex.ToString)
            ' A DataRow column name not found in the master table raises ArgumentException, so a
            ' missing master column produces this message.
            MsgBox("Your scrip master is corrupt. Please do a full download of the scripmaster", MsgBoxStyle.Critical, "Online Mutual Fund")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Sends one list of Exch+SchemeCode keys to WebSerMethod.GetSchemeNAV and copies the returned
    ''' NAV, subscription and previous-NAV fields into the matching DataRows. Rows are matched on
    ''' both SchemeCode and Exch, and only the first match per returned row is updated. A Nothing
    ''' result or an empty input changes nothing, and returned rows with no match are ignored.
    ''' </summary>
    Public Sub RequestForRate(ByRef DR() As DataRow)
        Try
            Dim sScripName As String = ""
            If DR.GetUpperBound(0) >= 0 Then
                For j As Int32 = 0 To DR.GetUpperBound(0)
                    ' Keys put the exchange first and keep a trailing comma, for example
                    ' "N101,B202,"; the saved file puts the code first, as in "101N".
                    sScripName &= DR(j)(cEXCH) & DR(j)("SchemeCode") & ","
                Next
                Dim oDs As DataSet = WebSerMethod.GetSchemeNAV(sScripName)
                If oDs Is Nothing Then Exit Sub

                For i As Int32 = 0 To oDs.Tables(0).Rows.Count - 1
                    For j As Int32 = 0 To DR.GetUpperBound(0)
                        If oDs.Tables(0).Rows(i)("SchemeCode") = DR(j)("SchemeCode") And _
                            oDs.Tables(0).Rows(i)(cEXCH) = DR(j)(cEXCH) Then
                            With DR(j)
                                .Item("NavDate") = oDs.Tables(0).Rows(i)("NavDate")
                                .Item("MinSubscrAddl") = oDs.Tables(0).Rows(i)("MinSubscrAddl")
                                .Item("BuyNAVPrice") = oDs.Tables(0).Rows(i)("BuyNAVPrice")
                                .Item("SellNAVPrice") = oDs.Tables(0).Rows(i)("SellNAVPrice")
                                .Item("MinSubscrFresh") = oDs.Tables(0).Rows(i)("MinSubscrFresh")
                                .Item("PrevBuyNav") = oDs.Tables(0).Rows(i)("PrevBuyNav")
                                .Item("PrevSellNav") = oDs.Tables(0).Rows(i)("PrevSellNav")
                            End With
                            Exit For
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Splits GeneralMWSetting.ColumnName and joins it back with commas, so the result has the same
    ''' names in the same order.
    ''' </summary>
    Private Function getDefaultColumns() As String
        Dim cntr As Int16
        Dim ColList As String = ""
        Try
            Dim ColArray() As String = Split(GeneralMWSetting.ColumnName, ",")
            For cntr = 0 To ColArray.GetUpperBound(0)
                ColList &= ColArray(cntr) & ","
            Next
            ColList = ColList.Substring(0, ColList.Length - 1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return ColList
    End Function


    ''' <summary>
    ''' Chooses a cell style from a value change: green for a rise and red for a fall. With no
    ''' change, even rows get MWBlackStyle and odd rows MWBlackStyle1, matching the stripes. For
    ''' example, 10.5 to 10.7 gives MWGreenStyle.
    ''' </summary>
    Private Function getBColorMW(ByVal OldValue As Double, ByVal NewValue As Double, ByVal iRowNumber As Integer) As C1.Win.C1FlexGrid.CellStyle
        If NewValue > OldValue Then
            getBColorMW = MWGreenStyle
        ElseIf NewValue < OldValue Then
            getBColorMW = MWRedStyle
        ElseIf iRowNumber Mod 2 = 0 Then
            getBColorMW = MWBlackStyle
        Else
            getBColorMW = MWBlackStyle1
        End If
    End Function

    ''' <summary>
    ''' Image 0 for a rise, image 1 for a fall and image 2 when the value is unchanged.
    ''' </summary>
    Private Function getIconMW(ByVal OldValue As Double, ByVal NewValue As Double) As Drawing.Image
        If NewValue > OldValue Then
            getIconMW = ImageList1.Images(0)
        ElseIf NewValue < OldValue Then
            getIconMW = ImageList1.Images(1)
        Else
            getIconMW = ImageList1.Images(2)
        End If
    End Function

    ''' <summary>
    ''' While a row is being resized, every row takes the same height; once the resize ends,
    ''' resizing is set to Both.
    ''' </summary>
    Private Sub Grid_BeforeResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.BeforeResizeRow
        Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.RowsUniform
    End Sub

    Private Sub Grid_AfterResizeRow(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles Grid.AfterResizeRow
        Grid.AllowResizing = C1.Win.C1FlexGrid.AllowResizingEnum.Both
    End Sub

    ''' <summary>
    ''' Activates the form, ignores clicks where MouseRow is negative, and then clears all three
    ''' modifier flags so they only ever apply to the click that follows the key press.
    ''' </summary>
    Private Sub Grid_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Grid.Click
        Try


            Me.Activate()


            If Grid.MouseRow < 0 Then

                Exit Sub


            End If

            If bAltIsPress = True And bCtrlIsPress = True And bShiftIsPress = True Then

            ElseIf bAltIsPress = True And bShiftIsPress = True Then
            ElseIf bAltIsPress = True And bCtrlIsPress = True Then
            ElseIf bAltIsPress = True Then

            ElseIf bAltIsPress = False And bShiftIsPress = False And bCtrlIsPress = False Then
            ElseIf bCtrlIsPress = True Then
                If GeneralMWSetting.OptionForChartOpen <> OpenWindowOption.DoubleClick Then

                End If

            End If
            bAltIsPress = False
            bCtrlIsPress = False
            bShiftIsPress = False

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' For each row in m_DR with ExchType "D", takes the first word of its Name, for example "ABC"
    ''' from "ABC FUT". It looks for a row with exactly that Name, Exch 'N' and ExchType 'C', and
    ''' records both codes in the premium lists. Rates for all matched cash rows are then requested
    ''' in one IN query; rows without a match are skipped.
    ''' </summary>
    Private Sub AddPremiumScrip()
        Try
            Dim ScripCounter As Long
            Dim CashSymbol As String = ""
            Dim PremiumScrip As String = ""
            Dim DRCash() As DataRow
            For ScripCounter = 0 To m_DR.GetUpperBound(0)
                If m_DR(ScripCounter)("ExchType") = "D" Then
                    CashSymbol = Split(m_DR(ScripCounter)("Name"), " ")(0)
                    DRCash = GetDataRow(g_DSSchemeMaster, "Name ='" & CashSymbol & "' AND Exch='N' AND Exchtype='C'")
                    If DRCash.GetUpperBound(0) >= 0 Then
                        g_DeriPremiumScrip.Add(CInt(m_DR(ScripCounter)("ScripCode")))
                        g_CashPremiumScrip.Add(CInt(DRCash(0)("ScripCode")))
                        PremiumScrip = PremiumScrip & DRCash(0)("ScripCode") & ","
                    End If
                End If
            Next
            If Trim(PremiumScrip) <> "" Then
                PremiumScrip = PremiumScrip.Substring(0, PremiumScrip.Length - 1)
                DRCash = GetDataRow(g_DSSchemeMaster, "ScripCode in (" & PremiumScrip & ")")
                RequestForRate(DRCash)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Requests rates for every code in g_CashPremiumScrip with one IN query; an empty list does
    ''' nothing.
    ''' </summary>
    Public Sub RequestForPreScrip()
        Try
            Dim ScripCounter As Int32
            Dim PremiumScrip As String = ""
            Dim DRCash() As DataRow
            For ScripCounter = 0 To g_CashPremiumScrip.Count - 1
                PremiumScrip = PremiumScrip & g_CashPremiumScrip(ScripCounter) & ","
            Next
            If Trim(PremiumScrip) <> "" Then
                PremiumScrip = PremiumScrip.Substring(0, PremiumScrip.Length - 1)
                DRCash = GetDataRow(g_DSSchemeMaster, "ScripCode in (" & PremiumScrip & ")")
                RequestForRate(DRCash)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseDown
        Try
            ' Only data rows start a drag; presses on the header leave the previous value.
            If Me.Grid.MouseRow >= 1 Then
                iRowMove1 = Me.Grid.MouseRow
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Completes a drag-reorder when the left button is released over a different selected row,
    ''' moving the list entry and the grid row together. For example, dragging row 2 to row 5 moves
    ''' list index 1 to index 4 and grid row 2 to position 5, so the pairing holds without a rebind.
    ''' </summary>
    Private Sub Grid_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Grid.MouseUp
        Try
            Dim sScripCode As String

            ' Any other button cancels the pending drag.
            If e.Button <> Windows.Forms.MouseButtons.Left Then
                iRowMove1 = 0
            End If
            If iRowMove1 <= 0 Then
                Exit Sub
            End If
            If Me.Grid.RowSel < 1 Then
                Exit Sub
            End If
            iRowMove2 = Me.Grid.RowSel
            If iRowMove1 = iRowMove2 Then
                Exit Sub
            End If
            ' Stops when the press row has no list entry, so RemoveAt cannot go out of range.
            If m_ScripCodes1.Count < iRowMove1 Then
                Exit Sub
            End If

            sScripCode = m_ScripCodes1(iRowMove1 - 1)
            m_ScripCodes1.RemoveAt(iRowMove1 - 1)
            m_ScripCodes1.Insert(iRowMove2 - 1, sScripCode)

            Grid.Rows.Move(iRowMove1, iRowMove2)
            Me.Grid.Row = iRowMove2
            iRowMove1 = 0
            iRowMove2 = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Opens the add-scheme dialog from outside the form by calling the menu handler with a dummy
    ''' sender.
    ''' </summary>
    Public Sub OpendAddScrip()
        Try

            Dim obj As New Object
            Dim e As New EventArgs
            mnuAddScrip_Click(obj, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Clearing the field when the dialog is disposed lets mnuAddScrip_Click see that no live
    ''' dialog remains.
    ''' </summary>
    Private Sub objAddScrip1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles objAddScrip1.Disposed
        Try
            objAddScrip1 = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one "Token,Exch" line per data row to a .mfmw file chosen by the user, reading the
    ''' grid cells rather than m_ScripCodes1.
    ''' </summary>
    Private Sub mnuSaveMW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try


            Dim sMWlist As New ArrayList
            Dim SFD As New SaveFileDialog
            Dim Row As Integer
            For Row = 1 To Grid.Rows.Count - 1
                sMWlist.Add(Grid.Rows(Row)(cTOKEN).ToString & "," & Grid.Rows(Row)(cEXCH).ToString)
            Next
            Dim ifile As IO.StreamWriter
            SFD.Filter = "MutualFund Market Watch|*.mfmw"
            SFD.ShowDialog()
            If Not SFD.FileName = "" Then
                ifile = IO.File.CreateText(SFD.FileName)
            End If

            For Row = 0 To sMWlist.Count - 1
                ifile.Write(sMWlist(Row) & vbCrLf)
            Next
            ifile.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the current list through SaveMFMWSchemes. On success the title names the group "Saved
    ''' scheme" whatever mMFGroupName holds.
    ''' </summary>
    Private Sub mnuSaveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSaveGroup.Click
        Try
            If SaveMFMWSchemes(m_ScripCodes1) = False Then
                MsgBox("Unable to save the setting into Group", MsgBoxStyle.Information, "Message")
            Else
                Me.Text = "Mutual Fund Market Watch :: Saved scheme :: [" & CStr(Grid.Rows.Count - 1) & " Schemes]"
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Me.Cursor = Cursors.Default
        sender = Nothing

    End Sub

    ''' <summary>
    ''' The toolbar picture shares the menu's removal logic, so both keep the list and grid in step
    ''' the same way.
    ''' </summary>
    Private Sub PBRemoveScrip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PBRemoveScrip.Click
        Try
            Me.mnuRemoveScheme_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar buttons mirror the Buy and Sell menu items: type 0 for buy and 1 for sell, and a
    ''' grid holding only the header does nothing.
    ''' </summary>
    Private Sub btnBuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuy.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count <= 1 Then
                Exit Sub
            End If
            OpenOrderWindow1(0)
            sender = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    Private Sub btnSell_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSell.Click
        g_LastKPressTime = GetDate()
        Try
            If Grid.Rows.Count <= 1 Then
                Exit Sub
            End If
            OpenOrderWindow1(1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        sender = Nothing
    End Sub

    ''' <summary>
    ''' The toolbar picture opens the same fresh add-scheme dialog as the menu item.
    ''' </summary>
    Private Sub PicAddScrip_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PicAddScrip.Click
        Try
            Me.mnuAddScrip_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
