' Defines the binary message formats exchanged with a trading and mutual-fund server: a numeric
' message-code table, a length-plus-code header, and fixed-layout request, response and record
' structures laid out for the interop marshaler to copy to and from raw bytes. Top-level messages
' start with a MSG_HEADER, whose MsgCd tells a reader which layout follows. Text fields are
' private fixed-size ASCII byte arrays whose SizeConst sets their width on the wire, and public
' string properties pad or cut to that width on write and strip spaces on read. Integer expiry
' dates are kept in network byte order and swapped by their properties, while every other numeric
' field is stored as given.
Imports System.Runtime.InteropServices
Imports System.Net
Imports System.Text

Public Module Custom

#Region "Message Codes Enum"

    ''' <summary>
    ''' Four-byte header: a 16-bit length followed by a 16-bit message code, since MessageCodes is
    ''' backed by UShort. A record that embeds it as its first field can be told apart by reading
    ''' just these four bytes.
    ''' </summary>
    Public Structure MSG_HEADER
        Dim MsgLen As Short
        Dim MsgCd As MessageCodes
    End Structure
    ''' <summary>
    ''' Wider header variant: a 32-bit length, the 16-bit code, then a 16-bit record count, eight
    ''' bytes with no padding. No structure in this module embeds it.
    ''' </summary>
    Public Structure MSG_HEADER2
        Dim MsgLen As Integer
        Dim MsgCd As MessageCodes
        Dim NoOfRecords As Short
    End Structure


    ''' <summary>
    ''' Values are part of the wire format. A member without an explicit value takes the previous
    ''' value plus one, so LoginRequest = 1 runs through TickDataResponse = 29. Inserting or
    ''' reordering a member inside that run renumbers every later implicit member. Value 30 is left
    ''' unassigned before HLS52WeekRequest = 31.
    ''' </summary>
    Enum MessageCodes As UShort
        LoginRequest = 1
        LoginResponse
        ScripDetailRequest
        ScripDetailResponse
        ScripMasterRequest
        ScripMasterResponse
        OC_Mcast

        LargeDataRequest
        LargeDataResponse

        MUDTRequest
        MUDTResponse

        OPDTRequest
        OPDTResponse

        HLDTRequest
        HLDTResponse

        ECDTRequest
        ECDTResponse

        EMDTRequest
        EMDTResponse

        HCDTRequest
        HCDTResponse

        AMDTRequest
        AMDTResponse
        MW_F 'Mcast
        Indices

        Request_MBP_Information
        BidOffer

        TickDataRequest
        TickDataResponse

        HLS52WeekRequest = 31
        HLS52WeekResponse = 32

        DtWise52WeekRequest = 33
        DtWise52WeekResponse = 34

        ExchGenMsg = 35

        OI_ScripChangeRequest = 36
        OI_ScripChangeResponse = 37

        PasswordChangeRequest = 38
        PasswordChangeResponse = 39

        MarginInfoRequest = 40
        MarginInfoResponse = 41

        HoldingRequest = 42
        HoldingResponse = 43

        NSECashStatusRequest = 44
        NSECashStatusResponse = 45

        OrdersReportRequest = 46
        OrdersReportResponse = 47

        TradesReportRequest = 48
        TradesReportResponse = 49

        BSECashStatusRequest = 50
        BSECashStatusResponse = 51

        NSEFnoStatusRequest = 52
        NSEFnoStatusResponse = 53

        MappedClientsRequest = 54
        MappedClientsResponse = 55

        BSETouchLine = 56

        DefaultGroupRequest = 57
        GroupHeaderMasterResponse = 58
        GroupMasterResponse = 59
        GroupDetailsResponse = 60

        LogOffRequest = 61
        LogOffResponse = 62

        ExeDownload = 63

        LogRequest = 64
        LogResponse = 65

        WebLinksRequest = 66
        WebLinkResponse = 67

        EODRequest = 68
        EODResponse = 69

        'Broadcast Messages
        Week52High_Bcast = 70
        Week52Low_Bcast = 71
        StartAnalyzerBcast = 72
        StopAnalyzerBcast = 73
        ''' <summary>
        ''' Request and broadcast codes alternate even and odd from 74 to 83, for example
        ''' TopGainerRequest = 76 pairs with TopGainer_Bcast = 77.
        ''' </summary>
        TopTradedRequest = 74
        TopTraded_Bcast = 75
        TopGainerRequest = 76
        TopGainer_Bcast = 77
        TopLoserRequest = 78
        TopLoser_Bcast = 79
        SingleTradedQtyRequest = 80
        SingleTradedQty_Bcast = 81
        SingleTradedValRequest = 82
        SingleTradedVal_Bcast = 83

        HOCallRequest = 84
        HOCallResponse = 85
        LoginRequest2 = 86
        LoginResponse2 = 87

        TickDataNext = 88
        ExeDownloadReq = 89
        ExeDownloadTCPRes = 90
        ExeDownloadNext = 91

        RemoveScripFromBcast = 92

        ZeroTerminalRequest = 93
        ZeroTerminalResponse = 94

        OrderPrepForExchCancelRequest = 95
        OrderPrepForExchCancelResponse = 96

        GeneralError = 97
        TradelineClientConnect = 98
        OrderError = 99

        ''' <summary>
        ''' Declaration order does not follow value order from here on: 177, then 300–303, then
        ''' 200–210, then 100–153. A VB enum accepts duplicate values without error, so each new
        ''' explicit value has to be checked against the whole list.
        ''' </summary>
        MarketStatus = 177
        MW_BO1 = 300

        ClientConnectionType = 301
        InvalidSession = 302
        BO1_COM = 303

        ActivityLogResponse = 200
        SetPLMOnRequest = 201
        SetBindingOnRequest = 202
        SetPLMOffRequest = 203
        SetBindingOffRequest = 204
        KilledByExch = 205
        StartStopAutoOrders = 206


        OrderDataNext = 207
        TradeDataNext = 208

        ActivityLog2Response = 209
        BunchBcastData = 210

        '100's
        OrderPlaceRequest = 100
        ''' <summary>
        ''' The tens digit picks the operation: 100 place, 110 modify, 120 cancel, and 130, 140, 150
        ''' the ExPl place, modify and cancel.
        ''' </summary>
        OrderModifyRequest = 110
        OrderCancelRequest = 120
        OrderExPlPlaceRequest = 130
        OrderExPlModifyRequest = 140
        OrderExPlCancelRequest = 150

        ''' <summary>
        ''' The units digit picks the stage: 0 request, 1 received, 2 RMS, 3 sent to exchange. For
        ''' example, OrderCancelRMS is 120 + 2 = 122, and OrderExPlModifySentToExch is 140 + 3 =
        ''' 143.
        ''' </summary>
        OrderPlaceRecvBy5p = 101
        OrderModifyRecvBy5p = 111
        OrderCancelRecvBy5p = 121
        OrderExPlPlaceRecvBy5p = 131
        OrderExPlModifyRecvBy5p = 141
        OrderExPlCancelRecvBy5p = 151

        OrderPlaceRMS = 102
        OrderModifyRMS = 112
        OrderCancelRMS = 122
        OrderExPlPlaceRMS = 132
        OrderExPlModifyRMS = 142
        OrderExPlCancelRMS = 152

        OrderPlaceSentToExch = 103
        OrderModifySentToExch = 113
        OrderCancelSentToExch = 123
        OrderExPlPlaceSentToExch = 133
        OrderExPlModifySentToExch = 143
        OrderExPlCancelSentToExch = 153

        ''' <summary>
        ''' Exchange-side stages are fixed individually and have no arithmetic link to the 100–153
        ''' grid, so they can only be matched by exact value.
        ''' </summary>
        OrderPlaceRecvByExch = 2001
        OrderModifyRecvByExch = 2041
        OrderCancelRecvByExch = 2071
        OrderExPlPlaceRecvByExch = 4001
        OrderExPlCancelRecvByExch = 4009

        OrderPlaceExchConf = 2073
        OrderModifyExchConf = 2074
        OrderCancelExchConf = 2075
        OrderExPlPlaceExchConf = 4002
        OrderExPlModifyExchConf = 4007
        OrderExPlCancelExchConf = 4010

        OrderPlaceExchReject = 2231
        OrderModifyExchReject = 2042
        OrderCancelExchReject = 2072

        OrderExchFreeze = 2170

        TradeStopLossTriggred = 2212
        TradeConf = 2222

        ''' <summary>
        ''' Control codes sit at 31000 and above, inside the UShort range of 0–65535. Values
        ''' 31005–31007 are unassigned.
        ''' </summary>
        Ctrl_SENT2EXCH = 31000
        Ctrl_IMLConnected = 31001
        Ctrl_IMLDisConnected = 31002
        Ctrl_NSEOrderCH2EC = 31003
        Ctrl_BSEOrderCH2EC = 31004
        HeartBeet = 31008

    End Enum

#End Region

#Region "Mutual Fund Structures"

    ''' <summary>
    ''' Reply with two one-byte selectors after the header, followed by four ASCII slots of 75, 75,
    ''' 10 and 10 bytes.
    ''' </summary>
    Structure ScripMasterResponse
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        ''' <summary>
        ''' U1 marshals each enum as a single byte, matching its Byte backing type.
        ''' </summary>
        <MarshalAs(UnmanagedType.U1)> Dim Exchange As ExchangeEnum
        <MarshalAs(UnmanagedType.U1)> Dim ExchangeType As ExchangeTypeEnum
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=75)> Private pURILocal() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=75)> Private pURIPublic() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pUserID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pPassword() As Byte
        ''' <summary>
        ''' Reads decode the bytes and trim spaces from both ends. Until the setter or unmarshaling
        ''' has filled the array it is Nothing, and GetString then throws ArgumentNullException.
        ''' </summary>
        Property URILocal() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pURILocal))
            End Get
            Set(ByVal Value As String)
                ' Padding to one past the width makes the string longer than 75 characters, so
                ' Remove(75) always has something to cut and leaves exactly 75. ASCII encoding
                ' gives one byte per character, so the array length equals SizeConst, and any
                ' non-ASCII character becomes "?". For example, "abc" becomes "abc" plus 72
                ' spaces, and an 80-character value loses its last 5 characters. A Nothing value
                ' throws at PadRight.
                Value = Value.PadRight(76).Remove(75)
                Me.pURILocal = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property URIPublic() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pURIPublic))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(76).Remove(75)
                Me.pURIPublic = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property UserID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pUserID))
            End Get
            Set(ByVal Value As String)
                ' Same scheme at width 10: pad to 11, keep 10. A 12-character value keeps only its
                ' first 10 characters.
                Value = Value.PadRight(11).Remove(10)
                Me.pUserID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property Password() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pPassword))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pPassword = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Byte-backed so a value fits a one-byte field. NONE = 0 is also what an unset field of this
    ''' type holds.
    ''' </summary>
    Enum ClientConnectionTypes As Byte
        NONE = 0
        InternetLocal = 1
        InternetPublic = 2
        VSAT = 3
    End Enum

#End Region

#Region "Structures"

    ''' <summary>
    ''' Scrip record with no message header. Under default sequential layout each numeric field is
    ''' aligned to its own size, so ScripCode starts at offset 4 after the two byte fields and two
    ''' padding bytes.
    ''' </summary>
    Structure NewlyAddScrips
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim ScripCode As UInteger
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        ''' <summary>
        ''' Holds the date in network byte order. Only the ExpiryDate property converts it.
        ''' </summary>
        Private pExpiryDate As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pCPType() As Byte
        Dim StrikeRate As Integer
        Dim TradeForTrade As Byte
        Dim WireCat As Byte
        Dim MktLog As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=60)> Private pFullName() As Byte
        Dim TickSize As Short
        Property ScripName() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                Me.pScripName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property Series() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pSeries))
            End Get
            Set(ByVal Value As String)
                ' Width 2: pad to 3, keep 2, so "EQX" is stored as "EQ" and "B" as "B ".
                Value = Value.PadRight(3).Remove(2)
                Me.pSeries = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property ExpiryDate() As Integer
            Get
                ' NetworkToHostOrder reverses the four bytes on a little-endian host and is its
                ' own inverse, so the same call serves both get and set. For example, setting 1
                ' stores 16777216 (0x01000000) on such a host, which places bytes 00 00 00 01 in
                ' the field.
                Return IPAddress.NetworkToHostOrder(Me.pExpiryDate)
            End Get
            Set(ByVal Value As Integer)
                Me.pExpiryDate = IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property
        Property CPType() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pCPType))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                Me.pCPType = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property FullName() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pFullName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(61).Remove(60)
                Me.pFullName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Implicit numbering gives Database = 2 and InvalidSegment = 3, so a new member added anywhere
    ''' but the end renumbers the ones after it.
    ''' </summary>
    Enum ErrorCodes As UShort
        'Exchange Errors
        Login = 1
        Database
        InvalidSegment
    End Enum

    ''' <summary>
    ''' All = 0 is also the default, so an Exchange field never set reads as All.
    ''' </summary>
    Enum ExchangeEnum As Byte
        All = 0
        NSE
        BSE
    End Enum

    ''' <summary>
    ''' Header-only request: MsgLen and MsgCd are its entire content.
    ''' </summary>
    Structure DefaultGroupRequest
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
    End Structure

    ''' <summary>
    ''' Same numbering as ExchangeEnum: All = 0, Cash = 1, FO = 2.
    ''' </summary>
    Enum ExchangeTypeEnum As Byte
        All = 0
        Cash
        FO
    End Enum
    ''' <summary>
    ''' Header plus a 32-bit scrip code. ScripCode falls at offset 4, already four-byte aligned, so
    ''' no padding appears.
    ''' </summary>
    Structure OI_ScripChangeRequest
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim ScripCode As UInteger
    End Structure


    ''' <summary>
    ''' ExchType follows ScripCode at offset 8. Default layout then rounds the total of 9 bytes up
    ''' to 12, a multiple of the four-byte alignment.
    ''' </summary>
    Structure RequestMBPInfo
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim ScripCode As UInteger
        Dim ExchType As Byte
    End Structure

    ''' <summary>
    ''' Header-only request, like DefaultGroupRequest.
    ''' </summary>
    Structure ExeDownload
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
    End Structure
    ''' <summary>
    ''' One 1024-byte chunk of a transfer plus a completion flag. Pack:=2 caps alignment at two
    ''' bytes, and the flag lands at offset 1028, right after the data.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Structure ExeDownloadTCP
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=1024)> Dim Data() As Byte
        Dim DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' The ByValArray always reserves all 50 HLDT_Data slots, whether or not they hold data.
    ''' NoOfRecords is a separate count field.
    ''' </summary>
    Structure HLDT_Download
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Dim Data() As HLDT_Data
        Dim DownloadComplete As Byte
    End Structure
    ''' <summary>
    ''' Three 32-bit values, 12 bytes, with no padding needed.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Structure HLDT_Data
        Dim Token As UInteger
        Dim HighRate As UInteger
        Dim LowRate As UInteger
    End Structure

    ''' <summary>
    ''' Only five slots per message, since each EMDT_Data carries a 239-byte text field.
    ''' </summary>
    Structure EMDT_Download
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=5)> Dim Data() As EMDT_Data
        Dim DownloadComplete As Byte
    End Structure
    ''' <summary>
    ''' Pack:=2 lets MsgDt start at offset 2, right after the two byte fields, instead of being
    ''' pushed to a wider boundary.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Structure EMDT_Data
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim MsgDt As Date
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=239)> Private pExchMsg() As Byte
        Property ExchMsg() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pExchMsg))
            End Get
            Set(ByVal Value As String)
                ' Width 239: pad to 240, keep the first 239.
                Value = Value.PadRight(240).Remove(239)
                Me.pExchMsg = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' ExchOpen has no MarshalAs, so it marshals as a four-byte Win32 BOOL, not a single byte.
    ''' </summary>
    Structure MarketStatusResponse
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim ExchOpen As Boolean
        Dim UserID As Short
    End Structure

    ''' <summary>
    ''' With no explicit Pack, fields align to their own size. Token starts at offset 8, not 6, and
    ''' after RemainingVol ends at 52, ExchOrderID is moved to offset 56 by four padding bytes.
    ''' </summary>
    Structure CommonTrade
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        Dim BuySell As Short
        Dim FillQty As Integer
        Dim FillPrice As Integer
        Dim OriginalVol As Integer
        Dim RemainingVol As Integer
        Dim ExchOrderID As Long
        Dim ExchTradeID As Integer
        Dim ExchTradeTime As Integer

        Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pSymbol = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property Series() As String
            Get
                ' Unlike the other getters, this one does not trim, so a series set as "B" reads
                ' back as "B " with its padding space.
                Return (System.Text.Encoding.ASCII.GetString(Me.pSeries))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                Me.pSeries = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure


    ''' <summary>
    ''' Every field is a byte or byte array, so Pack:=2 adds nothing: 1 + 50 + 100 = 151 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Structure WebLinkResponse_Data
        Dim MenuID As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pMenuName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=100)> Private pURL() As Byte
        Property MenuName() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMenuName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pMenuName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property URL() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pURL))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(101).Remove(100)
                pURL = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Fixed batch of 50 WebLinkResponse_Data slots, each reserved in full whatever NoOfRecords
    ''' says.
    ''' </summary>
    Structure WebLinkResponse
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        Dim NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Dim Data() As WebLinkResponse_Data
        Dim DownloadComplete As Byte
	End Structure

	''' <summary>
	''' Header plus a 16-bit day count. Both parts are two-byte aligned, so the record is six bytes.
	''' </summary>
	Structure LogRequest
		<MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
		Dim NoOfdays As Short
	End Structure

#End Region

#Region "OEs"

    ''' <summary>
    ''' Order request with text slots of 10, 10, 50, 2, 6 and 10 bytes. Its ScripName slot is 50
    ''' wide, while NewlyAddScrips uses 40, so a name copied from here into that record keeps only
    ''' its first 40 characters.
    ''' </summary>
    Structure OrderEntryRequest
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Dim Exch As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pScripName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=6)> Private pInstrumentName() As Byte
        ''' <summary>
        ''' The text and byte fields before this field end at offset 83, so default alignment
        ''' inserts one padding byte and places it at 84. It is held in network byte order.
        ''' </summary>
        Private pExpiryDate As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequestorCode() As Byte
        Dim BuySell As Short
        Dim Volume As Integer
        Dim Price As Integer

        Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pSymbol = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property ScripName() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                Me.pScripName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property Series() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pSeries))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                Me.pSeries = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property InstrumentName() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pInstrumentName))
            End Get
            Set(ByVal Value As String)
                ' Width 6: pad to 7, keep 6.
                Value = Value.PadRight(7).Remove(6)
                Me.pInstrumentName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property ExpiryDate() As Integer
            Get
                Return IPAddress.NetworkToHostOrder(Me.pExpiryDate)
            End Get
            Set(ByVal Value As Integer)
                Me.pExpiryDate = IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property
        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pOrderRequestorCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pOrderRequestorCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Plain record with no header. Under default layout BrokerOrderID is aligned to offset 4 after
    ''' three padding bytes, and the two UShort IDs follow at 12 and 14.
    ''' </summary>
    Structure OERemark
        Dim ExchType As Byte
        Dim BrokerOrderID As UInteger
        Dim ScripCode As UInteger
        Dim TerminalID As UShort
        Dim OrderRequestorNo As UShort
    End Structure

    ''' <summary>
    ''' Fields fall on natural boundaries: the client code ends at 14, LocalOrderID fills 14–15, and
    ''' BrokerOrderID starts at 16 with no padding.
    ''' </summary>
    Structure CancelPrepForExchRequest
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Dim LocalOrderID As UShort
        Dim BrokerOrderID As UInteger

        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure


#End Region

#Region "Holding"
    ''' <summary>
    ''' Category text plus two unsigned limits. Two padding bytes after the 10-byte text put MaxQty
    ''' at offset 12 and MaxValue at 16.
    ''' </summary>
    Structure MyClientCategory
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pCategory() As Byte
        Dim MaxQty As UInteger
        Dim MaxValue As UInteger

        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pCategory))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pCategory = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure


#End Region

#Region "MappedClients"
    ''' <summary>
    ''' Single 10-byte client code with no header. Its property follows the same pad-to-11, keep-10
    ''' and trim-on-read rules as the other ClientCode properties.
    ''' </summary>
    Structure MappedClients_Data
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
#End Region

#Region "Order Report"

    ''' <summary>
    ''' Report row with no message header, so it carries its own DownloadComplete flag in every row.
    ''' Its four text slots total 10 + 10 + 40 + 20 = 80 bytes before that flag.
    ''' </summary>
    Structure OrdersReportResWeb
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequesterCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pStatus() As Byte
        Dim DownloadComplete As Byte
        Dim BrokerOrderTime As Date
        Dim RequestType As Byte
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim BuySell As Byte
        Dim AtMarket As Byte
        Dim WithSL As Byte
        Dim SLTriggered As Byte
        Dim AfterHours As Byte
        Dim AHProcess As Byte
        Dim ExchOrderId As Long
        Dim BrokerOrderId As UInteger
        Dim ScripCode As Integer
        Dim Qty As Integer
        Dim DisclosedQty As Integer
        Dim TradedQty As Integer
        Dim PendingQty As Integer
        Dim OldOrderQty As Integer
        Dim ExchOrderTime As Integer
        Dim Rate As Integer
        Dim SLTriggerRate As Integer
        Dim TerminalID As Integer
        Dim DelvIntra As Byte

        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(Me.pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                Me.pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property OrderRequesterCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequesterCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pOrderRequesterCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property ScripName() As String
            Get
                Return Trim(Encoding.ASCII.GetString(Me.pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                Me.pScripName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Property Status() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pStatus))
            End Get
            Set(ByVal Value As String)
                ' Width 20: pad to 21, keep 20. A longer status text is cut at 20 characters.
                Value = Value.PadRight(21).Remove(20)
                pStatus = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

#End Region

End Module
