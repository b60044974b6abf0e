' Module part with several client helpers. One registers a scrip for bid/offer broadcast and sends
' the depth request over UDP or TCP, depending on the login's connection type. Another builds a
' filter string for currency-segment scrip lookups. A third opens one message window inside the
' MDI frame, and two event handlers pass mutual-fund order events to the common order window. The
' depth helper shares two lists, g_arBcastBidOffScripIndex and g_arBcastBidOffScripData, whose
' positions are kept in step. The remaining declarations are enums and structures for VSAT block
' flags, broadcast quotes, order and report window kinds, and index values.
Imports System.Web.Services
Imports System.Security.Cryptography
Imports System.Management

Imports C1.Win.C1FlexGrid

Partial Public Module Module1

#Region "Depth Data Processing"
    ''' <summary>
    ''' The lookup key is the three arguments joined as text, so Exch "N", ExchType "C" and
    ''' ScripCode "2885" give "NC2885". A new key gets a zeroed bid/offer entry. The request bytes
    ''' are sent whether or not the scrip was already registered.
    ''' </summary>
    Public Sub SendMarketDepthReq(ByVal Exch As Char, ByVal ExchType As Char, ByVal ScripCode As String, ByVal SendBytes() As Byte)
        Try
            Dim CashNSEBidOfferData As New MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
            Dim BcastPointer As Integer
            ' IndexOf returns -1 when the key is absent, which is the only case that adds an
            ' entry.
            BcastPointer = g_arBcastBidOffScripIndex.IndexOf(CType(Exch, String) & CType(ExchType, String) & ScripCode)

            If BcastPointer < 0 Then
                ' Asc stores the character's numeric code, not the character itself.
                CashNSEBidOfferData.Exch = Asc(Exch)
                CashNSEBidOfferData.ExchType = Asc(ExchType)
                ' A ScripCode that is not a whole number fits for UInteger throws here. Since this
                ' is before either Add, both lists stay unchanged, the error is logged and nothing
                ' is sent.
                CashNSEBidOfferData.Token = CType(ScripCode, UInteger)
                CashNSEBidOfferData.TOffQ = 0
                CashNSEBidOfferData.TBidQ = 0
                ' Both Adds happen together so index i of the key list always matches index i of
                ' the data list. Adding to only one would pair later keys with the wrong data.
                g_arBcastBidOffScripIndex.Add(CType(Exch, String) & CType(ExchType, String) & ScripCode)
                g_arBcastBidOffScripData.Add(CashNSEBidOfferData)
            End If
            ' VSAT logins send through the UDP depth routine; every other connection type goes
            ' through TCPWraper.
            If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                Market_Depth_UDPScrips(SendBytes)
            Else
                TCPWraper.SendDataToServer(SendBytes, "")
            End If


        Catch ex As Exception
            ' Failures are only logged, so the caller cannot tell whether the request went out.
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "Create Date"
    ''' <summary>
    ''' Returns "" when Caller is not 0 to 3, when that Caller's required inputs are blank, or when
    ''' any step throws. A caller therefore cannot tell an error from empty input. For example,
    ''' Caller 1 with ScripName "O'Neil" appends the IndexCondition text for Instrument, then " AND
    ''' [NAME] LIKE 'O''Neil%'".
    ''' </summary>
    Public Function CreateCurrCondition(ByVal Caller As Short, Optional ByVal Instrument As String = "", Optional ByVal ScripName As String = "", Optional ByVal sDateString As String = "", Optional ByVal StrikeRate As Double = 0, Optional ByVal sOptionaType As String = "", Optional ByVal Expiry As String = "0") As String
        Dim strCondition As String = ""
        Dim boolFlag As Boolean = False
        Dim strExpiry As String = ""
        Dim lExpiry As Long = 0
        Try

            ' Every non-empty result starts with this clause and carries no leading WHERE or AND.
            strCondition = strCondition & "ExchType='U'"

            If Caller = 0 Then                 ' For Other Counter

                If Trim(Instrument) <> "" Then
                    ' Caller 0 needs only Instrument and passes 1 as the second argument of
                    ' IndexCondition; the other callers pass 0.
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 1)
                    boolFlag = True
                End If

            ElseIf Caller = 1 Then            ' Counter for ScripName

                If Trim(ScripName) <> "" Then
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    ' Doubling each single quote keeps a name with an apostrophe inside the string
                    ' literal. The trailing % makes this a prefix match.
                    strCondition = strCondition & " AND [NAME] LIKE '" & Replace(Trim(ScripName), "'", "''") & "%'"
                    boolFlag = True
                End If
            ElseIf Caller = 2 Then
                If Trim(Instrument) <> "" And Trim(ScripName) <> "" Then
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    strCondition = strCondition & " AND [NAME] LIKE '" & Replace(Trim(ScripName), "'", "''") & "%'"
                    ' The expiry is sDateString at 2:30:00 PM, formatted and parsed again, then
                    ' turned into seconds since 01/01/1980 by SecondsFrom01011980. A date that
                    ' cannot be parsed throws and ends with "".
                    strCondition = strCondition & " AND Expiry=" & CStr(Functions.MyFunc.SecondsFrom01011980(CDate(Format(CDate(sDateString & " 2:30:00 PM"), "dd/MMM/yyyy hh:mm:ss tt"))))
                    boolFlag = True
                End If

            ElseIf Caller = 3 Then
                ' These checks gate the branch, but the expiry written below comes from the Expiry
                ' argument at 23:59:59, not from sDateString. StrikeRate and sOptionaType are not
                ' added to the condition.
                If StrikeRate > 0 And Trim(sDateString) <> "" And Trim(ScripName) <> "" Then
                    strCondition = strCondition & IndexCondition(Trim(Instrument), 0)
                    ' This piece ends in " AND" so that the next line can begin directly with "
                    ' Expiry=".
                    strCondition = strCondition & " AND [NAME] LIKE '" & Replace(Trim(ScripName), "'", "''") & "%' AND"
                    strCondition = strCondition & " Expiry=" & CStr(Functions.MyFunc.SecondsFrom01011980(Convert.ToDateTime(Expiry & " 23:59:59")))
                    boolFlag = True
                End If

            End If

            ' boolFlag is set only inside a branch whose inputs passed, so the ExchType prefix
            ' alone is never returned.
            If boolFlag = True Then
                Return strCondition
            Else
                Return ""
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return ""
        End Try

    End Function
#End Region

#Region "Show Message Window"
    Public Sub shoeMessageWin()
        Try
            ' Only one message form is kept. If frmMsg is already set, the method returns without
            ' showing or moving it.
            If frmMsg Is Nothing Then
                frmMsg = New frmMessages
            Else
                Exit Sub
            End If
            frmMsg.StartPosition = FormStartPosition.CenterScreen
            frmMsg.MdiParent = frmMDI
            ' MyTop leaves room under the form for the order-message box plus 100. For example,
            ' heights 800, 200 and 150 give 800 - 200 - 150 - 100 = 350.
            frmMsg.MyTop = frmMDI.Height - frmMsg.Height - frmMDI.rtxtOrderMess.Height - 100
            frmMsg.MyLeft = 0
            frmMsg.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
#End Region

#Region "MFMaketWatch"


    Private Sub MFMarketWatch_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MFMarketWatch.Disposed
        Try
            ' Clearing the shared field means it no longer points at a disposed form.
            MFMarketWatch = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Handles the MFOrder event from both the market watch and the report. The call is positional,
    ''' so the argument order must match the callee's parameter list. Several positions receive
    ''' literal 0 or False instead of incoming values. InstrumentName, OldOrderUnits, SLTriggered,
    ''' Callingfrm, Folio and SchemeName are not passed on.
    ''' </summary>
    Private Sub MFMarketWatch_MFOrder(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ExchType As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal Series As String, ByVal LimitPrice As Double, ByVal CurrentPrice As Double, ByVal QtyOrValue As Long, ByVal DisQty As Long, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal TriggerPrice As Double, ByVal IOC As Boolean, ByVal AtMarket As Boolean, ByVal InstrumentName As String, ByVal NAV_Date As String, ByVal StrikePrice As Double, ByVal OptType As String, ByVal OldOrderNumber As Long, ByVal OldOrderVolume As Decimal, ByVal OldTradedQty As Integer, ByVal ExchOrderTime As Long, ByVal AfterHours As Boolean, ByVal OldBrokerOrderID As Long, ByVal bForSquarOff As Boolean, ByVal sPropritery As String, ByVal lTermianlID As Long, ByVal sCategory As String, ByVal sOrderFor As String, ByVal bIsFullyExecuted As Boolean, ByVal IsPrepForExch As Boolean, ByVal IsALIASWindow As Boolean, ByVal SLTriggered As Boolean, ByVal OldOrderUnits As Decimal, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal SchemeName As String) Handles MFMarketWatch.MFOrder, MFReport.MFOrder
        Try
            OpenOrderWindowODIN_EQ_Deriv_Curr(RequestType, OrderType, _
                                        Exch, ExchType, ScripCode, ScripName, _
                                         Series, LimitPrice, CurrentPrice, QtyOrValue, _
                                        DisQty, False, ClientCode, TriggerPrice, _
                                        IOC, AtMarket, _
                                        Pur_Type, NAV_Date, 0, OptType, _
                                        OldOrderNumber, OldOrderVolume, _
                                        OldTradedQty, ExchOrderTime, AfterHours, OldBrokerOrderID, False, sPropritery, _
                                        0, sCategory, sOrderFor, False, False, False, _
                                        False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


    ''' <summary>
    ''' Modify (1) or cancel (2) of an MF order from the MF report: the order window with the order's
    ''' scheme, NAV, amount and units, and its exchange order id and time.
    ''' </summary>
    Private Sub MFReport_MFOrderModifyCancelBSE(ByVal RequestType As Short, ByVal OrderType As Short, ByVal Exch As String, ByVal ScripCode As Long, ByVal ScripName As String, ByVal PurchaseAmt As Double, ByVal OldPurcvhaseAmt As Double, ByVal RedeemQty As Double, ByVal OldReDeemQty As Double, ByVal Pur_Type As String, ByVal ClientCode As String, ByVal ExchOrderID As Long, ByVal ExchOrderTime As Long, ByRef Callingfrm As System.Windows.Forms.Form, ByVal Folio As String, ByVal NAV As Double, ByVal NAV_DATE As String, ByVal SchemeName As String, ByVal Series As String) Handles MFReport.MFOrderModifyCancelBSE
        ' This has no Try block, so an exception propagates to whatever raised the event.
        OpenOrderWindowODIN_EQ_Deriv_Curr(RequestType, OrderType, _
                                    Exch, "M", ScripCode, ScripName, _
                                     Series, NAV, NAV, RedeemQty, _
                                    0, False, ClientCode, 0, _
                                    False, False, _
                                    Pur_Type, NAV_DATE, 0, "", _
                                    ExchOrderID, PurchaseAmt, _
                                    RedeemQty, ExchOrderTime, False, 0, False, "N", _
                                    0, "", "D", False, False, False, _
                                    False)

    End Sub

#End Region

#Region "Vsat Block"
    ''' <summary>
    ''' Members run from 0 to 16 with the same names and order as the fields of VSAT_Block_Request,
    ''' so a value can identify one of those fields.
    ''' </summary>
    Public Enum VSAT_Block_Req

        sRealTimeClientPos = 0
        ShortClient = 1
        BSE = 2
        ClientActivation = 3
        DP = 4
        HistoricalChart = 5
        IntraDayChart = 6
        IPOOnline = 7
        MutualFunds = 8
        MyAccount = 9
        NSE = 10
        NSESymbolList = 11
        PLSummary = 12
        SEBI = 13
        SpanMarginDetails = 14
        Wire = 15
        ZeroTerminal = 16
    End Enum

    ''' <summary>
    ''' Holds one String per VSAT block kind, named like the members of VSAT_Block_Req.
    ''' </summary>
    Structure VSAT_Block_Request
        Dim sRealTimeClientPos As String
        Dim ShortClient As String
        Dim BSE As String
        Dim ClientActivation As String
        Dim DP As String
        Dim HistoricalChart As String
        Dim IntraDayChart As String
        Dim IPOOnline As String
        Dim MutualFunds As String
        Dim MyAccount As String
        Dim NSE As String
        Dim NSESymbolList As String
        Dim PLSummary As String
        Dim SEBI As String
        Dim SpanMarginDetails As String
        Dim Wire As String
        Dim ZeroTerminal As String
    End Structure
#End Region

    Enum ReceiverType
        Normal
        Bcast
    End Enum


    Enum ConfirmationType
        SendTo5P
        RMSConfirmation
        ExchConfirmation
        TradeReject
    End Enum

    Enum DataSender
        Web
        TCP
    End Enum

    Public Enum NewGroupWindowType
        ForNewGroup
        ForMappedClient
    End Enum

    Enum ReportWindowType
        TT5
        Odin
    End Enum

    ''' <summary>
    ''' One broadcast quote snapshot for a scrip, identified by Exch, ExchType and Token, the same
    ''' three parts used for the depth key above. Total bid and offer quantities are Int64, while
    ''' the best bid and offer quantities are Integer.
    ''' </summary>
    Structure BcastData
        Public Exch As Char
        Public ExchType As Char
        Public Token As UInteger
        Public LastRate As Double
        Public LastQty As Integer
        Public Time As DateTime

        Public High As Double
        Public Low As Double
        Public Open As Double

        Public Close As Double
        Public AvgRate As Double

        Public BidQty As Integer
        Public BidRate As Double

        Public OffQty As Integer
        Public OffRate As Double

        Public TotalBidQty As Int64
        Public TotalOffQty As Int64

        Public TotalQty As Integer
        Public GetBcast As Boolean
        Public UseInTickList As Boolean
        Public CircuitUpper, CircuitLower As Double
    End Structure

    Enum OrderBuySell

        BUY
        SELL
    End Enum


    Enum OrderWindowType
        TT5
        Odin
    End Enum


    Enum OdinOrderOrTradeWin

        OrderBook
        TradeBook
    End Enum


    ''' <summary>
    ''' Place is 0, Modify 1 and Cancel 2, so Modify and Cancel share their numbers with
    ''' OrderChangeStatus.
    ''' </summary>
    Enum OrderType

        Place
        Modify
        Cancel
    End Enum


    Enum OrderChangeStatus

        ''' <summary>
        ''' Numbering starts at 1, matching the modify (1) and cancel (2) request types of the MF
        ''' report handler.
        ''' </summary>
        Modify = 1
        Cancel = 2
    End Enum


    Enum MarketAnalysis
        ActionWatch
        Week52High
        Week52Low
    End Enum

    ''' <summary>
    ''' Values start at 1, so a variable left at its default of 0 matches no member.
    ''' </summary>
    Enum OpenWindowOption
        Click = 1
        DoubleClick = 2
        AltClick = 3
        AltShiftClick = 4
        AltCtrlClick = 5
        AltShiftCtrlClick = 6

    End Enum

    Enum OpenFormType
        ForgetPasswordForManager
        ChangePassword
        SecurityInfoWind
        HaggingWindow
        ForgetPasswordForClient
    End Enum

    ''' <summary>
    ''' The explicit 3 makes the values 0, 1, 3, 4, 5, 6 and 7; no member has the value 2.
    ''' </summary>
    Enum ReportWinType
        TT5OrderWin
        TT5TradeWin
        TT3NetPosition = 3
        OdinOrderWin
        OdinTradeWin
        OdinIntegNetPosition
        OdinNetPosition

    End Enum

    Public Structure MyIndex

        ''' <summary>
        ''' Index Value
        ''' </summary>
        Public IndexValue As Double
        ''' <summary>
        ''' Index Change
        ''' </summary>
        Public Change As Double
        ''' <summary>
        ''' Index PChange
        ''' </summary>
        Public PChange As Double
        ''' <summary>
        ''' Up Down Flag
        ''' </summary>
        Public UPDownFlag As Byte
    End Structure

End Module
