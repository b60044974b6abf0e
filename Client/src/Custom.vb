' Defines the binary message formats this client sends and receives over the network. MessageCodes
' numbers each message type, and MSG_HEADER (or MSG_HEADER2) opens most messages with a length and
' that code. The structures after it fix each message body field by field for the interop
' marshaller. Text is kept in private fixed-width ASCII byte arrays behind String properties: the
' setters space-fill or cut the value to the declared width, and the getters decode and Trim it.
' The expiry, strike price and CA level fields are stored in network byte order behind properties,
' and every other number stays in host order. Layout comes from field order, the SizeConst widths
' and, where declared, Pack:=2, so adding, moving or resizing a field shifts every later offset on
' the wire.
Option Explicit On
Imports System.Runtime.InteropServices

''' <summary>
''' Merges with the Partial Public Module Custom in Custom.2.vb, so ClientType and DealerMaster are
''' members of this same module. As module members, every type here can be used without
''' qualification anywhere in the project.
''' </summary>
Public Module Custom
    ''' <summary>
    ''' Declared as UShort, so every code must fit in 0–65535 and travels in two bytes. Listing
    ''' order is not numeric: EODResponse is 69 although it sits among the 20s, and 30 is not used.
    ''' No member is 0, so a zero-filled header matches no named code.
    ''' </summary>
    Public Enum MessageCodes As UShort
        ''' <summary>
        ''' Because the enum is UShort-backed, any number can be stored in a MessageCodes field. A
        ''' header that arrives with a code missing from this list, such as 30, still unmarshals; it
        ''' keeps that number and simply matches no member in a Select Case. Many requests are
        ''' followed by their response at the next number (1 and 2, 40 and 41, 66 and 67), but the
        ''' pattern breaks in several places, so look each code up here rather than adding one to a
        ''' request.
        ''' </summary>
        LoginRequest = 1
        LoginResponse = 2
        ScripDetailRequest = 3
        ScripDetailResponse = 4
        ScripMasterRequest = 5
        ScripMasterResponse = 6
        OC_Mcast = 7
        LargeDataRequest = 8
        LargeDataResponse = 9
        MUDTRequest = 10
        MUDTResponse = 11
        OPDTRequest = 12
        OPDTResponse = 13
        HLDTRequest = 14
        HLDTResponse = 15
        ECDTRequest = 16
        ECDTResponse = 17
        EMDTRequest = 18
        EMDTResponse = 19
        HCDTRequest = 20
        HCDTResponse = 21
        AMDTRequest = 22
        AMDTResponse = 23
        ''' <summary>
        ''' MW_F and the other single codes up to 27 (Indices, Request_MBP_Information, BidOffer)
        ''' have no paired response code next to them.
        ''' </summary>
        MW_F = 24 'Market wise fast
        Indices = 25
        Request_MBP_Information = 26
        BidOffer = 27
        TickDataRequest = 28
        TickDataResponse = 29
        ''' <summary>
        ''' EODRequest, its matching request, is 68, directly below this value, so the pair reads 68
        ''' and 69 even though the two are listed far apart.
        ''' </summary>
        EODResponse = 69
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
        ''' <summary>
        ''' From 70 to 83 the request and broadcast codes alternate in pairs. TopGainerRequest is 76
        ''' and TopGainer_Bcast is 77, so each broadcast is its request plus one.
        ''' </summary>
        Week52High_Bcast = 70
        Week52Low_Bcast = 71
        StartAnalyzerBcast = 72
        StopAnalyzerBcast = 73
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
        ''' <summary>
        ''' A second login pair at 86 and 87, separate from LoginRequest 1 and LoginResponse 2. A
        ''' handler written for code 2 does not receive code 87.
        ''' </summary>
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
        ''' Order codes step by 10 per action: place 100, modify 110, cancel 120, and 130, 140 and
        ''' 150 for the ExPl forms. Each stage adds a fixed offset: 1 for RecvBy5p, 2 for RMS and 3
        ''' for SentToExch. For example, OrderCancelRMS is 120 + 2 = 122.
        ''' </summary>
        OrderPlaceRequest = 100
        OrderModifyRequest = 110
        OrderCancelRequest = 120
        OrderExPlPlaceRequest = 130
        OrderExPlModifyRequest = 140
        OrderExPlCancelRequest = 150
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
        ''' These four-digit codes do not follow the +1/+2/+3 stage scheme above. Treat each one as
        ''' a fixed value rather than deriving it.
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
        ''' The 200 to 210 block does not overlap the order stage codes, which stop at 153 in the
        ''' hundreds, nor the four-digit exchange codes above 2000.
        ''' </summary>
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
        ''' <summary>
        ''' The 300s hold four codes, 300 to 303, and share no number with the order or log blocks.
        ''' </summary>
        MW_BO1 = 300
        ClientConnectionType = 301
        InvalidSession = 302
        BO1_COM = 303
        ''' <summary>
        ''' The control codes run from 31000 to 31004, and HeartBeat is 31008. All are below 32768,
        ''' so they stay positive even if the two code bytes are read as a signed Short.
        ''' </summary>
        Ctrl_SENT2EXCH = 31000
        Ctrl_IMLConnected = 31001
        Ctrl_IMLDisConnected = 31002
        Ctrl_NSEOrderCH2EC = 31003
        Ctrl_BSEOrderCH2EC = 31004
        HeartBeat = 31008
        ''' <summary>
        ''' Another fixed value that sits outside every numbered block in this enum.
        ''' </summary>
        ExchangestatusReponseMCX = 18182
        ''' <summary>
        ''' 177 lies between the order stage codes (100 to 153) and the 200 block. A range test such
        ''' as 100 to 199 for order codes would therefore also catch MarketStatus.
        ''' </summary>
        MarketStatus = 177
    End Enum

    ''' <summary>
    ''' Marshals as 4 bytes: a 2-byte signed length, then the 2-byte code. Because MsgLen is a
    ''' Short, it cannot express a length above 32767.
    ''' </summary>
    Public Structure MSG_HEADER
        ''' <summary>
        ''' Offsets 0 and 1. The largest array-bearing reply in this module, LogResponse, marshals
        ''' to 12408 bytes including this header, which is well below the 32767 ceiling.
        ''' </summary>
        Public MsgLen As Short
        ''' <summary>
        ''' Offsets 2 and 3. Both header fields are two bytes wide, so no padding occurs inside the
        ''' header. An embedding structure's next field starts at offset 4 unless it needs wider
        ''' alignment: a Double, Long or Date under default packing moves to offset 8.
        ''' </summary>
        Public MsgCd As MessageCodes
    End Structure

    ''' <summary>
    ''' A 4-byte length, the 2-byte code and a 2-byte record count. With default alignment these
    ''' make 4 + 2 + 2 = 8 bytes.
    ''' </summary>
    Public Structure MSG_HEADER2
        ''' <summary>
        ''' An Integer length lifts the 32767 ceiling of MSG_HEADER to 2147483647. It also makes
        ''' MsgLen 4-byte aligned, so this header is 8 bytes, not 4, and anything built on it is
        ''' laid out differently from the MSG_HEADER structures.
        ''' </summary>
        Public MsgLen As Integer
        Public MsgCd As MessageCodes
        ''' <summary>
        ''' A Short, so at most 32767 records can be announced, and a negative value is
        ''' representable.
        ''' </summary>
        Public NoOfRecords As Short
    End Structure

    ''' <summary>
    ''' Byte-backed, so ConnectionType takes one byte on the wire. NONE is 0, which is what an unset
    ''' field reads as.
    ''' </summary>
    Public Enum ClientConnectionTypes As Byte
        ''' <summary>
        ''' A fresh ClientLoginRequestEnc or ClientConnectionTypeReply therefore reports NONE until
        ''' ConnectionType is assigned.
        ''' </summary>
        NONE = 0
        InternetLocal = 1
        InternetPublic = 2
        VSAT = 3
    End Enum

    ''' <summary>
    ''' UShort, two bytes in GeneralError. No member is 0.
    ''' </summary>
    Public Enum ErrorCodes As UShort
        Login = 1
        Database = 2
        InvalidSegment = 3
    End Enum

    ''' <summary>
    ''' Byte-backed, matching the U1 marshalling on the Exchange fields. All is 0, which is the
    ''' value of an unassigned field.
    ''' </summary>
    Public Enum ExchangeEnum As Byte
        All = 0
        NSE = 1
        BSE = 2
    End Enum

    ''' <summary>
    ''' Byte-backed like ExchangeEnum, with All at 0. A zero-filled ExchangeType reads as All rather
    ''' than Cash or FO.
    ''' </summary>
    Public Enum ExchangeTypeEnum As Byte
        All = 0
        Cash = 1
        FO = 2
    End Enum

    ''' <summary>
    ''' Short-backed, so it takes two bytes. Day is 0, so an order whose validity was never set
    ''' reads as Day.
    ''' </summary>
    Public Enum OrderValidity As Short
        Day = 0
        GTD = 1
        GTC = 2
        IOC = 3
        EOS = 4
    End Enum

    ''' <summary>
    ''' The values are not contiguous (1, 2, 5, 8–11) and none is 0. A zero-filled MarketType is
    ''' therefore not one of these members.
    ''' </summary>
    Public Enum MarketStatusType As Short
        NormalMarket = 1
        SpecialMarket = 2
        PostCloseMarket = 5
        AuctionBuyInMarket = 8
        AuctionSellInMarket = 9
        TradingBuyInMarket = 10
        TradingSellInMarket = 11
    End Enum

    ''' <summary>
    ''' Field order is wire order. Every field is a byte or a byte array, so no alignment padding
    ''' occurs and the block marshals as 10+12+15+15+15+20+20+12+1+10+1 = 131 bytes.
    ''' </summary>
    Public Structure ClientLoginRequestEnc
        ''' <summary>
        ''' Offsets follow from the widths: pClientCode 0–9, pPassword 10–21, pLocalIP 22–36,
        ''' pPublicIP 37–51, pHDSerialNumber 52–66, pMACAddress 67–86, pMachineID 87–106 and
        ''' pVersionNo 107–118. Every field before RequestNo is a byte array, so changing any
        ''' SizeConst moves all later offsets by the same amount.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> Private pPassword() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=15)> Private pLocalIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=15)> Private pPublicIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=15)> Private pHDSerialNumber() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> Private pMACAddress() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)> Private pMachineID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> Private pVersionNo() As Byte
        ''' <summary>
        ''' RequestNo sits between VersionNo and pMy2PIN. Moving it shifts the offset of every later
        ''' field.
        ''' </summary>
        Public RequestNo As Byte
        ''' <summary>
        ''' Occupies offsets 120–129, directly after RequestNo at 119. ConnectionType then takes the
        ''' last byte, offset 130.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> Private pMy2PIN() As Byte
        'Public ConnectionType would be "Internet Based" or "VSAT" or "NA";
        Public ConnectionType As ClientConnectionTypes

        ''' <summary>
        ''' Assigning Nothing throws NullReferenceException, because the setter calls PadRight on
        ''' the value. An empty string is accepted and goes out as ten spaces. The same holds for
        ''' every setter in this module.
        ''' </summary>
        Public Property ClientCode() As String
            Get
                ' Trim removes the padding spaces added by the setter, and any leading spaces too,
                ' so a read does not always return the exact string that was written. It strips
                ' spaces only; zero bytes from the sender stay in the result. pClientCode is
                ' Nothing in a new structure, so read this only after the field is set or
                ' unmarshalled.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                ' PadRight(11) makes the string at least 11 characters long, so the index given to
                ' Remove(10) always lies inside it. The result is exactly 10 characters. "AB123"
                ' becomes "AB123" plus five spaces, and a 14-character code loses its last four
                ' characters. Every setter in this module built as PadRight(n + 1).Remove(n)
                ' follows the same rule for its own width n.
                Value = Value.PadRight(11).Remove(10)
                ' ASCII encoding gives one byte per character and turns anything outside ASCII
                ' into '?'. The array therefore keeps the 10 elements declared by SizeConst for
                ' pClientCode.
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Password() As String
            Get
                ' If pPassword is still Nothing, as in a new structure, GetString throws
                ' ArgumentNullException. Only MACAddress and MachineID in this structure guard
                ' against that.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pPassword))
            End Get
            Set(ByVal Value As String)
                ' A 12-character field. Longer passwords are cut without error, and shorter ones
                ' are space-filled: "secret" goes out as "secret" followed by six spaces.
                Value = Value.PadRight(13).Remove(12)
                pPassword = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Fifteen characters is exactly the longest dotted IPv4 text, such as 255.255.255.255. A
        ''' longer address, for example IPv6 text, is cut to its first 15 characters.
        ''' </summary>
        Public Property LocalIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pLocalIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)

            End Set
        End Property

        ''' <summary>
        ''' The same 15-character rule as LocalIP. The two addresses sit next to each other at
        ''' offsets 22–36 and 37–51.
        ''' </summary>
        Public Property PublicIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pPublicIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property HDSerialNumber() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pHDSerialNumber))
            End Get
            Set(ByVal Value As String)
                ' A serial number longer than 15 characters keeps only its first 15, so two
                ' serials that differ only after that point become identical on the wire.
                Value = Value.PadRight(16).Remove(15)
                pHDSerialNumber = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property MACAddress() As String
            Get
                ' With MachineID, the getters here that accept an unset array. A new structure
                ' returns "" here instead of passing Nothing to GetString.
                If pMACAddress Is Nothing Then Return ""
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMACAddress))
            End Get
            Set(ByVal Value As String)
                ' Twenty characters takes the 17-character colon-separated MAC form
                ' AA:BB:CC:DD:EE:FF with three spaces to spare.
                Value = Value.PadRight(21).Remove(20)
                pMACAddress = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property MachineID() As String
            Get
                ' Filled only on a 32-bit system (frmLoginNew.btnLogin_Click), so it may be unset.
                If pMachineID Is Nothing Then Return ""
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMachineID))
            End Get
            Set(ByVal Value As String)
                ' Twenty characters here, while ClientPasswordChangeRequest cuts MachineID to 12.
                ' The same identifier can therefore reach the two messages with different lengths.
                Value = Value.PadRight(21).Remove(20)
                pMachineID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property VersionNo() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pVersionNo))

            End Get
            Set(ByVal Value As String)
                ' Version text longer than 12 characters is cut. Two versions that differ only
                ' beyond the twelfth character look the same in this field.
                Value = Value.PadRight(13).Remove(12)
                pVersionNo = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property


        Public Property sMy2PIN() As String
            Get
                ' A PIN that held spaces at either end is returned without them, because Trim
                ' strips both ends.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMy2PIN))
            End Get
            Set(ByVal Value As String)
                ' Same 10-character rule as ClientCode: the PIN is space-filled or cut to 10.
                Value = Value.PadRight(11).Remove(10)
                pMy2PIN = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' MsgHeader is 4 bytes and Data is 144, so the wrapper marshals as 148 bytes with Data
    ''' starting at offset 4. 144 is 13 bytes more than the 131 bytes ClientLoginRequestEnc marshals
    ''' to, so a block of that structure fits with room left.
    ''' </summary>
    Public Structure ClientLoginRequestWraper
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' Data always takes 144 bytes after the header, whatever part of it is meaningful. The
        ''' array must have that many elements when the structure is marshalled.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=144)> Public Data() As Byte
    End Structure

    ''' <summary>
    ''' Under default packing the Doubles give the structure 8-byte alignment. Success is at 4,
    ''' pServerDt at 8, pLastLogin 16–65, the TCP IPs 66–95, TCPBCastPort 96, pUDPBcastIP 98–112,
    ''' UDPBCastPort 114, the interactive IPs 116–145, InteractivePort 146, ClientType 148, pMsg
    ''' 150–199, the two UIntegers 200 and 204, pCleareDt 208, the eight single-byte flags 216–223
    ''' and pOTPCredentialID 224–238. The 239 bytes are padded to 240.
    ''' </summary>
    Public Structure ClientLoginResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         ''  2
        ''' <summary>
        ''' One byte at offset 4. Offsets 5–7 are padding, because the Double that follows must
        ''' start on an 8-byte boundary.
        ''' </summary>
        <MarshalAs(UnmanagedType.I1)> Public Success As Byte        ''  1
        ''' <summary>
        ''' A Double holding an OLE Automation date value. Use ServerDt, which converts it with
        ''' Date.FromOADate and Date.ToOADate, rather than reading the number directly.
        ''' </summary>
        Private pServerDt As Double            '   8 Date of the server i.e. prev day's date (OLE date, as a Date field marshals)
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pLastLogin As Byte() ''  50 Last Logged In Time
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pTCPBcastLocalIP() As Byte        ''  15
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pTCPBcastPublicIP() As Byte        ''  15
        ''' <summary>
        ''' Offsets 96–97. The two 15-byte IP fields before it end at 95, so no padding is needed.
        ''' </summary>
        Public TCPBCastPort As UShort                     ''  2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pUDPBcastIP() As Byte              ''  15 no need now
        ''' <summary>
        ''' pUDPBcastIP ends at offset 112, so this UShort is moved to 114, leaving one padding byte
        ''' at 113.
        ''' </summary>
        Public UDPBCastPort As UShort                     ''  2    no need now
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pInteractiveLocalIP() As Byte      ''  15
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pInteractivePublicIP() As Byte      ''  15
        Public InteractivePort As UShort                  ''  2
        ''' <summary>
        ''' A UShort at offset 148 holding the numeric client type. ClientType in Custom.2.vb is a
        ''' separate Integer enum, so a comparison needs a conversion.
        ''' </summary>
        Public ClientType As UShort                       ''  2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pMsg() As Byte                      ''  50
        ''' <summary>
        ''' Offset 200. The 50-byte pMsg ends at 199, so this field is already 4-byte aligned.
        ''' </summary>
        Public LastPasswordModify As UInteger             ''  4
        Public LastAccessedTime As UInteger               ''  4
        ''' <summary>
        ''' Offset 208, right after LastAccessedTime at 204–207. Read it through CleareDt.
        ''' </summary>
        Private pCleareDt As Double                    '   8
        Public VersionChanged As Byte                     ''  1
        Public IsPLMDefined As Byte                       ''  1
        Public IsPLM As Byte                              ''  1
        Public IsIDBound As Byte                          ''  1
        Public IsIDBound2 As Byte                         ''  1 
        ''' <summary>
        ''' A value of 3 has both bits set.
        ''' </summary>
        Public PLMsAllowed As Byte                        ''  1 '// CASH / FO /BOTH - bit0 = CASH / bit1 = FO
        ''' <summary>
        ''' BulkOrderAllowed and RunningAuthorization close the run of eight flag bytes at 216–223,
        ''' which keeps pOTPCredentialID at 224.
        ''' </summary>
        Public BulkOrderAllowed As Byte                   ''  1
        Public RunningAuthorization As Byte               ''  1
        ''' <summary>
        ''' Offsets 224–238. After it the structure is padded by one byte, to 240.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pOTPCredentialID() As Byte          ''  15
        Public Property ServerDt() As Date
            Get
                ' A zero pServerDt decodes to the OLE base date instead of failing. A received
                ' double outside the range FromOADate accepts throws ArgumentException.
                Return Date.FromOADate(pServerDt)
            End Get
            Set(ByVal Value As Date)
                ' ToOADate keeps only millisecond precision. Reading the value back through
                ' FromOADate gives a Date whose Kind is Unspecified, whatever Kind was assigned.
                pServerDt = Value.ToOADate
            End Set
        End Property
        Public Property CleareDt() As Date
            Get
                Return Date.FromOADate(pCleareDt)
            End Get
            Set(ByVal Value As Date)
                pCleareDt = Value.ToOADate
            End Set
        End Property
        Public Property LastLogin() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pLastLogin))
            End Get
            Set(ByVal Value As String)
                ' Fifty characters. Text of exactly 50 characters fills the field with no space
                ' after it.
                Value = Value.PadRight(51).Remove(50)
                pLastLogin = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property TCPBcastLocalIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pTCPBcastLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pTCPBcastLocalIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property TCPBcastPublicIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pTCPBcastPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pTCPBcastPublicIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property UDPBcastIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pUDPBcastIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pUDPBcastIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property InteractiveLocalIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pInteractiveLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pInteractiveLocalIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property InteractivePublicIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pInteractivePublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pInteractivePublicIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Msg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                ' Fifty characters, the same width as Msg in ClientPasswordChangeResponse and
                ' ClientLogOffResponse.
                Value = Value.PadRight(51).Remove(50)
                pMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property OTPCredentialID() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOTPCredentialID))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' The 4-byte header plus 112 bytes of Data makes 116. 112 is one byte more than the 111 bytes
    ''' ClientPasswordChangeRequest marshals to.
    ''' </summary>
    Public Structure ClientPasswordChangeRequestWraper
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' Data always takes 112 bytes after the header.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=112)> Public Data() As Byte
    End Structure

    ''' <summary>
    ''' All single bytes, no padding: 10+12+12+15+15+15+20+12 = 111 bytes.
    ''' </summary>
    Public Structure ClientPasswordChangeRequest
        ''' <summary>
        ''' Offsets: pClientCode 0–9, pOldPassword 10–21, pNewPassword 22–33, pLocalIP 34–48,
        ''' pPublicIP 49–63, pHDSerialNumber 64–78, pMACAddress 79–98 and pMachineID 99–110.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=12)> Private pOldPassword() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=12)> Private pNewPassword() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pLocalIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pPublicIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pHDSerialNumber() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=20)> Private pMACAddress() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=12)> Private pMachineID() As Byte


        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property OldPassword() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOldPassword))
            End Get
            Set(ByVal Value As String)
                ' Old and new passwords are both cut or space-filled to 12 characters, the same
                ' width as Password in ClientLoginRequestEnc.
                Value = Value.PadRight(13).Remove(12)
                pOldPassword = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property NewPassword() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pNewPassword))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(13).Remove(12)
                pNewPassword = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property LocalIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pLocalIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property PublicIP() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pPublicIP = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property HDSerialNumber() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pHDSerialNumber))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pHDSerialNumber = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property MACAddress() As String
            Get
                ' Unlike the getter in ClientLoginRequestEnc, this one has no Nothing check.
                ' Reading it on a new structure throws ArgumentNullException.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMACAddress))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pMACAddress = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property MachineID() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMachineID))
            End Get
            Set(ByVal Value As String)
                ' Cut to 12 characters here, not the 20 used by ClientLoginRequestEnc. A MachineID
                ' longer than 12 arrives shortened in this request.
                Value = Value.PadRight(13).Remove(12)
                pMachineID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Success sits at offset 4 and pMsg at 5–54. The 55 bytes are padded to 56, because the header
    ''' gives the structure 2-byte alignment.
    ''' </summary>
    Public Structure ClientPasswordChangeResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Success As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pMsg() As Byte
        Public Property Msg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Two 15-character fields, 30 bytes with no padding and no header.
    ''' </summary>
    Public Structure OTPValidation
        ''' <summary>
        ''' pOTPCredentialID takes offsets 0–14 and pOTPCredentialCode 15–29. Both are byte arrays,
        ''' so the structure aligns to one byte and arrays of it pack back to back.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pOTPCredentialID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pOTPCredentialCode() As Byte

        Public Property OTPCredentialID() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOTPCredentialID))
            End Get
            Set(ByVal Value As String)
                ' The same 15-character width as OTPCredentialID in ClientLoginResponse, so an ID
                ' read from that reply fits here unchanged.
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OTPCredentialCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOTPCredentialCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure
    ''' <summary>
    ''' Marked Serializable as well as marshalled. Binary serialization stores the private byte
    ''' arrays, not the string properties.
    ''' </summary>
    <Serializable()> Public Structure ScripDetails
        ''' <summary>
        ''' Offsets 0–3. Exchange and ExchangeType follow at 4 and 5, pSeries at 6–7, pSymbol at
        ''' 8–17, and the five flag bytes at 18–22. One padding byte at 23 aligns MasterUpdatedOn to
        ''' 24, then Open 28, PreviousClose 32, High 36 and Low 40, for 44 bytes in total.
        ''' </summary>
        Public ScripCode As Integer          ''  4
        <MarshalAs(UnmanagedType.U1)> Public Exchange As ExchangeEnum ''  1
        <MarshalAs(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum ''      1
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pSeries() As Byte ''       2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pSymbol() As Byte ''      10
        <MarshalAs(UnmanagedType.U1)> Public Category As Byte ''      1
        <MarshalAs(UnmanagedType.U1)> Public HairCut As Byte ''      1 '   p4 - on 23 Apr 2009 - since from p5 we use 4 line concept both the sides
        <MarshalAs(UnmanagedType.U1)> Public AllowedInMaster As Byte ''       1 0/off 1/On
        <MarshalAs(UnmanagedType.U1)> Public AllowedToTrade As Byte ''      1 0/off 1/On
        <MarshalAs(UnmanagedType.U1)> Public TradeToTrade As Byte ''      1 0/off 1/On
        ''' <summary>
        ''' Offset 24, after the single padding byte that follows TradeToTrade at 22.
        ''' </summary>
        Public MasterUpdatedOn As UInteger   '30420 sec of the day
        Public Open As UInteger              ''  4
        Public PreviousClose As UInteger     ''  4
        Public High As UInteger              ''  4
        Public Low As UInteger               ''  4 
        ''' <summary>
        ''' The setter here only pads and never cuts, unlike the Remove-based setters. The array has
        ''' exactly the two bytes SizeConst declares only when the value is at most two characters
        ''' long.
        ''' </summary>
        Public Property Series() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSeries))
            End Get
            Set(ByVal Value As String)
                ' PadRight fills a one-letter series out to two characters.
                pSeries = System.Text.ASCIIEncoding.ASCII.GetBytes(Value.PadRight(2))
            End Set
        End Property
        ''' <summary>
        ''' Like Series, this setter does not cut. A value of up to 10 characters gives exactly 10
        ''' bytes, and a longer one gives as many bytes as it has characters.
        ''' </summary>
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                ' PadRight fills a short symbol out to 10 characters.
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value.PadRight(10))
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' A header, a count, a fixed 100-slot array and a completion flag.
    ''' </summary>
    Public Structure ScripDetailRequest
        ''' <summary>
        ''' Offsets: MsgHeader 0–3, NoOfScrips 4–5, then two padding bytes so the 4-byte-aligned
        ''' entries start at 8. The 800 bytes of entries run to 807, DownloadComplete is at 808, and
        ''' the total is padded to 812.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfScrips As Short ''  2
        ''' <summary>
        ''' Always 100 entries on the wire. NoOfScrips is a separate value that the marshaller does
        ''' not read.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Public ScripMktDetails() As IndividualScripDetailsReq
        ''' <summary>
        ''' Offset 808, followed by three padding bytes, because the entry array gives the structure
        ''' 4-byte alignment.
        ''' </summary>
        Public DownloadComplete As Byte ''  1
    End Structure

    ''' <summary>
    ''' Default alignment puts Token at offset 4, leaving two padding bytes after ExchType. Each
    ''' entry is 8 bytes, so ScripDetailRequest's 100 entries take 800.
    ''' </summary>
    Public Structure IndividualScripDetailsReq
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
    End Structure

    ''' <summary>
    ''' ScripDetails aligns to 4, so ScripData starts right after the header at offset 4. The whole
    ''' reply is 4 + 44 = 48 bytes.
    ''' </summary>
    Public Structure ScripDetailResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.Struct)> Public ScripData As ScripDetails
    End Structure

    ''' <summary>
    ''' Header plus two single bytes, 6 bytes, with Exchange at 4 and ExchangeType at 5.
    ''' </summary>
    Public Structure ScripMasterRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.U1)> Public Exchange As ExchangeEnum
        <MarshalAs(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum
    End Structure

    ''' <summary>
    ''' Two 75-character URIs followed by 10-character user and password fields.
    ''' </summary>
    Public Structure ScripMasterResponse
        ''' <summary>
        ''' Offsets: Exchange 4, ExchangeType 5, pURILocal 6–80, pURIPublic 81–155, pUserID 156–165
        ''' and pPassword 166–175, for 176 bytes with no padding.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.U1)> Public Exchange As ExchangeEnum
        <MarshalAs(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=75)> Private pURILocal() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=75)> Private pURIPublic() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pUserID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pPassword() As Byte

        Public Property URILocal() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pURILocal))
            End Get
            Set(ByVal Value As String)
                ' A URI longer than 75 characters is cut silently, which gives a different address
                ' rather than an error.
                Value = Value.PadRight(76).Remove(75)
                pURILocal = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property URIPublic() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pURIPublic))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(76).Remove(75)
                pURIPublic = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property UserID() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pUserID))

            End Get
            Set(ByVal Value As String)
                ' Ten characters, two fewer than the Password field of the login request.
                Value = Value.PadRight(11).Remove(10)
                pUserID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Password() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pPassword))
            End Get
            Set(ByVal Value As String)
                ' Ten characters. A 12-character password that fits the login request would be cut
                ' here.
                Value = Value.PadRight(11).Remove(10)
                pPassword = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Pack:=2 caps alignment at 2 bytes, so MsgDt starts at offset 2, straight after the two
    ''' exchange bytes. The fields add up to 1+1+8+239 = 249, and the record is padded to 250.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure EMDT_Data
        Public Exch As Byte
        Public ExchType As Byte
        ''' <summary>
        ''' With Pack:=2 this 8-byte OLE DATE sits at offset 2. Under default packing it would move
        ''' to 8 and shift pExchMsg by six bytes.
        ''' </summary>
        Public MsgDt As Date            '   8
        ''' <summary>
        ''' Offsets 10–248. One trailing padding byte brings each record to 250, so EMDT_Download's
        ''' five records take 1250 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=239)> Private pExchMsg() As Byte

        Public Property ExchMsg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pExchMsg))
            End Get
            Set(ByVal Value As String)
                ' The width is 239, one short of 240. "x" goes out as "x" followed by 238 spaces.
                Value = Value.PadRight(240).Remove(239)
                pExchMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Under default alignment Token lands at offset 8. ExchOrderID, a Long, is aligned to offset
    ''' 56, leaving four padding bytes after RemainingVol. The structure totals 72 bytes.
    ''' </summary>
    Public Structure CommonTrade
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         '  2

        Public Exch As Byte
        Public ExchType As Byte
        Public Token As Integer
        ''' <summary>
        ''' pSymbol takes 12–21, pClientCode 22–31 and pSeries 32–33, straight after Token at 8–11.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pSymbol() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pSeries() As Byte

        ''' <summary>
        ''' Offsets 34–35. FillQty then starts at 36 with no padding.
        ''' </summary>
        Public BuySell As Short
        Public FillQty As Integer
        Public FillPrice As Integer
        Public OriginalVol As Integer
        Public RemainingVol As Integer
        ''' <summary>
        ''' Offset 56. RemainingVol ends at 51, so offsets 52–55 are padding.
        ''' </summary>
        Public ExchOrderID As Long
        Public ExchTradeID As Integer
        Public ExchTradeTime As Integer
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(11).Remove(10)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Series() As String
            Get
                ' This getter does not Trim. A one-letter series set as B comes back as B followed
                ' by a space, while the other Series getters in this module return B.
                Return System.Text.ASCIIEncoding.ASCII.GetString(pSeries)
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pSeries = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ' For BseCash
    Public Structure BCTradeMsg
        ''' <summary>
        ''' Exch and ExchType sit at offsets 4 and 5, directly after the header. Where TradeData
        ''' starts depends on the alignment of its own type.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         '  2
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAs(UnmanagedType.Struct)> Public TradeData As Client.InteractiveBSE.Trade_Data
        Public OriginalQty As UInteger
        Public RemainingQty As UInteger
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pSymbol() As Byte
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Offsets: pClientCode 4–13, LocalOrderID 14–15, BrokerOrderID 16–19, then four padding bytes
    ''' so the ULong ExchOrderID sits at 24–31. Status is 32–33, ExchType 34, Exch 35, pMsg 36–135
    ''' and Time 136–139. The 8-byte alignment pads the total to 144.
    ''' </summary>
    Public Structure BrokerOrderConfirmation
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER  '  2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public LocalOrderID As UShort '2
        Public BrokerOrderID As UInteger '4
        Public ExchOrderID As ULong '8
        Public Status As Short    ''0/1/2/4   '   2
        ''' <summary>
        ''' ExchType comes before Exch here, the reverse of most structures in this module. Copy the
        ''' two values by name, not by position.
        ''' </summary>
        Public ExchType As Byte
        Public Exch As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Private pMsg() As Byte
        Public Time As UInteger
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Msg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                ' A hundred characters, twice the width of Msg in ClientLoginResponse. A longer
                ' message is cut.
                Value = Value.PadRight(101).Remove(100)
                pMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        
    End Structure

    ''' <summary>
    ''' Field order is wire order. Network-order fields (expiry, strike, CA level) sit among
    ''' host-order ones, so reorder nothing without the matching layout change on the other side.
    ''' </summary>
    Public Structure OrderEntryRequest
        ''' <summary>
        ''' Offsets: MsgHeader 0–3, Exch 4, pSymbol 5–14, pScripName 15–64, pSeries 65–66 and
        ''' pInstrumentName 67–72. Three padding bytes at 73–75 then align pExpiryDate to 76,
        ''' followed by pStrikePrice 80–83.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte '1
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pSymbol() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pScripName() As Byte '50
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pSeries() As Byte '2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=6)> Private pInstrumentName() As Byte '6
        ''' <summary>
        ''' Holds the value in network byte order. Write it only through ExpiryDate: assigning this
        ''' field directly skips the swap, and reading it directly gives the swapped number.
        ''' </summary>
        Private pExpiryDate As Integer  '4 - localized on 27 feb 2008 as byte swaping was failing in android platform
        ''' <summary>
        ''' Network byte order, like pExpiryDate; use the StrikePrice property.
        ''' </summary>
        Private pStrikePrice As Integer  '4 - localized on 27 feb 2008 as byte swaping was failing in android platform
        ''' <summary>
        ''' Offsets 84–85. pCALevel follows at 86–87, which leaves ExchOrderNumber already on an
        ''' 8-byte boundary at 88.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pOptionType() As Byte '2
        ''' <summary>
        ''' Network byte order in two bytes; use the CALevel property.
        ''' </summary>
        Private pCALevel As Short             '2 - localized on 27 feb 2008 as byte swaping was failing in android platform
        ''' <summary>
        ''' Offsets 88–95. pClientCode follows at 96–105 and pOrderRequestorCode at 106–115.
        ''' </summary>
        Public ExchOrderNumber As Long   '8
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pOrderRequestorCode() As Byte '10

        ''' <summary>
        ''' Offsets 116–117. DisclosedVol moves to 120, leaving two padding bytes.
        ''' </summary>
        Public BuySell As Short             '2
        ''' <summary>
        ''' Offset 120. The Integers that follow run in steps of four through LastModified at
        ''' 148–151.
        ''' </summary>
        Public DisclosedVol As Integer      '4
        Public DisclosedVolRemaining As Integer '4
        Public TotalVolRemaining As Integer     '4
        Public Volume As Integer            ' 4
        Public Price As Integer             '4
        Public TriggerPrice As Integer      '4
        Public EntryDateTime As Integer     '4
        Public LastModified As Integer         '4
        <MarshalAs(UnmanagedType.Struct)> Public Order_Flag As Client.Interactive.ST_ORDER_FLAGS ' 2
        <MarshalAs(UnmanagedType.Struct)> Public Order_Flag_FNO As Client.InteractiveFNO.ST_ORDER_FLAGS_FNO ' 2
        <MarshalAs(UnmanagedType.Struct)> Public OERemarks As OERemark
        Public OldOrderVolume As Integer   '4
        Public OldTradedQty As Integer      '4
        Public OldOrderNumber As Long   '8 
        Public AfterHrs As Byte             '1
        Public LocalOrderID As UShort    ' 2
        ''' <summary>
        ''' An 8-byte OLE DATE under default packing, so it is aligned to a multiple of 8, and
        ''' padding may come before it.
        ''' </summary>
        Public LocalOrderDt As Date    '   8
        Public ExerciseType As Byte                 '  1
        ''' <summary>
        ''' A Boolean field without a MarshalAs attribute marshals as a 4-byte Win32 BOOL, not one
        ''' byte. This applies to every Boolean field below it in this structure.
        ''' </summary>
        Public AtMarket As Boolean
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean
        Public HasOrderTypeChange As Boolean
        Public IsIntraDay As Boolean
        ''' <summary>
        ''' Each Boolean before it marshals as four bytes aligned to 4. After these 10 bytes, two
        ''' padding bytes come before SLTriggered.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pALIASCode() As Byte '10
        Public SLTriggered As Boolean
        ''' <summary>
        ''' Twenty-five bytes, the widest identifier in this structure.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=25)> Private pUniqueOrderID() As Byte '25


        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                ' Fifty characters. The reports in this module (OrdersReportResWebEquity,
                ' TradesReportResWeb) carry scrip names in only 40.
                Value = Value.PadRight(51).Remove(50)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Series() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSeries))

            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pSeries = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property InstrumentName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pInstrumentName))
            End Get
            Set(ByVal Value As String)
                ' Six characters. A seven-character value loses its last character with no error.
                Value = Value.PadRight(7).Remove(6)
                pInstrumentName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ExpiryDate() As Integer
            Get
                ' NetworkToHostOrder is its own inverse, so the getter turns the big-endian value
                ' held in pExpiryDate back into a host-order number. In this structure only
                ' ExpiryDate, StrikePrice and CALevel are byte-swapped. Every other numeric field
                ' goes out in host order.
                Return System.Net.IPAddress.NetworkToHostOrder(pExpiryDate) ' as byte swaping was failing in android platform
            End Get
            Set(ByVal Value As Integer)
                ' In the setter it does the same work as HostToNetworkOrder. On a little-endian
                ' machine an expiry of 1 is stored as &H01000000 (16777216), so its bytes reach
                ' the wire as 00 00 00 01. On a big-endian host both calls leave the value
                ' unchanged.
                pExpiryDate = System.Net.IPAddress.NetworkToHostOrder(Value) ' as byte swaping was failing in android platform
            End Set
        End Property
        Public Property StrikePrice() As Integer
            Get
                ' Same round trip as ExpiryDate. A strike of 256 (&H100) is held as &H00010000
                ' (65536) on a little-endian host.
                Return System.Net.IPAddress.NetworkToHostOrder(pStrikePrice) ' as byte swaping was failing in android platform
            End Get
            Set(ByVal Value As Integer)
                ' The strike goes out in network order while Price and TriggerPrice in the same
                ' structure stay in host order. Set prices through their fields and the strike
                ' only through StrikePrice.
                pStrikePrice = System.Net.IPAddress.NetworkToHostOrder(Value)  ' as byte swaping was failing in android platform
            End Set
        End Property
        Public Property OptionType() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOptionType))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pOptionType = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property CALevel() As Short
            Get
                ' The Short overload swaps two bytes only. A CALevel of 1 is held as &H0100 (256)
                ' on a little-endian host.
                Return System.Net.IPAddress.NetworkToHostOrder(pCALevel) ' as byte swaping was failing in android platform
            End Get
            Set(ByVal Value As Short)
                ' The Short overload keeps the sign bits together: -1 (&HFFFF) is the same in both
                ' byte orders.
                pCALevel = System.Net.IPAddress.NetworkToHostOrder(Value) ' as byte swaping was failing in android platform
            End Set
        End Property

        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pOrderRequestorCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ALIASCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pALIASCode))
            End Get
            Set(ByVal Value As String)
                ' The same 10-character width as ClientCode and OrderRequestorCode.
                Value = Value.PadRight(11).Remove(10)
                pALIASCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property UniqueOrderID() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal Value As String)
                ' Cut to 25 characters. Two IDs that differ only after position 25 go out
                ' identical.
                Value = Value.PadRight(26).Remove(25)
                pUniqueOrderID = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure
    ''' <summary>
    ''' Like OrderEntryRequest, but only ExpiryDate is byte-swapped, and validity travels as the
    ''' OrderValidity enum together with GTDDate.
    ''' </summary>
    Public Structure OrderEntryRequestForCommodity
        ''' <summary>
        ''' Offsets: MsgHeader 0–3, Exch 4, ExchType 5, two padding bytes, BrokerOrderID 8–11,
        ''' ScripCode 12–15, TerminalID 16–17 and LocalOrderID 18–19.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER            ''  2
        Public Exch As Byte                       ''  1
        Public ExchType As Byte                   ''  1
        Public BrokerOrderID As UInteger      '4
        Public ScripCode As UInteger               '4
        Public TerminalID As UShort            '2
        Public LocalOrderID As UShort                 '    2
        ''' <summary>
        ''' An OLE DATE aligned to offset 24, leaving 20–23 as padding. pSymbol follows at 32–41,
        ''' pInstrumentName at 42–47 and pExpiryDate at 48–51.
        ''' </summary>
        Public LocalOrderDt As Date       '       8
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pSymbol() As Byte             ''  10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=6)> Private pInstrumentName() As Byte      ''  6
        ''' <summary>
        ''' Network byte order; read and write it through ExpiryDate.
        ''' </summary>
        Private pExpiryDate As Integer  '4 - localized on 27 feb 2008 as byte swaping was failing in android platform
        ''' <summary>
        ''' Offset 56, after four padding bytes at 52–55. The client and requestor codes follow at
        ''' 64–73 and 74–83.
        ''' </summary>
        Public ExchOrderNumber As Long   '8'
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte             ''  10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pOrderRequestorCode() As Byte     ''  10
        ''' <summary>
        ''' Offsets 84–85. Two padding bytes put DisclosedVol at 88, and the Integers then run to
        ''' OldTradedQty at 120–123.
        ''' </summary>
        Public BuySell As Short             '2
        Public DisclosedVol As Integer      '4
        Public TotalVolRemaining As Integer     '4
        Public Volume As Integer            ''  4
        Public Price As Integer             ''  4
        Public TriggerPrice As Integer      ''  4
        Public EntryDateTime As Integer     ''  4
        Public LastModified1 As Integer       ''  4
        Public OldOrderVolume As Integer   ''  4
        Public OldTradedQty As Integer      ''  4
        ''' <summary>
        ''' Offset 128, after four padding bytes at 124–127. The five Booleans that follow take
        ''' 136–155 at four bytes each.
        ''' </summary>
        Public OldOrderNumber As Long   ''  8 
        ''' <summary>
        ''' Each of these Boolean fields has no MarshalAs attribute, so each marshals as a 4-byte
        ''' BOOL by default.
        ''' </summary>
        Public IsAfterHrs As Boolean                 ''  1
        Public IsAtMarket As Boolean                 ''  1
        Public IsSL As Boolean
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean
        ''' <summary>
        ''' Offset 156, straight after IsDuplicateOrder at 152–155. OrderValidty follows at 160–161.
        ''' </summary>
        Public LotSize As Integer
        ''' <summary>
        ''' Two bytes. A new structure reads as Day (0).
        ''' </summary>
        Public OrderValidty As OrderValidity
        ''' <summary>
        ''' An OLE DATE aligned to 168, so 162–167 are padding. IsSLTriggered takes 176–179, and the
        ''' 8-byte alignment pads the total to 184.
        ''' </summary>
        Public GTDDate As Date
        Public IsSLTriggered As Boolean
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property InstrumentName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pInstrumentName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(7).Remove(6)
                pInstrumentName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ExpiryDate() As Integer
            Get
                ' Only ExpiryDate is swapped in the commodity order. ScripCode, prices and volumes
                ' are written in host order.
                Return System.Net.IPAddress.NetworkToHostOrder(pExpiryDate) ' as byte swaping was failing in android platform
            End Get
            Set(ByVal Value As Integer)
                pExpiryDate = System.Net.IPAddress.NetworkToHostOrder(Value) ' as byte swaping was failing in android platform
            End Set
        End Property
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pOrderRequestorCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure
    ''' <summary>
    ''' Header plus a 10-byte code, 14 bytes with pClientCode at 4–13.
    ''' </summary>
    Public Structure MarginInfoRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         ''  2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Fourteen signed 4-byte amounts follow the client code. Being signed, any of them can carry a
    ''' negative value.
    ''' </summary>
    Public Structure MarginInfoResponse
        ''' <summary>
        ''' pClientCode takes 4–13, and two padding bytes put Lb at 16. The fourteen Integers run to
        ''' 71, so the reply is 72 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         '  2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public Lb As Integer              '4
        Public UnclChq As Integer         ' 4
        Public Undlv As Integer           '4
        Public NDDebit As Integer         '4
        Public OptionsMtoMLoss As Integer '4  
        Public ALB As Integer             '4
        Public Receipts As Integer        '4
        Public Payments As Integer        '4
        Public Adhoc As Integer           '4
        Public PDHV As Integer            '4
        Public GrossMargin As Integer          '4
        Public Mgn4Position As Integer    '4
        Public Mgn4PendOrd As Integer   '4
        Public AvailableMargin As Integer      '4
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Default alignment applies: ScripCode moves to offset 12 after the 10-byte code and Exch, and
    ''' Qty moves to offset 68. The record is 72 bytes in all.
    ''' </summary>
    Public Structure HoldingResponseComm
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public Exch As Byte
        Public ScripCode As UInteger
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pScripName() As Byte
        Public Qty As Integer
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)

                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))

            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' pClientCode takes 0–9, and two padding bytes align BseCode to 12. NseCode, BodQty, QtySold
    ''' and BuyMargin follow at 16, 20, 24 and 28, for 32 bytes.
    ''' </summary>
    Public Structure HoldingResponse
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public BseCode As UInteger
        Public NseCode As UInteger
        Public BodQty As Integer
        Public QtySold As Integer
        Public BuyMargin As Integer

        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)

                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property


    End Structure

  
    ''' <summary>
    ''' pClientCode takes 4–13, and two padding bytes align StartExchTime to 16. EndExchTime is at
    ''' 20–23, for 24 bytes.
    ''' </summary>
    Public Structure OrdersTradesReportRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte '10
        Public StartExchTime As Integer    '4
        Public EndExchTime As Integer      '4
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' The four text fields take offsets 0–79 and DownloadComplete 80. This record has no
    ''' MsgHeader, so its offsets start at 0.
    ''' </summary>
    Public Structure OrdersReportResWebEquity
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pOrderRequesterCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pScripName() As Byte '40
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=20)> Private pStatus() As Byte '20
        Public DownloadComplete As Byte '1
        ''' <summary>
        ''' An OLE DATE aligned to 88, leaving seven padding bytes at 81–87. The nine flag bytes
        ''' from RequestType take 96–104.
        ''' </summary>
        Public BrokerOrderTime As Date
        Public RequestType As Byte
        Public Exch As Byte
        Public ExchType As Byte
        Public BuySell As Byte
        Public AtMarket As Byte
        Public WithSL As Byte
        Public SLTriggered As Byte
        Public AfterHours As Byte
        Public AHProcess As Byte
        ''' <summary>
        ''' Offset 112, after seven padding bytes at 105–111. The Integers that follow run from
        ''' BrokerOrderId at 120 to TerminalID at 160–163.
        ''' </summary>
        Public ExchOrderId As Long
        Public BrokerOrderId As UInteger
        Public ScripCode As Integer
        Public Qty As Integer
        Public DisclosedQty As Integer
        Public TradedQty As Integer
        Public PendingQty As Integer
        Public OldOrderQty As Integer
        Public ExchOrderTime As Integer
        Public Rate As Integer
        Public SLTriggerRate As Integer
        Public TerminalID As Integer
        ''' <summary>
        ''' Offset 164. Three padding bytes bring the record to 168, a multiple of its 8-byte
        ''' alignment.
        ''' </summary>
        Public DelvIntra As Byte
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OrderRequesterCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOrderRequesterCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pOrderRequesterCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Status() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pStatus))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pStatus = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' The same fields as OrdersReportResWebEquity, with OrderValidity and OrderValidUpto added at
    ''' the end.
    ''' </summary>
    Public Structure OrdersReportResWebComm
        ''' <summary>
        ''' Offsets 0 to 164 are identical to OrdersReportResWebEquity, so code that reads only
        ''' those fields can treat the two alike. The two records still differ in size: 168 and 176
        ''' bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pOrderRequesterCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pScripName() As Byte '40
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=20)> Private pStatus() As Byte '20
        Public DownloadComplete As Byte
        Public BrokerOrderTime As Date
        Public RequestType As Byte '1
        Public Exch As Byte '1
        Public ExchType As Byte '1    
        Public BuySell As Byte  '1 
        Public AtMarket As Byte '1
        Public WithSL As Byte '1
        Public SLTriggered As Byte
        Public AfterHours As Byte
        Public AHProcess As Byte
        Public ExchOrderId As Long '8
        Public BrokerOrderId As UInteger '4
        Public ScripCode As Integer '4
        Public Qty As Integer '4
        Public DisclosedQty As Integer '4
        Public TradedQty As Integer '4
        Public PendingQty As Integer '4
        Public OldOrderQty As Integer '4
        Public ExchOrderTime As Integer '4
        Public Rate As Integer
        Public SLTriggerRate As Integer '4
        Public TerminalID As Integer '4
        Public DelvIntra As Byte
        ''' <summary>
        ''' A plain Short, not the OrderValidity enum.
        ''' </summary>
        Public OrderValidity As Short 'new 20110722
        ''' <summary>
        ''' OrderValidity takes 166–167, after one padding byte at 165. This OLE DATE then aligns to
        ''' 168, for 176 bytes in total.
        ''' </summary>
        Public OrderValidUpto As Date 'new 20110722 
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OrderRequesterCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOrderRequesterCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pOrderRequesterCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Status() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pStatus))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pStatus = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' pClientCode takes 0–9 and pScripName 10–49. Six padding bytes put ExchangeOrderID at 56.
    ''' Exch, ExchType and BuySell sit at 64–66, and ScripCode is aligned to 68.
    ''' </summary>
    Public Structure TradesReportResWeb

        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte     ' 10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pScripName() As Byte     ' 40
        Public ExchangeOrderID As Long                 ' 8
        Public Exch As Byte                     ' 1
        Public ExchType As Byte                 ' 1
        Public BuySell As Byte
        Public ScripCode As Integer
        Public Qty As Integer
        Public OrgQty As Integer
        Public PendingQty As Integer
        Public ExchangeTradeID As Integer
        Public ExchangeTradeTime As Integer            ' 4
        Public Rate As Integer                         ' 4
        ''' <summary>
        ''' Offsets 96–97, after Rate at 92–95. Six trailing padding bytes bring the record to 104.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pTradeType() As Byte      ' 2
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property TradeType() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pTradeType))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pTradeType = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Ten bytes with 1-byte alignment, so consecutive client codes lie back to back in a buffer
    ''' with no gaps.
    ''' </summary>
    Public Structure MappedClients_Data
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' ScripCode takes 0–3 and pSymbol 4–53. Two padding bytes put TotalQty at 56 and Rate at 60.
    ''' HairCut is at 64–65, BseUnlQty at 68 and BseUnlValue at 72, for 80 bytes.
    ''' </summary>
    Public Structure Bodrahvtt
        Public ScripCode As Integer ' 4
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pSymbol() As Byte  ''50
        Public TotalQty As Integer   '4
        Public Rate As Integer   '4
        Public HairCut As Short   '2
        Public BseUnlQty As Integer   '4
        Public BseUnlValue As Long  '8

        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' With Pack:=2 the 4-byte HeaderID plus 45 name bytes make 49, padded to 50.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure GroupHeaderMaster_Data
        Public HeaderID As UInteger
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=45)> Private pHeaderName() As Byte
        Public Property HeaderName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pHeaderName))
            End Get
            Set(ByVal Value As String)
                ' Forty-five characters. This is narrower than GroupName in GroupMaster_Data,
                ' which takes 50.
                Value = Value.PadRight(46).Remove(45)
                pHeaderName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' 4 + 50 = 54 bytes per record with Pack:=2.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure GroupMaster_Data
        Public HeaderID As UInteger
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pGroupName() As Byte
        Public Property GroupName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pGroupName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pGroupName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' The 30-byte name comes first, so ScripCode starts at offset 30 under Pack:=2. The record is
    ''' 34 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure GroupDetails_Data
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=30)> Private pGroupName() As Byte
        Public ScripCode As UInteger
        Public Property GroupName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pGroupName))
            End Get
            Set(ByVal Value As String)
                ' Only 30 characters, while GroupMaster_Data keeps 50. A name longer than 30 is
                ' shortened in this record.
                Value = Value.PadRight(31).Remove(30)
                pGroupName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' 8 + 20 + 20 + 200 = 248 bytes. LogResponse's 50 slots take 12400 bytes, still within the
    ''' Short range of MsgLen.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure LogResponse_Data
        ''' <summary>
        ''' With Pack:=2 the record aligns to 2. Each of LogResponse's 50 slots therefore starts 248
        ''' bytes after the previous one, with no extra gap.
        ''' </summary>
        Public LogTime As Date
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=20)> Private pClassName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=20)> Private pProcName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=200)> Private pLogMsg() As Byte
        Public Property ClassName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClassName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pClassName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ProcName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pProcName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pProcName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property LogMsg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pLogMsg))
            End Get
            Set(ByVal Value As String)
                ' Two hundred characters. A longer log message keeps its first 200.
                Value = Value.PadRight(201).Remove(200)
                pLogMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Pack:=2 is declared, but every field is a byte or a byte array, so there is no padding: 1 +
    ''' 50 + 100 = 151 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure WebLinkResponse_Data
        ''' <summary>
        ''' MenuID at 0, pMenuName at 1–50 and pURL at 51–150. The record aligns to one byte, so
        ''' WebLinkResponse's slots are 151 bytes apart.
        ''' </summary>
        Public MenuID As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pMenuName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Private pURL() As Byte
        Public Property MenuName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMenuName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pMenuName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property URL() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pURL))
            End Get
            Set(ByVal Value As String)
                ' A hundred characters. A longer URL is cut and then points somewhere else, with
                ' no error raised.
                Value = Value.PadRight(101).Remove(100)
                pURL = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Same body as HOCallsResponceTCP but with no message header.
    ''' </summary>
    Public Structure HOCallsResponceWEB
        ''' <summary>
        ''' MsgDT takes 0–7, ExchType 8, pCallMsg 9–262 and IsPopUp 263, for 264 bytes.
        ''' </summary>
        Public MsgDT As Date '   8
        Public ExchType As Byte '1
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=254)> Private pCallMsg() As Byte
        Public IsPopUp As Byte '1
        Public Property CallMsg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pCallMsg))
            End Get
            Set(ByVal Value As String)
                ' 254 characters. A longer call message loses its end.
                Value = Value.PadRight(255).Remove(254)
                pCallMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' MsgDT is aligned to offset 8, not 4, so four padding bytes follow the header. Every body
    ''' field sits 8 bytes further on than in HOCallsResponceWEB, with IsPopUp at 271 and a total of
    ''' 272.
    ''' </summary>
    Public Structure HOCallsResponceTCP
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER 'Size: 2
        Public MsgDT As Date '   8
        Public ExchType As Byte '1
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=254)> Private pCallMsg() As Byte
        Public IsPopUp As Byte '1
        Public Property CallMsg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pCallMsg))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(255).Remove(254)
                pCallMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' ErrNo takes offsets 4–5, pClientCode 6–15 and pMsg 16–115, for 116 bytes with no padding.
    ''' </summary>
    Public Structure GeneralError
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER    '' 2
        Public ErrNo As ErrorCodes
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte     ''  10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Private pMsg() As Byte '       100
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Msg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(101).Remove(100)
                pMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Header plus a 10-byte code, 14 bytes.
    ''' </summary>
    Public Structure TradelineClientConnect
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '        2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte            '10
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' pClientCode takes 4–13, LocalOrderID 14–15 and BrokerOrderID 16–19, for 20 bytes.
    ''' </summary>
    Public Structure CancelPrepForExchRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte             ''  10
        Public LocalOrderID As UShort                ''  2
        Public BrokerOrderID As UInteger             ''  4
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Only fields shape the marshalled layout. Declaring the property first does not move
    ''' pCategory, which is still the first 10 bytes, followed by MaxQty and MaxValue.
    ''' </summary>
    Public Structure MyClientCategory
        Public Property Category() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pCategory = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' Offsets 0–9. Two padding bytes align MaxQty to 12, and MaxValue to 16, for 20 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pCategory() As Byte
        Public MaxQty As UInteger
        Public MaxValue As UInteger
    End Structure

    ''' <summary>
    ''' Exch and ExchType take 0–1, and two padding bytes put ScripCode at 4. pScripName takes 8–47
    ''' and pSeries 48–49. pExpiryDate is aligned to 52, pCPType takes 56–57 and StrikeRate is
    ''' aligned to 60. The bytes, MktLog and pFullName run to 127, and TickSize at 128 ends a record
    ''' padded to 132.
    ''' </summary>
    Public Structure NewlyAddScrips
        Public Exch As Byte
        Public ExchType As Byte
        Public ScripCode As UInteger
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pScripName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pSeries() As Byte '2
        Private pExpiryDate As Integer   ' localised on 27 feb 2008
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pCPType() As Byte
        Public StrikeRate As Integer
        Public TradeForTrade As Byte
        Public WireCat As Byte
        Public MktLog As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=60)> Private pFullName() As Byte
        Public TickSize As Short
        Public Property ScripName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pScripName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Series() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSeries))

            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pSeries = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ExpiryDate() As Integer
            Get
                ' Swapped like the order structures. StrikeRate in this structure is a plain
                ' host-order field, unlike StrikePrice in OrderEntryRequest.
                Return System.Net.IPAddress.NetworkToHostOrder(pExpiryDate)  ' localized on 27 feb 2008
            End Get
            Set(ByVal Value As Integer)
                pExpiryDate = System.Net.IPAddress.NetworkToHostOrder(Value)   ' localized on 27 feb 2008
            End Set
        End Property
        Public Property CPType() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pCPType))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pCPType = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property FullName() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pFullName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(61).Remove(60)
                pFullName = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure


    ' ForMarketStatusMessage 


    Public Structure MarketStatus
        ''' <summary>
        ''' MsgHeader has no MarshalAs attribute. A structure field is embedded by default anyway,
        ''' so the layout is the same as with Struct.
        ''' </summary>
        Public MsgHeader As MSG_HEADER
        ''' <summary>
        ''' MktStatusCode takes 4–5 and MktType 6–7, then pStatus 8–107, for 108 bytes. MktType is a
        ''' plain Short, not MarketStatusType.
        ''' </summary>
        Public MktStatusCode As Short
        Public MktType As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Private pStatus() As Byte
        Public Property Status() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pStatus))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(101).Remove(100)
                pStatus = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' MarketType is the Short-backed enum, two bytes. MsgOpenClose is cut or space-filled to 150
    ''' characters.
    ''' </summary>
    Public Structure MarketStatusResponseComm
        ''' <summary>
        ''' Exch takes offset 4. The 4-byte ExchOpen is aligned to 8, MarketType is at 12–13 and
        ''' pMsgOpenClose at 14–163, for 164 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte '1       
        ''' <summary>
        ''' Boolean with no MarshalAs attribute, so it marshals as a 4-byte BOOL between Exch and
        ''' MarketType.
        ''' </summary>
        Public ExchOpen As Boolean   '1
        Public MarketType As MarketStatusType '2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=150)> Private pMsgOpenClose() As Byte '150
        Public Property MsgOpenClose() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsgOpenClose))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(151).Remove(150)
                pMsgOpenClose = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Category takes 0, BuyMargin 4, GrossExpForBuy 8–15, SellMargin 16 and GrossExpForSell 24–31,
    ''' for 32 bytes, with padding at 1–3 and 20–23.
    ''' </summary>
    Public Structure AvailableMargin
        Public Category As Byte  '1
        Public BuyMargin As Integer  '4
        Public GrossExpForBuy As Long '8
        Public SellMargin As Integer '4
        Public GrossExpForSell As Long '8

    End Structure
    ' Trade msg for BseCm
    Public Structure CashExchTradeMsg
        ''' <summary>
        ''' Exch and ExchType sit at 4 and 5. Where TradeData starts depends on the alignment of its
        ''' own type.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte '1
        Public ExchType As Byte '1
        <MarshalAs(UnmanagedType.Struct)> Public TradeData As Client.Interactive.MS_TRADE_CONFIRM
    End Structure


    ''' <summary>
    ''' The same fields as FullTickData, without Exch and ExchType but behind a header. With Pack:=2
    ''' that is 4 + 9×4 + 2 + 6×4 = 66 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure CashNSE_Full_Record
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Token As UInteger
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public TotalQty As UInteger
        Public High As UInteger
        Public Low As UInteger
        Public OpenRate As UInteger
        Public PClose As UInteger
        Public AvgRate As UInteger
        ''' <summary>
        ''' A UShort, so it holds 0–65535 only.
        ''' </summary>
        Public Time As UShort
        ''' <summary>
        ''' Pack:=2 lets BidQty follow the two-byte Time at 40–41 at offset 42. Under default
        ''' packing it would move to 44.
        ''' </summary>
        Public BidQty As UInteger
        Public BidRate As UInteger
        Public OffQty As UInteger
        Public OffRate As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger
    End Structure

    ''' <summary>
    ''' A one-byte ConnectionType at offset 4, padded to 6 bytes by the header's 2-byte alignment.
    ''' </summary>
    Public Structure ClientConnectionTypeReply
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ConnectionType As ClientConnectionTypes 'Type of connection "Internet Based" or "VSAT"

    End Structure

    ''' <summary>
    ''' Only the header, 4 bytes. MsgLen for this message is the header's own size.
    ''' </summary>
    Public Structure DefaultGroupRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
    End Structure

    Public Structure ClientLogOffRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ' LogOff response
    Public Structure ClientLogOffResponse
        ''' <summary>
        ''' Status takes offsets 4–5 and pMsg 6–55, for 56 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Status As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pMsg() As Byte
        Public Property Msg() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pMsg = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' The array elements align to 2, so Data starts at offset 6, right after NoOfRecords. The 2500
    ''' data bytes run to 2505, DownloadComplete sits at 2506, and the total is padded to 2508.
    ''' </summary>
    Public Structure GroupHeaderMaster
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        ''' <summary>
        ''' Fifty 50-byte slots always go out, whatever NoOfRecords holds.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As GroupHeaderMaster_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' Data starts at 6 with 50 records of 54 bytes, 2700 bytes. DownloadComplete at 2706 gives
    ''' 2708 after padding.
    ''' </summary>
    Public Structure GroupMaster
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As GroupMaster_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' Data starts at 6 with 50 records of 34 bytes, 1700 bytes. DownloadComplete at 1706 gives
    ''' 1708 after padding.
    ''' </summary>
    Public Structure GroupDetails
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As GroupDetails_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' Header plus a Short day count, 6 bytes.
    ''' </summary>
    Public Structure LogRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfdays As Short
    End Structure

    ''' <summary>
    ''' Data starts at 6 and runs 12400 bytes, DownloadComplete sits at 12406, and the whole reply
    ''' is 12408 bytes.
    ''' </summary>
    Public Structure LogResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As LogResponse_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' The records align to one byte, so Data starts at 6. Fifty records of 151 bytes end at 7555,
    ''' and DownloadComplete at 7556 gives 7558 after padding.
    ''' </summary>
    Public Structure WebLinkResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As WebLinkResponse_Data
        Public DownloadComplete As Byte
    End Structure


#Region "MCX CDS related msgs"


    ''' <summary>
    ''' Starts with iCASH_HEADER rather than MSG_HEADER. ExchOpen is a single Byte here.
    ''' </summary>
    Public Structure MarketStatusResFromExch  '// short nBroadcastType = 7
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As Client.Interactive.iCASH_HEADER '12
        Public Exch As Byte     '1
        Public ExchType As Byte '1
        Public ExchOpen As Byte '1
        Public UserID As Short  '2
    End Structure

    ''' <summary>
    ''' Exch at 4 and ExchType at 5. The 4-byte ExchOpen is aligned to 8, UserID takes 12–13, and
    ''' the total is padded to 16.
    ''' </summary>
    Public Structure MarketStatusResponse '// short nBroadcastType = 7
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte        '1
        Public ExchType As Byte        '1
        ''' <summary>
        ''' Boolean with no MarshalAs attribute, so it marshals as 4 bytes. The matching field in
        ''' MarketStatusResFromExch is a single Byte.
        ''' </summary>
        Public ExchOpen As Boolean     '1
        Public UserID As Short            '2  ' added for binding of incoming msgs
    End Structure


#End Region

    ''' <summary>
    ''' pClientCode takes 0–9 and pSymbol 10–24. Three padding bytes align BuyQty to 28, and the
    ''' four Integers run to 43, for 44 bytes.
    ''' </summary>
    Public Structure ZeroTerminalResponse
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte            '     10
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=15)> Private pSymbol() As Byte         '     15
        Public BuyQty As Integer           '     4 //
        Public BuyAvgRate As Integer       '     4 //
        Public SellQty As Integer          '     4 // Sent as +ve   
        Public SellAvgRate As Integer      '     4 //

        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                ' Fifteen characters here, while Symbol in the order structures is cut to 10.
                Value = Value.PadRight(16).Remove(15)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
#Region "MCX"

    ''' <summary>
    ''' Expiry is a Date here, not the byte-swapped Integer used in the order structures.
    ''' </summary>
    Public Structure FnooutStanding
        ''' <summary>
        ''' pClientCode takes 0–9, pSymbol 10–49, pProduct 50–55 and StrikeRate 56–59. Four padding
        ''' bytes align ExpiryDT to 64. pOptionType takes 72–73, the three Integers start at 76,
        ''' FOAvgRate is at 88 and FOClosePrice at 96, for 104 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pSymbol() As Byte
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=6)> Private pProduct() As Byte
        Public StrikeRate As Integer
        Public ExpiryDT As Date  '8
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=2)> Private pOptionType() As Byte
        Public FoBuy As Integer
        Public FoSell As Integer
        Public FoNet As Integer
        Public FOAvgRate As Long
        Public FOClosePrice As Long
        Public Property ClientCode() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Product() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pProduct))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(7).Remove(6)
                pProduct = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OptionType() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pOptionType))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(3).Remove(2)
                pOptionType = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' pSymbol takes 4–43, and the four Integers run from 44 to 59. BuyValue is aligned to 64,
    ''' after four padding bytes. SellValue sits at 80 and ClosePrice at 96, padded to 104.
    ''' </summary>
    Public Structure CashPLSummary
        Public ScripCode As Integer
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=40)> Private pSymbol() As Byte
        Public OpenQty As Integer
        Public OpenAvgRate As Integer
        Public BuyQty As Integer
        Public BuyNetRate As Integer
        Public BuyValue As Long
        Public SellQty As Integer
        Public SellNetRate As Integer
        Public SellValue As Long
        Public NetQty As Integer
        Public PL As Integer
        Public ClosePrice As Integer

        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(41).Remove(40)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' pSymbol takes 0–49, and two padding bytes align BuyQty to 52. BuyValue is aligned to 64 and
    ''' SellValue to 80, and the record is 104 bytes, the same size as CashPLSummary.
    ''' </summary>
    Public Structure FOPLSummary
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Private pSymbol() As Byte
        Public BuyQty As Integer
        Public BuyNetRate As Integer
        Public BuyValue As Long
        Public SellQty As Integer
        Public SellNetRate As Integer
        Public SellValue As Long
        Public NetQty As Integer
        Public PL As Integer
        Public ClosePrice As Integer
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pSymbol = System.Text.ASCIIEncoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
#End Region
    ''' <summary>
    ''' Header plus a UInteger at 4–7, 8 bytes.
    ''' </summary>
    Public Structure MarketAnalyzerRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER     '' 2
        Public NoOfRequest As UInteger        '' 4 ' 0 for stop

    End Structure

    ''' <summary>
    ''' Exch at 4 and ExchType at 5. Two padding bytes align Token to 8, and QtyOrValue takes 12–15,
    ''' for 16 bytes.
    ''' </summary>
    Public Structure MarketAnalyzerResponce1
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER     '' 2 
        Public Exch As Byte                     '' 1
        Public ExchType As Byte             '' 1
        Public Token As UInteger              '' 4
        Public QtyOrValue As UInteger         '' 4
    End Structure

    ''' <summary>
    ''' Ten fixed slots, sent in full whatever NoOfRecords holds.
    ''' </summary>
    Public Structure MarketAnalyzerResponce2
        ''' <summary>
        ''' The 12-byte entries align to 4, so Data starts at 8 after two padding bytes. It ends at
        ''' 127, DownloadComplete sits at 128, and the total is padded to 132.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER     '' 2
        Public NoOfRecords As Short '2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=10)> Public Data() As MarketAnalyzerResponce2_Data
        Public DownloadComplete As Byte '1
    End Structure

    ''' <summary>
    ''' Three 4-byte fields, 12 bytes. Change is signed, so a fall in price can be represented.
    ''' </summary>
    Public Structure MarketAnalyzerResponce2_Data
        Public Token As UInteger         '4
        Public Change As Integer         '4
        Public PreviousClose As UInteger '4
    End Structure

    ''' <summary>
    ''' A hundred fixed slots, sent in full whatever NoOfScrips holds.
    ''' </summary>
    Public Structure MarketAnalyzerResponce3
        ''' <summary>
        ''' Data starts at 8 and 100 entries of 16 bytes end at 1607. DownloadComplete at 1608 gives
        ''' 1612 after padding.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER     '' 2
        Public NoOfScrips As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Public Data() As MarketAnalyzerResponce3_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' Change and PercentageChange are unsigned here, while Change in MarketAnalyzerResponce2_Data
    ''' is a signed Integer.
    ''' </summary>
    Public Structure MarketAnalyzerResponce3_Data
        Public Token As UInteger '4
        Public Change As UInteger '4
        Public PercentageChange As UInteger '4
        Public TradedQty As UInteger  '4
    End Structure

    ''' <summary>
    ''' ScripCode takes 4–7, then Exch at 8 and ExchType at 9, padded to 12. The field order differs
    ''' from RequestMBPInfo, which puts Exch and ExchType before ScripCode.
    ''' </summary>
    Public Structure RequestTickData
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public ScripCode As UInteger '4
        Public Exch As Byte '1
        Public ExchType As Byte '1
    End Structure

    ''' <summary>
    ''' ScripCode takes 0–3 and ChartDate is aligned to 8. OpenRate and PreviousClose are at 16 and
    ''' 20, ForDay 24–25 and NoOfRecords 26–27, padded to 32.
    ''' </summary>
    Public Structure Previous_Tick_Data
        Public ScripCode As UInteger '4
        Public ChartDate As Date  '8
        Public OpenRate As UInteger '4
        Public PreviousClose As UInteger '4
        Public ForDay As UShort '2
        Public NoOfRecords As Short
    End Structure

    ''' <summary>
    ''' Pack:=2 lets TickDt follow Token at offset 4. Each record is 4 + 8 + 7×4 = 40 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure Tick_Data
        Public Token As UInteger
        ''' <summary>
        ''' Offset 4 because of Pack:=2. Under default packing this OLE DATE would move to 8.
        ''' </summary>
        Public TickDt As Date
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public LastTime As UInteger
        Public TotalQty As UInteger
        Public ATP As UInteger
        Public High As UInteger
        Public Low As UInteger
    End Structure

    ''' <summary>
    ''' With Pack:=2 the fixed part is 4+4+4+4+4+2 = 22 bytes. The 100 ticks add 100×40 = 4000, and
    ''' DownloadComplete brings the total to 4023, padded to 4024. That is within the Short range of
    ''' MsgLen. The array always goes out with 100 entries, whatever NoOfRecords holds.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure PrevDayTickDataResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Token As UInteger
        Public Open As UInteger
        Public Close As UInteger
        Public TotalTicks As Integer
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Public Data() As Tick_Data
        Public DownloadComplete As Byte
    End Structure

    Public Structure Indices_Heap
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAs(UnmanagedType.Struct)> Public Indices As MCastTransmit.Indices_Trans.NSEIndices
    End Structure
#Region "Exe DownLoad"

    '26/02/2009 - Exe Download 
    Public Structure ExeDownload
        ''' <summary>
        ''' Only the header, 4 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
    End Structure

    ''' <summary>
    ''' Pack:=2 gives a 4-byte header, 1024 data bytes and the flag: 1029 bytes, padded to 1030. All
    ''' 1024 data bytes are sent in every chunk.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure ExeDownloadTCP
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=1024)> Public Data() As Byte
        Public DownloadComplete As Byte
    End Structure

#End Region

    ''' <summary>
    ''' Five fixed slots of EMDT_Data.
    ''' </summary>
    Public Structure EMDT_Download
        ''' <summary>
        ''' EMDT_Data aligns to 2, so Data starts at 6 and five 250-byte records end at 1255.
        ''' DownloadComplete at 1256 gives 1258 after padding.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public NoOfRecords As Short    '2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=5)> Public Data() As EMDT_Data
        Public DownloadComplete As Byte    '1
    End Structure

    ''' <summary>
    ''' Header plus a UInteger ScripCode, 8 bytes. HLS52WeekResponse adds the two prices for 16.
    ''' </summary>
    Public Structure HLS52WeekRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER       ''2
        Public ScripCode As UInteger         ''4
    End Structure

    Public Structure HLS52WeekResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER       ''2
        Public ScripCode As UInteger         ''4
        Public HighPrice As UInteger         ''4
        Public LowPrice As UInteger          ''4
    End Structure

    ''' <summary>
    ''' Pack:=2 keeps each Date at an even offset without extra padding. The record is 4+4+8+4+8+8 =
    ''' 36 bytes, and Week52_Download carries 50 of them.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure Week52_Data
        Public Token As UInteger ''4
        Public High52Week As UInteger '4
        Public High52WeekOn As Date    ''8
        Public Low52Week As UInteger  ''4
        Public Low52WeekOn As Date     ''8
        Public Update52WeekDt As Date  ''8
    End Structure

    ''' <summary>
    ''' Exch at 4 and ExchType at 5. Token is aligned to 8 and Rate sits at 12, for 16 bytes.
    ''' </summary>
    Public Structure Week52_Bcast
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER     '' 2
        Public Exch As Byte                     '' 1
        Public ExchType As Byte             '' 1
        Public Token As UInteger              '' 4
        Public Rate As UInteger               '' 4
    End Structure

    ''' <summary>
    ''' Week52_Data aligns to 2, so Data starts at 6 and 50 records of 36 bytes end at 1805.
    ''' DownloadComplete at 1806 gives 1808.
    ''' </summary>
    Public Structure Week52_Download
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public NoOfRecords As Short
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As Week52_Data
        Public DownloadComplete As Byte
    End Structure

    ''' <summary>
    ''' Three UIntegers, 12 bytes. OPDT_Download's 100 slots take 1200 bytes.
    ''' </summary>
    Public Structure OPDT_Data
        Public Token As UInteger            '4
        Public OpenRate As UInteger         ''4
        Public PrevCloseRate As UInteger    '4
    End Structure

    ''' <summary>
    ''' OPDT_Data aligns to 4, so Data starts at 8 after two padding bytes. DownloadComplete at 1208
    ''' gives 1212.
    ''' </summary>
    Public Structure OPDT_Download
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         ''  2
        Public NoOfRecords As Short            '' 2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=100)> Public Data() As OPDT_Data '12*100
        Public DownloadComplete As Byte '1
    End Structure

    ''' <summary>
    ''' 12 bytes per record. HLDT_Download's 50 slots take 600 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure HLDT_Data
        Public Token As UInteger    '4
        Public HighRate As UInteger '4
        Public LowRate As UInteger '4
    End Structure

    ''' <summary>
    ''' HLDT_Data is packed to 2, so Data starts at 6 rather than 8. DownloadComplete at 606 gives
    ''' 608.
    ''' </summary>
    Public Structure HLDT_Download
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER         ''  2
        Public NoOfRecords As Short            '' 2
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=50)> Public Data() As HLDT_Data '12*50
        Public DownloadComplete As Byte '1
    End Structure

    ''' <summary>
    ''' Msg is a fixed 512-byte block after the counter.
    ''' </summary>
    Public Structure Ctrl_OrderCH2EC
        ''' <summary>
        ''' TestCounter takes 4–7 and Msg 8–519, for 520 bytes with no padding.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public TestCounter As UInteger '4 For Testing
        <MarshalAs(UnmanagedType.ByValArray, Sizeconst:=512)> Public Msg() As Byte '512
    End Structure

    ''' <summary>
    ''' Carries only a length. No data array is declared in it.
    ''' </summary>
    Public Structure DateWiseDataResponse
        ''' <summary>
        ''' Header plus a UInteger, 8 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public DataLen As UInteger '4
    End Structure

    ''' <summary>
    ''' Exch at 4 and ExchType at 5. Two padding bytes align ScripCode to 8, for 12 bytes.
    ''' </summary>
    Public Structure RequestMBPInfo
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER 'Size: 2
        Public Exch As Byte
        Public ExchType As Byte
        Public ScripCode As UInteger
        'Size 4
    End Structure

    ''' <summary>
    ''' ScripCode takes 4–7, DayFrom 8–15 and DayTo 16–23, both as OLE DATEs. Exch at 24 is followed
    ''' by seven padding bytes, for 32 bytes.
    ''' </summary>
    Public Structure RequestEOD
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ScripCode As UInteger
        Public DayFrom As Date
        Public DayTo As Date
        Public Exch As Byte
    End Structure

    ''' <summary>
    ''' Token takes 0–3 and TradeDt is aligned to 8. The five UIntegers follow from 16 to 35, and
    ''' the record is padded to 40.
    ''' </summary>
    Public Structure EODResponse
        Public Token As UInteger   '4
        Public TradeDt As Date         '8
        Public Open As UInteger        '4
        Public Close As UInteger       '4
        Public High As UInteger        '4
        Public Low As UInteger         '4
        Public Qty As UInteger         '4
    End Structure

    ''' <summary>
    ''' Header plus a UInteger ScripCode, 8 bytes.
    ''' </summary>
    Public Structure OI_ScripChangeRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public ScripCode As UInteger
    End Structure

    ''' <summary>
    ''' A 4-byte ScripCode and three flag bytes, 7 bytes padded to 8.
    ''' </summary>
    Public Structure LatestScripChange
        Public ScripCode As Integer  ''4
        Public TradeForTrade As Byte  '1
        Public WireCat As Byte   '1
        Public AllowedInMaster As Byte '1 0/off 1/On
    End Structure

#Region "MCX CDS"

    ''' <summary>
    ''' A UInteger and a UShort, 6 bytes padded to 8.
    ''' </summary>
    Public Structure GetExchConfirmation
        Public BrokerOrderID As UInteger '4 ''MESSAGE ARROW CORRECED
        Public RequestCount As UShort

    End Structure

    ''' <summary>
    ''' Embedded in OrderEntryRequest. Default alignment puts BrokerOrderID at offset 4, ScripCode
    ''' at 8, TerminalID at 12 and OrderRequestorNo at 14, for 16 bytes.
    ''' </summary>
    Public Structure OERemark
        Public ExchType As Byte
        Public BrokerOrderID As UInteger  '4
        Public ScripCode As UInteger  '4
        Public TerminalID As UShort  '2
        Public OrderRequestorNo As UShort
    End Structure


    ''' <summary>
    ''' Exch and ExchType sit at 4 and 5. Where TradeData starts depends on the alignment of its own
    ''' type.
    ''' </summary>
    Public Structure FnoExchTradeMsg
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte '1
        Public ExchType As Byte '1
        <MarshalAs(UnmanagedType.Struct)> Public TradeData As Client.InteractiveFNO.MS_TRADE_CONFIRM_FNO
    End Structure

    ''' <summary>
    ''' The same header, Exch and ExchType as FnoExchTradeMsg. Only the type of TradeData differs.
    ''' </summary>
    Public Structure FnoExchTradeMsgComm
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER '2
        Public Exch As Byte '1
        Public ExchType As Byte '1
        <MarshalAs(UnmanagedType.Struct)> Public TradeData As Client.InteractiveFNO.MS_TRADE_CONFIRM_FNO_Comm
    End Structure

#End Region

    ''' <summary>
    ''' Only the header and a count, 6 bytes with Pack:=2. It declares no FullTickData array of its
    ''' own.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure FullTick
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public RecordCount As Short
    End Structure

    ''' <summary>
    ''' Pack:=2 puts Token at offset 2, right after Exch and ExchType, and Time at offset 38. The
    ''' record is 2 + 9×4 + 2 + 6×4 = 64 bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> Public Structure FullTickData
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public LastRate As UInteger
        Public LastQty As UInteger
        Public TotalQty As UInteger
        Public High As UInteger
        Public Low As UInteger
        Public OpenRate As UInteger
        Public PClose As UInteger
        Public AvgRate As UInteger
        Public Time As UShort
        Public BidQty As UInteger
        Public BidRate As UInteger
        Public OffQty As UInteger
        Public OffRate As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger
    End Structure

End Module
