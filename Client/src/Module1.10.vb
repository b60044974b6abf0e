Imports System.IO

''' <summary>
''' The module members the terminal's forms call that no piece of Module1 held: the scrip-master
''' loader, the default settings of a new login, the order-window and guest-watch helpers, and the
''' enums and codes the forms compare with.
''' </summary>
Partial Public Module Module1

#Region "Enums and codes"
    ' Order request: 0 place, 1 modify, 2 cancel (the RequestType of the order windows).
    Enum ORDER_ENTRY_TYP
        ORD_REQ_PLACE = 0
        ORD_REQ_MODIFY = 1
        ORD_REQ_CANCEL = 2
    End Enum

    Enum enumRequetType
        Place = 0
        Modify = 1
        Cancel = 2
    End Enum

    ' Who places an order, compared with GlobalParam.iClientType (an internet client is type 1).
    Enum InputType
        Client = 1
        Internet = 1
        MF_Internet = 2
        Enquiry = 3
        RM = 5
        Dealer = 6
        Admin = 15
    End Enum

    Enum eClientType
        TStrading = 4
        GlobalMargin = 20
    End Enum

    ' The tabs of the report window.
    Enum enuReport
        ORDERBOOK = 0
        TRADEBOOK = 1
        NETPOSITION = 2
        MARGINREPORT = 3
        HOLDING = 5
    End Enum

    ' Previous-day intraday charts: T-1, T-2, T-3.
    Enum E_Toolbar_BarType
        E_1st = 1
        E_2nd = 2
        E_3rd = 3
    End Enum

    ' DownloadComplete of a scrip request: 0 more batches follow, 1 the last batch.
    Enum DownloadFlag
        NotComplete = 0
        Complete = 1
    End Enum

    Enum eActions
        BUY = 0
        SELL = 1
    End Enum

    ' The Caller codes of CreateDeriCondition.
    Enum SearchCriteriaType
        ExchInstrument = 0
        ExchName = 1
        ExchExpName = 2
        ExchExpStrike = 3
        ExchExpStrikeOption = 4
    End Enum

    ' The Caller codes of CreateEquityCondition1 and CreateDeriCondition.
    Public Const CLIENT_CODE As Short = 0
    Public Const NAME_CODE As Short = 1
    Public Const SERIES_CODE As Short = 2
    Public Const EXPIRY_CODE As Short = 2
    Public Const STRIKE_CODE As Short = 3
    Public Const OPTIONTYPE_CODE As Short = 4
#End Region

#Region "Scrip masters"
    ''' <summary>
    ''' Builds the scrip master from the downloaded master files (each a compressed DataSet), keeps
    ''' it in ScripMaster.xml and the scheme master in SchemeMasterMF.xml, and fills the symbol
    ''' auto-complete lists. A missing file is skipped (not every segment is served); bShowMessage reports finding none.
    ''' </summary>
    Public Function ReadMasters(ByVal sFileNseCash As String, ByVal sFileNseFO As String, ByVal sFileBseCash As String, ByVal sFileCurrency As String, ByVal sFileMCX As String, ByVal sFileNCDEX As String, ByVal sFileMF As String, ByVal bShowMessage As Boolean) As Boolean
        Dim DSMaster As New DataSet, DSScheme As New DataSet
        Dim iLen As Integer
        Try
            For Each sFile As String In New String() {sFileNseCash, sFileNseFO, sFileBseCash, sFileCurrency, sFileMCX, sFileNCDEX, sFileMF}
                If File.Exists(sFile) Then
                    Dim DS As DataSet = Mutual_Fund.DSCompression.DataSetCodec.DecompressDataSet(File.ReadAllBytes(sFile), iLen)
                    If Not DS Is Nothing Then
                        If sFile = sFileMF Then DSScheme.Merge(DS) Else DSMaster.Merge(DS)
                    End If
                End If
            Next
            If DSMaster.Tables.Count = 0 Then
                If bShowMessage Then MsgBox("Could not find masters to upload at the client terminal!..", MsgBoxStyle.Information, "Trader Terminal")
                Return False
            End If
            g_DSScripMaster = DSMaster
            MyXMLHandler.WriteInScripMaster(g_DSScripMaster)
            If DSScheme.Tables.Count > 0 Then
                g_DSSchemeMaster = DSScheme
                g_DSSchemeMaster.WriteXml(Application.StartupPath & "\SchemeMasterMF.xml")
            End If
            AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='C'"), "N", "C")
            AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='D'"), "N", "D")
            AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='B' AND ExchType='C'"), "B", "C")
            AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='M'"), "M", ChrW(0))
            AddScripInAutoComplete(g_DSScripMaster.Tables(0).Select("Exch='N' AND ExchType='U'"), "N", "U")
            If g_DSSchemeMaster.Tables.Count > 0 Then
                AddScripInAutoComplete(g_DSSchemeMaster.Tables(0).Select("Exch='N'"), "N", "M")
                AddScripInAutoComplete(g_DSSchemeMaster.Tables(0).Select("Exch='B'"), "B", "M")
            End If
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Adds the first word of each scrip name to the auto-complete list of its exchange and
    ''' segment (M for the scheme master).
    ''' </summary>
    Public Sub AddScripInAutoComplete(ByVal DR() As DataRow, ByVal Exch As Char, ByVal ExchType As Char)
        Dim colNames As AutoCompleteStringCollection
        Try
            Select Case Exch & ExchType
                Case "NC" : colNames = g_NSECash_ScripName
                Case "ND" : colNames = g_NSEDeri_ScripName
                Case "BC" : colNames = g_BSECash_ScripName
                Case "NU" : colNames = g_Currency_ScripName
                Case "NM" : colNames = g_MF_NSE_ScripName
                Case "BM" : colNames = g_MF_BSE_ScripName
                Case Else : colNames = g_MCX_ScripName
            End Select
            For Each Row As DataRow In DR
                Dim sName As String = Row.Item("Name").ToString.Trim.Split(" "c)(0)
                If sName <> "" AndAlso Not colNames.Contains(sName) Then colNames.Add(sName)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Function getInstrumentType(ByVal ScripCode As Long) As String
        Return frmMDI.ScripAdd1.getInstrumentType(ScripCode)
    End Function

    ''' <summary>
    ''' The scrip-master filter of an equity search: Caller 0 by scrip code, 1 by name prefix, 2 by
    ''' name and series. "" when there is nothing to filter on.
    ''' </summary>
    Public Function CreateEquityCondition1(ByVal Caller As Short, ByVal Exch As String, Optional ByVal ScripCode As Long = 0, Optional ByVal ScripName As String = "", Optional ByVal Series As String = "") As String
        Dim sSQLCondition As String = "Exch='" & Exch & "' AND ExchType='C'"
        If Caller = CLIENT_CODE And ScripCode <> 0 Then
            Return sSQLCondition & " AND [ScripCode] = '" & CStr(ScripCode) & "'"
        ElseIf Caller = NAME_CODE And Trim(ScripName) <> "" Then
            Return sSQLCondition & " AND [Name] like '" & Trim(ScripName) & "%'"
        ElseIf Caller = SERIES_CODE And Trim(ScripName) <> "" And Trim(Series) <> "" Then
            Return sSQLCondition & " AND [Name] like '" & Trim(ScripName) & "' AND Series='" & Trim(Series) & "'"
        End If
        Return ""
    End Function
#End Region

#Region "Settings of a new login"
    Public Sub GenSetting(ByVal ClientType As Int32)
        Try
            GeneralSetting = New GeneralPublicSetting
            GeneralSetting.TerminalLockTime = 10
            GeneralSetting.UpPriceColor = Color.Blue
            GeneralSetting.DownPriceColor = Color.Red
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub GenMWSetting()
        Try
            Dim sColumns() As String = Split(GetColumnsName, ",")
            Dim sVisible(sColumns.GetUpperBound(0)) As String, sWidth(sColumns.GetUpperBound(0)) As String
            For i As Integer = 0 To sColumns.GetUpperBound(0)
                ' The scrip's identity and the price columns show; the rest can be unhidden.
                sVisible(i) = IIf(i <= 23 And sColumns(i) <> MarketWatch.cCATEGORY And sColumns(i) <> MarketWatch.cTOKEN And sColumns(i) <> MarketWatch.cIndicator, "1", "0")
                sWidth(i) = IIf(sColumns(i) = MarketWatch.cSYMBOL, "90", "60")
            Next
            GeneralMWSetting = New GeneralMarketWatchSetting
            GeneralMWSetting.ColumnName = GetColumnsName()
            GeneralMWSetting.ColVisible = Join(sVisible, ",")
            GeneralMWSetting.ColWidth = Join(sWidth, ",")
            GeneralMWSetting.GridBColor = Color.Black
            GeneralMWSetting.GridAlterColor = Color.FromArgb(255, 33, 33, 33)
            GeneralMWSetting.GridFcolor = Color.White
            GeneralMWSetting.GridFont = New Font("Arial", 8, FontStyle.Regular)
            GeneralMWSetting.HeaderBColor = Color.FromArgb(255, 214, 221, 223)
            GeneralMWSetting.HeaderFColor = Color.FromArgb(255, 79, 82, 82)
            GeneralMWSetting.HeaderFont = New Font("Arial", 8, FontStyle.Bold)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>The market watch columns in their default order.</summary>
    Public Function GetColumnsName() As String
        Return Join(New String() {MarketWatch.cCATEGORY, MarketWatch.cEXCH, MarketWatch.cEXCHTYPE, MarketWatch.cTOKEN, MarketWatch.cSYMBOL, MarketWatch.cSERIES, MarketWatch.cIndicator, _
            MarketWatch.cLASTRATE, MarketWatch.cTIME, MarketWatch.cPCHG, MarketWatch.cCHANGE, MarketWatch.cLASTQTY, MarketWatch.cBIDQTY, MarketWatch.cBIDRATE, MarketWatch.cOFFQTY, MarketWatch.cOFFRATE, _
            MarketWatch.cOPEN, MarketWatch.cHIGH, MarketWatch.cLOW, MarketWatch.cPRCLOSE, MarketWatch.cWAVGRATE, MarketWatch.cTOTQTY, MarketWatch.cVALUE, MarketWatch.cOpenInterest, _
            MarketWatch.cTotalBidQty, MarketWatch.cTotalOffQty, MarketWatch.cPremium, MarketWatch.cExpiry, MarketWatch.cLotSize, MarketWatch.cINSTRUMENT, MarketWatch.cSCRIPNAME, _
            MarketWatch.cHIGHOPENINTEREST, MarketWatch.cLOWOPENINTEREST, MarketWatch.cPRICEUNIT}, ",")
    End Function
#End Region

#Region "Order window and guest watch"
    ''' <summary>
    ''' Adds a client code to the dealer's client list and the auto-fill list. True when it was
    ''' already there.
    ''' </summary>
    Public Function AddClientInSupper(ByVal ClientCode As String) As Boolean
        Try
            ClientCode = Trim(ClientCode).ToUpper
            If CTCLClientList.Contains(ClientCode) Then Return True
            CTCLClientList.Add(ClientCode)
            g_ClientCodeForAutoFill.Add(ClientCode)
            If Not fReports Is Nothing Then fReports.quavotraClientCode.Text = ClientCode
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Opens the order window of a scrip (commodity or equity/derivative/currency) for the
    ''' logged-in client at the given rate and quantity.
    ''' </summary>
    Public Sub OrderWindowForOdin(ByVal OrderType As Short, ByVal ScripCode As Long, ByVal IsALIASWindow As Boolean, ByVal Rate As Double, ByVal Qty As Long, ByVal sOrderFor As String, ByVal bForSquarOff As Boolean)
        Try
            Dim DR() As DataRow = GetDataRow(g_DSScripMaster, "ScripCode='" & CStr(ScripCode) & "'")
            If DR.GetUpperBound(0) < 0 Then Exit Sub
            With DR(0)
                Dim sExch As String = .Item("Exch").ToString.Trim, sExchType As String = .Item("ExchType").ToString.Trim
                If sExch = "M" Then
                    OpenOrderWindowForCommodity(0, OrderType, sExch, sExchType, ScripCode, .Item("Name").ToString, Rate, Rate, Qty, 0, False, g_ClientCode, 0, False, .Item("Expiry").ToString, 0, 0, 0, 0, False, 0, bForSquarOff, "", 0, sOrderFor, False, False, Custom.OrderValidity.Day, GetDate(), False)
                Else
                    OpenOrderWindowODIN_EQ_Deriv_Curr(0, OrderType, sExch, sExchType, ScripCode, .Item("Name").ToString, .Item("Series").ToString, Rate, Rate, Qty, 0, False, g_ClientCode, 0, False, False, getInstrumentType(ScripCode), .Item("Expiry").ToString, Val(.Item("StrikeRate").ToString), .Item("CPType").ToString, 0, 0, 0, 0, False, 0, bForSquarOff, "", 0, "", sOrderFor, False, False, IsALIASWindow, False)
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>The scrip codes of a guest's market watch: the default watch list (DefaultScrip.txt).</summary>
    Public Function getScripForGuest() As ArrayList
        Dim arrScrips As New ArrayList
        Try
            Dim str As StreamReader = MyFileIO.ReadFile("DefaultScrip.txt")
            If str Is Nothing Then Return arrScrips
            For Each sScrip As String In str.ReadLine.Split("|"c)
                If arrScrips.Count < 5 Then arrScrips.Add(CUInt(sScrip.Split(","c)(2)))
            Next
            str.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return arrScrips
    End Function
#End Region

End Module

Namespace Protocol.Client
    ' Client types whose order report shows the OrderFor column.
    Public Enum strClientName
        OBRITIA = 21
        OBLERIA = 22
    End Enum
End Namespace
