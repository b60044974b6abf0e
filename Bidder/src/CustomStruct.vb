''' <summary>
''' Defines fixed-length binary message formats: a MessageCodes numbering for packet kinds, a 4-byte
''' MSG_HEADER holding a length and one such code, and nested structures for order details, order
''' packets, broker confirmations and a general error. Each structure that has a header declares
''' MSG_HEADER as its first field, so its first four bytes hold the length and the code. Text fields
''' are private Byte arrays marked ByValArray with a SizeConst. String properties reach them,
''' padding or cutting text to exactly that many ASCII bytes on write and decoding and trimming it
''' on read. Field declaration order, not property order, sets the byte layout.
''' </summary>
Public Class CustomStruct


#Region "MSG_HEADER"
  ''' <summary>
  ''' Four bytes with no padding: MsgLen at offset 0 and MsgCd at offset 2, both 16-bit. Members
  ''' declared with Dim inside a Structure are Public. A default MSG_HEADER has MsgLen 0 and MsgCd
  ''' 0, and 0 is not a member of MessageCodes, so an unfilled header cannot be mistaken for any
  ''' named code.
  ''' </summary>
  Structure MSG_HEADER
    ''' <summary>
    ''' Signed 16-bit, so the largest length it can hold is 32767. No structure here fills it from
    ''' its own size, so it has to be set by whoever builds a packet.
    ''' </summary>
    Dim MsgLen As Short
    ''' <summary>
    ''' Marshals as the enum's UShort base, 2 bytes. Converting a received number to MessageCodes
    ''' does not check it against the members, so a value with no name, such as 30, is kept as is
    ''' and equals no named member.
    ''' </summary>
    Dim MsgCd As MessageCodes
  End Structure

  ''' <summary>
  ''' Every member has an explicit value, so declaration order does not matter and new members can
  ''' go anywhere. All values fit the UShort base (the largest is 31008) and no two members share a
  ''' value, so any number maps back to at most one name. Several value ranges follow arithmetic
  ''' patterns noted below.
  ''' </summary>
  Enum MessageCodes As UShort
      ''' <summary>
      ''' In the low range a response usually takes the request's value plus one, e.g. LoginRequest
      ''' 1 and LoginResponse 2, or MarginInfoRequest 40 and MarginInfoResponse 41. This is only a
      ''' numbering habit; members such as OC_Mcast 7 and MW_F 24 break it.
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
      MW_F = 24
      Indices = 25
      ''' <summary>
      ''' Indices is 25, and the add and remove requests reuse it with 100 and 200 added, giving 125
      ''' and 225. That keeps them clear of the cancel codes 120 to 123 and the activity codes 200
      ''' to 210.
      ''' </summary>
      Indices_AddRequest = 125
      Indices_RemoveRequest = 225
      Request_MBP_Information = 26
      BidOffer = 27
      TickDataRequest = 28
      TickDataResponse = 29
      ''' <summary>
      ''' Value 30 is not assigned; the 52-week codes start at 31.
      ''' </summary>
      High52WeekResponse = 31
      Low52WeekResponse = 32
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
      ''' <summary>
      ''' The hex notes match the decimal values, e.g. 0x0039 is 57 and 0x003e is 62.
      ''' </summary>
      DefaultGroupRequest = 57    '0x0039
      GroupHeaderMasterResponse = 58    '0x003a
      GroupMasterResponse = 59          '0x003b
      GroupDetailsResponse = 60         '0x003c
      LogOffRequest = 61    '0x003d
      LogOffResponse = 62   '0x003e
      ExeDownload = 63
      LogRequest = 64
      LogResponse = 65
      WebLinksRequest = 66
      WebLinkResponse = 67
      EODRequest = 68
      EODResponse = 69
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
      SingleTradedVal_Bcast = 83 ' to be used in future
      HOCallRequest = 84
      HOCallResponse = 85
      ''' <summary>
      ''' The Dow news pair sits at 1084 and 1085 (0x043c, 0x043d), far from 84 and 85 used by the
      ''' HOCall pair. NewsRequest and NewsResponse continue the run at 1086 and 1087.
      ''' </summary>
      DowNewsRequest = 1084  '0x043c
      DowNewsResponse = 1085 '0x043d
      ''' <summary>
      ''' The second login pair gets new values 86 and 87 rather than reusing 1 and 2, so the two
      ''' login formats can be told apart by code alone.
      ''' </summary>
      LoginRequest2 = 86  '0x0056
      LoginResponse2 = 87
      TickDataNext = 88   '0x0058
      ExeDownloadReq = 89        '0x0059
      ExeDownloadTCPRes = 90     '0x005a
      ExeDownloadNext = 91       '0x005b
      RemoveScripFromBcast = 92  '0x005c
      ZeroTerminalRequest = 93
      ZeroTerminalResponse = 94
      OrderPrepForExchCancelRequest = 95
      OrderPrepForExchCancelResponse = 96
      GeneralError = 97
      TradelineClientConnect = 98
      OrderError = 99 ' Error message when user enters price for trigger price scrip during placing normal orders
      ''' <summary>
      ''' DPR at 104 lies inside the span of order codes but outside their stage scheme, whose last
      ''' digit only runs from 0 to 3.
      ''' </summary>
      DPR = 104
      MarketStatus = 177
      ''' <summary>
      ''' Codes 300 to 303 form their own block above the activity codes.
      ''' </summary>
      MW_BO1 = 300    '; Packet Structure required for excel sheet
      ClientConnectionType = 301
      InvalidSession = 302    '; Packet Structure required for excel sheet
      BO1_COM = 303   '; Packet Structure required for excel sheet :-Defualt Group
      ' Applicable to 3 :- 1 last Buy/Sell Traded Row from 0x0004 
      ' 1 Last Bid and 1 Last Offer data from 0x0004
      ActivityLogResponse = 200
      ''' <summary>
      ''' Codes 201 to 210 continue on from ActivityLogResponse at 200 and end with BunchBcastData
      ''' at 210.
      ''' </summary>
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
      ''' Order request codes step by 10 per action: place 100, modify 110, cancel 120, and the ExPl
      ''' variants 130, 140 and 150. The three stage groups below add a fixed offset to these bases.
      ''' </summary>
      OrderPlaceRequest = 100
      OrderModifyRequest = 110
      OrderCancelRequest = 120
      OrderExPlPlaceRequest = 130
      OrderExPlModifyRequest = 140
      OrderExPlCancelRequest = 150
      
      ''' <summary>
      ''' Each RecvBy5p code is its base plus 1, e.g. OrderModifyRecvBy5p = 110 + 1 = 111.
      ''' </summary>
      OrderPlaceRecvBy5p = 101
      OrderModifyRecvBy5p = 111
      OrderCancelRecvBy5p = 121
      OrderExPlPlaceRecvBy5p = 131
      OrderExPlModifyRecvBy5p = 141
      OrderExPlCancelRecvBy5p = 151
      
      ''' <summary>
      ''' Each RMS code is its base plus 2, e.g. OrderExPlPlaceRMS = 130 + 2 = 132.
      ''' </summary>
      OrderPlaceRMS = 102
      OrderModifyRMS = 112
      OrderCancelRMS = 122
      OrderExPlPlaceRMS = 132
      OrderExPlModifyRMS = 142
      OrderExPlCancelRMS = 152
      
      ''' <summary>
      ''' Each SentToExch code is its base plus 3, e.g. OrderExPlCancelSentToExch = 150 + 3 = 153.
      ''' For any member of this scheme, value Mod 10 gives the stage and the value minus that gives
      ''' the action base: 153 Mod 10 is 3 and 153 − 3 is 150.
      ''' </summary>
      OrderPlaceSentToExch = 103
      OrderModifySentToExch = 113
      OrderCancelSentToExch = 123
      OrderExPlPlaceSentToExch = 133
      OrderExPlModifySentToExch = 143
      OrderExPlCancelSentToExch = 153

      ''' <summary>
      ''' RemoveMarketDepth stands alone at 500, between the 300 block and the news codes.
      ''' </summary>
      RemoveMarketDepth = 500
      
      ''' <summary>
      ''' Exchange-side receipt codes do not follow the base-plus-offset scheme: place 2001, modify
      ''' 2041, cancel 2071, and the ExPl variants 4001 and 4009. Each must be matched by name
      ''' rather than derived.
      ''' </summary>
      OrderPlaceRecvByExch = 2001
      OrderModifyRecvByExch = 2041
      OrderCancelRecvByExch = 2071
      OrderExPlPlaceRecvByExch = 4001
      OrderExPlCancelRecvByExch = 4009
      
      ''' <summary>
      ''' Commodity confirmations use 2171 to 2173, separate from the general confirmations 2073 to
      ''' 2075. A test meant to cover every place, modify or cancel confirmation has to include both
      ''' ranges.
      ''' </summary>
      OrderPlaceExchConfCommodity = 2171
      OrderModifyExchConfCommodity = 2172
      OrderCancelExchConfCommodity = 2173
      OrderPlaceExchConf = 2073 'IML will send complete error message to ML if order is in error
      OrderModifyExchConf = 2074
      OrderCancelExchConf = 2075
      OrderExPlPlaceExchConf = 4002
      OrderExPlModifyExchConf = 4007
      OrderExPlCancelExchConf = 4010
      
      ''' <summary>
      ''' Modify and cancel rejections are their RecvByExch code plus one (2041 to 2042, 2071 to
      ''' 2072). The place rejection is 2231, not 2002, so no single offset turns a receipt code
      ''' into its rejection.
      ''' </summary>
      OrderPlaceExchReject = 2231
      OrderModifyExchReject = 2042
      OrderCancelExchReject = 2072
      
      ''' <summary>
      ''' OrderExchFreeze at 2170 sits right before the commodity confirmations at 2171, so a range
      ''' test starting at 2170 would also take it in.
      ''' </summary>
      OrderExchFreeze = 2170
      
      ''' <summary>
      ''' Trade events use 2212 and 2222, ten apart, with no other members between them.
      ''' </summary>
      TradeStopLossTriggred = 2212
      TradeConf = 2222
      
      
      ''' <summary>
      ''' Control codes run from 31000 to 31004, with HeartBeat at 31008. They sit far above every
      ''' exchange code, so a single comparison against 31000 separates them.
      ''' </summary>
      Ctrl_SENT2EXCH = 31000  ' to maintain compatibility with traderlight
      Ctrl_IMLConnected = 31001
      Ctrl_IMLDisConnected = 31002
      Ctrl_NSEOrderCH2EC = 31003
      Ctrl_BSEOrderCH2EC = 31004
      
      
      HeartBeat = 31008
      ''' <summary>
      ''' 18182 stands alone, between the exchange codes in the 4000s and the control codes in the
      ''' 31000s.
      ''' </summary>
      ExchangestatusReponseMCX = 18182
      
      NewsRequest = 1086    ' 0x043e News
      NewsResponse = 1087   ' 0x043f

    'for spider orders use only 
      SP_ORDER_CONFIRMATION = 2124
      ''' <summary>
      ''' The SP_ codes are spaced three apart from 2124 to 2136, with SP_ORDER_ERROR at 2154. They
      ''' fall among the other 2000s exchange codes but none equals any of them.
      ''' </summary>
      SP_ORDER_ERROR = 2154
      SP_ORDER_CXL_REJ_OUT = 2127
      SP_ORDER_CXL_CONFIRMATION = 2130
      SP_ORDER_MOD_REJ_OUT = 2133
      SP_ORDER_MOD_CON_OUT = 2136

  End Enum

#End Region

#Region "Login"
#Region "Requests"

#End Region

#Region "Responses"

#End Region
#End Region

#Region "Activity Log"
#Region "Browse"

#Region "Set Binding Off"

#End Region

#Region "Set Binding On"

#End Region

#Region "Set PLM Off"

#End Region

#Region "Set PLM On"

#End Region

#Region "ActvityLog Bcast"

#End Region

#End Region
#End Region

#Region "Scrip Details"


#Region "Browse"

#End Region
#End Region

#Region "Orders"
#Region "Responses"
#End Region
#End Region

#Region "Indices"
#Region "Browse"
#Region "Requests"
#End Region
#Region "Responses"
#End Region
#End Region
#End Region

#Region "Large Data"
#End Region

#Region "Response Structures"

    ''' <summary>
    ''' Sequential layout with Pack:=2. Every field is a Byte array, so no padding is inserted and
    ''' the unmanaged size is the sum of the SizeConst values, 464 bytes. Offsets run in field
    ''' declaration order, e.g. ScripID 0, Category 10, Client_CPCode 15, SessionID 124, Message
    ''' 214. No MSG_HEADER is included; OFS_PlaceModifyExchReply pairs one with it.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)> _
    Structure PlaceModify_OrderDetails
        ''' <summary>
        ''' ByValArray with SizeConst:=10 makes the marshaller copy this array inline as exactly 10
        ''' bytes, which is why the setter below always produces a 10-byte array. The same
        ''' attribute, field and property trio repeats for every text field in this file.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pScripID() As Byte
        ''' <summary>
        ''' Writing replaces the whole array with a fresh one from GetBytes, so another copy of the
        ''' structure that still holds the old array keeps its old bytes.
        ''' </summary>
        Property ScripID() As String
            Get
                ' If ScripID was never set, pScripID is Nothing and Encoding.GetString throws
                ' ArgumentNullException, so a default instance cannot be read through its
                ' properties. Trim drops leading as well as trailing spaces, so " A1" written in
                ' comes back as "A1".
                Return Trim(System.Text.Encoding.ASCII.GetString(pScripID))
            End Get
            Set(ByVal value As String)
                ' PadRight(11) guarantees at least 11 characters, and Remove(10) then drops
                ' everything from index 10 on, leaving exactly 10. Worked: "AB12" becomes "AB12"
                ' plus 7 spaces, then is cut to "AB12" plus 6 spaces. "ABCDEFGHIJKL" is cut to
                ' "ABCDEFGHIJ" without any error. Nothing throws NullReferenceException at
                ' PadRight.
                value = value.PadRight(10 + 1).Remove(10)
                ' ASCII encoding yields one byte per character and turns any character above 127
                ' into '?', so the array length equals the 10 characters kept.
                pScripID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte
        ''' <summary>
        ''' Five bytes at offset 10: "EQ" is stored as "EQ" plus three spaces and read back as "EQ".
        ''' </summary>
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pClient_CPCode() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 15; a longer code keeps only its first 16 characters.
        ''' </summary>
        Property Client_CPCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClient_CPCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pClient_CPCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=11)> _
        Private pUCC() As Byte
        ''' <summary>
        ''' Eleven bytes at offset 31, written and read by the same pad, cut and trim steps as
        ''' ScripID.
        ''' </summary>
        Property UCC() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUCC))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(11 + 1).Remove(11)
                pUCC = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> _
        Private pCustodianCode() As Byte
        ''' <summary>
        ''' Twelve bytes at offset 42.
        ''' </summary>
        Property CustodianCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCustodianCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(12 + 1).Remove(12)
                pCustodianCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=11)> _
        Private pQuantity() As Byte
        ''' <summary>
        ''' Quantity travels as text, not as a number: "500" is stored as "500" followed by 8 spaces
        ''' in its 11 bytes. A caller has to parse the trimmed string itself.
        ''' </summary>
        Property Quantity() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pQuantity))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(11 + 1).Remove(11)
                pQuantity = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=7)> _
        Private pRate() As Byte
        ''' <summary>
        ''' Seven characters at offset 65. Longer numbers are cut, not rounded: "12345.678" is
        ''' stored as "12345.6".
        ''' </summary>
        Property Rate() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pRate))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(7 + 1).Remove(7)
                pRate = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pMargin() As Byte
        Property Margin() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMargin))
            End Get
            Set(ByVal value As String)
                ' With a 1-byte field only the first character survives: "Yes" is stored as "Y".
                ' An empty string becomes one space, which the getter trims back to an empty
                ' string.
                value = value.PadRight(1 + 1).Remove(1)
                pMargin = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pOrderNumber() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 73, right after the one-byte Margin.
        ''' </summary>
        Property OrderNumber() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderNumber))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pOrderNumber = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pMemberCode() As Byte
        ''' <summary>
        ''' Ten bytes at offset 89.
        ''' </summary>
        Property MemberCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMemberCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pMemberCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> _
        Private pLoginID() As Byte
        ''' <summary>
        ''' Fifteen bytes at offset 99.
        ''' </summary>
        Property LoginID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pLoginID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(15 + 1).Remove(15)
                pLoginID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pBranchCode() As Byte
        ''' <summary>
        ''' Ten bytes at offset 114.
        ''' </summary>
        Property BranchCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBranchCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pBranchCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> _
        Private pSessionID() As Byte
        ''' <summary>
        ''' SessionID takes 50 bytes from offset 124. A longer session string is silently cut to its
        ''' first 50 characters.
        ''' </summary>
        Property SessionID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSessionID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(50 + 1).Remove(50)
                pSessionID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pBidID() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 174.
        ''' </summary>
        Property BidID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBidID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pBidID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=19)> _
        Private pActionTime() As Byte
        ''' <summary>
        ''' Nineteen characters of text at offset 190. Nothing here parses them, so the time format
        ''' is whatever the caller writes.
        ''' </summary>
        Property ActionTime() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActionTime))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(19 + 1).Remove(19)
                pActionTime = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pActionCode() As Byte
        ''' <summary>
        ''' One character at offset 209.
        ''' </summary>
        Property ActionCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActionCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pActionCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pIsASBA() As Byte
        ''' <summary>
        ''' A one-character string at offset 210, not a Boolean. Any text written is reduced to its
        ''' first character.
        ''' </summary>
        Property IsASBA() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pIsASBA))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pIsASBA = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> _
        Private pErrorCode() As Byte
        ''' <summary>
        ''' Three characters at offset 211: "5" is stored as "5" plus two spaces, and "1234" becomes
        ''' "123".
        ''' </summary>
        Property ErrorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pErrorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(3 + 1).Remove(3)
                pErrorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=250)> _
        Private pMessage() As Byte
        ''' <summary>
        ''' The last and largest field, 250 bytes from offset 214 to 463, closing the 464-byte
        ''' block.
        ''' </summary>
        Property Message() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMessage))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(250 + 1).Remove(250)
                pMessage = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Same layout rules as PlaceModify_OrderDetails, but with twelve fields. Client code, UCC,
    ''' custodian code, quantity, rate, margin and IsASBA are absent, so it is 405 bytes. Offsets
    ''' differ after Category, e.g. OrderNumber at 15 here against 73 there, so neither structure
    ''' can be read through the other's layout.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)> _
 Structure Cancel_OrderDetails
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pScripID() As Byte
        Property ScripID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pScripID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pScripID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pOrderNumber() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 15, directly after Category.
        ''' </summary>
        Property OrderNumber() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderNumber))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pOrderNumber = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pMemberCode() As Byte
        ''' <summary>
        ''' Ten bytes at offset 31.
        ''' </summary>
        Property MemberCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMemberCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pMemberCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> _
        Private pLoginID() As Byte
        Property LoginID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pLoginID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(15 + 1).Remove(15)
                pLoginID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pBranchCode() As Byte
        Property BranchCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBranchCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pBranchCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=50)> _
        Private pSessionID() As Byte
        ''' <summary>
        ''' Fifty bytes at offset 66; longer text keeps only its first 50 characters.
        ''' </summary>
        Property SessionID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSessionID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(50 + 1).Remove(50)
                pSessionID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pBidID() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 116.
        ''' </summary>
        Property BidID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBidID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pBidID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' pActionTime still takes 19 bytes, from offset 132 to 150, between BidID and ActionCode,
        ''' although no property exposes it. Only code inside this structure can read or write it,
        ''' and while unset it stays Nothing.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=19)> _
        Private pActionTime() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pActionCode() As Byte
        ''' <summary>
        ''' One character at offset 151, just past the 19 bytes of pActionTime.
        ''' </summary>
        Property ActionCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActionCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pActionCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> _
        Private pErrorCode() As Byte
        ''' <summary>
        ''' Three characters at offset 152.
        ''' </summary>
        Property ErrorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pErrorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(3 + 1).Remove(3)
                pErrorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=250)> _
        Private pMessage() As Byte
        ''' <summary>
        ''' 250 bytes from offset 155 to 404, ending the 405-byte block.
        ''' </summary>
        Property Message() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMessage))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(250 + 1).Remove(250)
                pMessage = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Embeds MSG_HEADER first, then a one-character exchange field and order fields like those of
    ''' PlaceModify_OrderDetails. BrokerOrderID takes the place of OrderNumber, MemberCode,
    ''' BranchCode and SessionID. The header takes 4 bytes and the text fields 395, giving 399 bytes
    ''' of fields, with ScripID at offset 5 and Message at 149.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)> _
  Structure OFS_OrderDetails
        ''' <summary>
        ''' MarshalAs Struct lays the header inline at offset 0, so the first 4 bytes carry MsgLen
        ''' and MsgCd exactly as a bare MSG_HEADER would.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pExch() As Byte
        ''' <summary>
        ''' A single character at offset 4. OFSOrderPacket and the broker confirmations carry Exch
        ''' as a raw Byte, so the same name stands for different encodings in different structures.
        ''' </summary>
        Property Exch() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pExch))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pExch = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pScripID() As Byte
        Property ScripID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pScripID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pScripID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pClient_CPCode() As Byte
        Property Client_CPCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClient_CPCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pClient_CPCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=11)> _
        Private pUCC() As Byte
        Property UCC() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUCC))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(11 + 1).Remove(11)
                pUCC = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=12)> _
        Private pCustodianCode() As Byte
        Property CustodianCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCustodianCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(12 + 1).Remove(12)
                pCustodianCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=11)> _
        Private pQuantity() As Byte
        ''' <summary>
        ''' Eleven characters of text at offset 59, parsed by no code in this structure.
        ''' </summary>
        Property Quantity() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pQuantity))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(11 + 1).Remove(11)
                pQuantity = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=7)> _
        Private pRate() As Byte
        ''' <summary>
        ''' Seven characters at offset 70; "99.5" is stored as "99.5" plus three spaces.
        ''' </summary>
        Property Rate() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pRate))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(7 + 1).Remove(7)
                pRate = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pMargin() As Byte
        Property Margin() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMargin))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pMargin = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pBrokerOrderID() As Byte
        ''' <summary>
        ''' Sixteen characters of text at offset 78, whereas OFSOrderPacket and the confirmation
        ''' structures declare BrokerOrderID as an 8-byte Long. A value has to be converted between
        ''' number and text when moving from one to the other.
        ''' </summary>
        Property BrokerOrderID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBrokerOrderID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pBrokerOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=15)> _
        Private pLoginID() As Byte
        Property LoginID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pLoginID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(15 + 1).Remove(15)
                pLoginID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=16)> _
        Private pBidID() As Byte
        ''' <summary>
        ''' Sixteen bytes at offset 109.
        ''' </summary>
        Property BidID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBidID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(16 + 1).Remove(16)
                pBidID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=19)> _
        Private pActionTime() As Byte
        ''' <summary>
        ''' Nineteen characters at offset 125.
        ''' </summary>
        Property ActionTime() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActionTime))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(19 + 1).Remove(19)
                pActionTime = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pActionCode() As Byte
        Property ActionCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActionCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pActionCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pIsASBA() As Byte
        Property IsASBA() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pIsASBA))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pIsASBA = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=3)> _
        Private pErrorCode() As Byte
        ''' <summary>
        ''' Three characters at offset 146.
        ''' </summary>
        Property ErrorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pErrorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(3 + 1).Remove(3)
                pErrorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=250)> _
        Private pMessage() As Byte
        ''' <summary>
        ''' 250 bytes from offset 149 to 398.
        ''' </summary>
        Property Message() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMessage))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(250 + 1).Remove(250)
                pMessage = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' There is no StructLayout attribute here, so the VB default sequential layout applies. The
    ''' 4-byte header is followed directly by the byte-only Cancel_OrderDetails at offset 4, because
    ''' a structure made only of bytes needs no alignment padding.
    ''' </summary>
    Structure OFS_CancelExchReply
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        ''' <summary>
        ''' Nested inline, so OrdDetails.OrderNumber lands at 4 + 15 = 19 bytes into the packet.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim OrdDetails As Cancel_OrderDetails
    End Structure

    ''' <summary>
    ''' Same arrangement for place and modify replies: OrdDetails starts at offset 4 and its Message
    ''' field at 4 + 214 = 218.
    ''' </summary>
    Structure OFS_PlaceModifyExchReply
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        ''' <summary>
        ''' A nested copy, so a changed field of OrdDetails must be written back through this field
        ''' of the enclosing variable for the reply to carry it.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim OrdDetails As PlaceModify_OrderDetails
    End Structure

#End Region

#Region "Order Report Structures"

   ''' <summary>
   ''' Mixes binary numbers and fixed text under the default sequential layout, which aligns each
   ''' number to its size. Offsets: header 0–3, Exch 4, Exchtype 5, ScripCode 8, Symbol 12, Category
   ''' 42, ClientCd 47, pUCC 57, pCustodianCode 67, OrderRequestorCode 77, Price 88, UniqueOrderID
   ''' 92, ExchOrderNumber 120, BrokerOrderID 128, CutOff 136, Qty 140, _Margin 144.
   ''' </summary>
   Structure OFSOrderPacket
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        ''' <summary>
        ''' Exch and Exchtype are raw bytes at offsets 4 and 5, not characters; their values are not
        ''' interpreted in this file.
        ''' </summary>
        Dim Exch As Byte
        Dim Exchtype As Byte
        ''' <summary>
        ''' A 4-byte unsigned integer, so it starts at offset 8, after two padding bytes that follow
        ''' Exchtype.
        ''' </summary>
        Dim ScripCode As UInteger
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> _
       Private pSymbol() As Byte
        ''' <summary>
        ''' Thirty bytes from offset 12 to 41. A symbol longer than 30 characters keeps only its
        ''' first 30.
        ''' </summary>
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(30 + 1).Remove(30)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pClientCd() As Byte
        ''' <summary>
        ''' Ten bytes at offset 47, right after the five-byte Category.
        ''' </summary>
        Property ClientCd() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCd))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pClientCd = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' The field declared here is pUCC, the first of the two 10-byte fields, at offset 57, even
        ''' though the property that follows is CustodianCode. Each property still reads its own
        ''' matching field.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
     Private pUCC() As Byte
        ''' <summary>
        ''' Reads and writes pCustodianCode, the field declared after it at offset 67, not the pUCC
        ''' just above.
        ''' </summary>
        Property CustodianCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCustodianCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pCustodianCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pCustodianCode() As Byte
        ''' <summary>
        ''' Reads and writes pUCC at offset 57. Moving these properties changes nothing in the
        ''' layout, while moving the two fields swaps their offsets.
        ''' </summary>
        Property UCC() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUCC))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pUCC = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Private pOrderRequestorCode() As Byte
        ''' <summary>
        ''' Ten bytes at offset 77. Its end at 86 is followed by one padding byte before Price.
        ''' </summary>
        Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' A 4-byte binary Integer at offset 88, unlike the text Rate of OFS_OrderDetails; its unit
        ''' is not defined here.
        ''' </summary>
        Dim Price As Integer
        ''' <summary>
        ''' The property comes before its field, but layout depends only on where pUniqueOrderID is
        ''' declared, just after Price. Setting "ORD-1" stores "ORD-1" plus 20 spaces in 25 bytes.
        ''' </summary>
        Property UniqueOrderID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=25)> _
        Private pUniqueOrderID() As Byte
        ''' <summary>
        ''' Both are 8-byte Longs, at 120 and 128 after three padding bytes that follow
        ''' UniqueOrderID. Here ExchOrderNumber comes before BrokerOrderID, the reverse of the
        ''' broker confirmations.
        ''' </summary>
        Dim ExchOrderNumber As Long
        Dim BrokerOrderID As Long

        ''' <summary>
        ''' A single character kept in pCutOff, which is declared after BrokerOrderID at offset 136.
        ''' Only the first character of a longer value is stored.
        ''' </summary>
        Property CutOff() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCutOff))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(1 + 1).Remove(1)
                pCutOff = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=1)> _
        Private pCutOff() As Byte
        ''' <summary>
        ''' Qty is a binary Integer at offset 140, after three padding bytes that follow CutOff.
        ''' </summary>
        Dim Qty As Integer
        ''' <summary>
        ''' _Margin is a raw Byte at offset 144, unlike the one-character text Margin of the order
        ''' detail structures.
        ''' </summary>
        Dim _Margin As Byte

    End Structure

    ''' <summary>
    ''' Shares OFSOrderPacket's fields and offsets up to OrderRequestorCode, then diverges.
    ''' UniqueOrderID follows with no Price before it, BrokerOrderID precedes ExchOrderID, and
    ''' Status, Qty, Price, a 100-byte Msg and BrokerTime close the record. Reading one packet
    ''' through the other's layout misplaces every field after offset 86.
    ''' </summary>
    Structure OFSBrokerConfirmation
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim Exchtype As Byte
        Dim ScripCode As UInteger
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> _
      Private pSymbol() As Byte
        ''' <summary>
        ''' Thirty bytes at offset 12, the same position as in OFSOrderPacket.
        ''' </summary>
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(30 + 1).Remove(30)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
      Private pClientCd() As Byte
        Property ClientCd() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCd))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pClientCd = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
     Private pUCC() As Byte
        ''' <summary>
        ''' As in OFSOrderPacket, this CustodianCode property reads pCustodianCode declared below;
        ''' the field just above is pUCC, at offset 57.
        ''' </summary>
        Property CustodianCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCustodianCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pCustodianCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
       Private pCustodianCode() As Byte
        ''' <summary>
        ''' Reads and writes pUCC at offset 57, with pCustodianCode following at 67.
        ''' </summary>
        Property UCC() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUCC))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pUCC = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
    Private pOrderRequestorCode() As Byte
        ''' <summary>
        ''' Ten bytes at offset 77, the last field shared at the same offset with OFSOrderPacket.
        ''' </summary>
        Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        ''' <summary>
        ''' The field starts at offset 87, right after OrderRequestorCode, since no Price precedes
        ''' it and text needs no alignment.
        ''' </summary>
        Property UniqueOrderID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=25)> _
      Private pUniqueOrderID() As Byte
        ''' <summary>
        ''' BrokerOrderID at 112 and ExchOrderID at 120, both 8-byte Longs. No padding is needed
        ''' because UniqueOrderID ends exactly at 111.
        ''' </summary>
        Dim BrokerOrderID As Long
        Dim ExchOrderID As Long
        ''' <summary>
        ''' Status, Qty and Price follow as 4-byte Integers at 128, 132 and 136. Status values are
        ''' not decoded in this file.
        ''' </summary>
        Dim Status As Integer
        Dim Qty As Integer
        Dim Price As Integer
        ''' <summary>
        ''' Msg takes 100 bytes from offset 140; a longer message is cut to its first 100
        ''' characters.
        ''' </summary>
        Property Msg() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(100 + 1).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=100)> _
      Private pMsg() As Byte
        ''' <summary>
        ''' A 4-byte unsigned value at offset 240, right after Msg ends at 239; its time unit is not
        ''' defined here.
        ''' </summary>
        Dim BrokerTime As UInteger
    End Structure

    ''' <summary>
    ''' Like OFSBrokerConfirmation, but IssueType follows ScripCode where Exchtype preceded it, and
    ''' ClientCode replaces ClientCd. There are no Category, UCC or custodian fields, and DPID,
    ''' Depository and BeneficiaryID are appended after BrokerTime. The shared names sit at
    ''' different offsets from the OFS confirmation.
    ''' </summary>
    Structure OTBBrokerConfirmation
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        ''' <summary>
        ''' ScripCode starts at offset 8: Exch sits at 4 and three padding bytes bring the 4-byte
        ''' value to alignment. IssueType then follows at 12 and Symbol at 13.
        ''' </summary>
        Dim ScripCode As UInteger
        Dim IssueType As Byte

        Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(30 + 1).Remove(30)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> _
     Private pSymbol() As Byte

        ''' <summary>
        ''' Ten bytes at offset 43, right after Symbol ends at 42.
        ''' </summary>
        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
      Private pClientCode() As Byte

        ''' <summary>
        ''' Ten bytes at offset 53.
        ''' </summary>
        Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
     Private pOrderRequestorCode() As Byte

        ''' <summary>
        ''' Twenty-five bytes from 63 to 87, so BrokerOrderID lands at 88 with no padding.
        ''' </summary>
        Property UniqueOrderID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=25)> _
      Private pUniqueOrderID() As Byte
        Dim BrokerOrderID As Long
        Dim ExchOrderID As Long
        ''' <summary>
        ''' Status, Qty and Price sit at 104, 108 and 112, after the two Longs at 88 and 96.
        ''' </summary>
        Dim Status As Integer
        Dim Qty As Integer
        Dim Price As Integer
        ''' <summary>
        ''' A hundred bytes from offset 116; BrokerTime follows at 216.
        ''' </summary>
        Property Msg() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(100 + 1).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=100)> _
      Private pMsg() As Byte
        Dim BrokerTime As UInteger

        ''' <summary>
        ''' DPID adds 20 bytes at offset 220, after BrokerTime. Depository (10 bytes) and
        ''' BeneficiaryID (20 bytes) follow at 240 and 250.
        ''' </summary>
        Property DPID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pDPID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(20 + 1).Remove(20)
                pDPID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> _
        Private pDPID() As Byte

        ''' <summary>
        ''' Ten bytes at offset 240; "NS" is stored as "NS" plus eight spaces.
        ''' </summary>
        Property Depository() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pDepository))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pDepository = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
       Private pDepository() As Byte

        ''' <summary>
        ''' Twenty bytes at offset 250, the last field of this structure.
        ''' </summary>
        Property BeneficiaryID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBeneficiaryID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(20 + 1).Remove(20)
                pBeneficiaryID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> _
       Private pBeneficiaryID() As Byte

    End Structure

    ''' <summary>
    ''' Order-packet counterpart of OTBBrokerConfirmation, sharing its fields through
    ''' OrderRequestorCode. It then follows OFSOrderPacket's order: Price, UniqueOrderID,
    ''' ExchOrderNumber, BrokerOrderID. Qty, the three depository text fields and, last, Category
    ''' follow. There is no CutOff or margin field.
    ''' </summary>
    Structure OTBOrderPacket
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim ScripCode As UInteger
        Dim IssueType As Byte

        Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(30 + 1).Remove(30)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=30)> _
       Private pSymbol() As Byte

        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
      Private pClientCode() As Byte

        Property OrderRequestorCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
     Private pOrderRequestorCode() As Byte


        ''' <summary>
        ''' OrderRequestorCode ends at offset 62, so one padding byte puts Price at 64.
        ''' UniqueOrderID then runs from 68 to 92.
        ''' </summary>
        Dim Price As Integer
        Property UniqueOrderID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=25)> _
        Private pUniqueOrderID() As Byte

        ''' <summary>
        ''' ExchOrderNumber sits at 96 after three padding bytes, BrokerOrderID at 104, and Qty at
        ''' 112.
        ''' </summary>
        Dim ExchOrderNumber As Long
        Dim BrokerOrderID As Long
        Dim Qty As Integer

        ''' <summary>
        ''' Twenty bytes at offset 116, directly after Qty.
        ''' </summary>
        Property DPID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pDPID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(20 + 1).Remove(20)
                pDPID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> _
   Private pDPID() As Byte

        ''' <summary>
        ''' Ten bytes at offset 136.
        ''' </summary>
        Property Depository() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pDepository))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pDepository = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
       Private pDepository() As Byte

        ''' <summary>
        ''' Twenty bytes at offset 146.
        ''' </summary>
        Property BeneficiaryID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBeneficiaryID))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(20 + 1).Remove(20)
                pBeneficiaryID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=20)> _
      Private pBeneficiaryID() As Byte


        ''' <summary>
        ''' Category is declared last, at offset 166, whereas OFSOrderPacket places its Category
        ''' right after Symbol. Each packet type therefore needs its own offsets for the same name.
        ''' </summary>
        Property Category() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(5 + 1).Remove(5)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=5)> _
        Private pCategory() As Byte

    End Structure


    ''' <summary>
    ''' A header, a 16-bit error number and two text fields, with no padding anywhere: ErrNo at
    ''' offset 4, ClientCode 6 to 15, Msg 16 to 115, 116 bytes in total.
    ''' </summary>
    Structure GeneralError
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)> _
        Dim MsgHeader As MSG_HEADER
        ''' <summary>
        ''' A raw unsigned 16-bit number; this structure does not map it to any meaning.
        ''' </summary>
        Dim ErrNo As UShort
        ''' <summary>
        ''' Ten bytes at offset 6, packed straight after the 2-byte ErrNo.
        ''' </summary>
        Property ClientCode() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
      Private pClientCode() As Byte

        ''' <summary>
        ''' Writing Nothing throws at PadRight. Writing an empty string stores 100 spaces, which the
        ''' getter returns as an empty string.
        ''' </summary>
        Property Msg() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(100 + 1).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=100)> _
      Private pMsg() As Byte
    End Structure

#End Region

End Class
