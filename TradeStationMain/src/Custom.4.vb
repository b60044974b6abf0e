' Defines the fixed binary message layouts for broadcast calls, back-office errors and connects,
' market status, running authorization, OTP, spread orders and placed orders, plus plain request
' and response classes for order history and SMO orders. The binary structures keep text in
' private byte arrays sized by SizeConst and expose each one through a string property. The setter
' pads or cuts the text to exactly that many ASCII bytes, and the getter decodes the bytes and
' trims spaces. Some integers are wrapped in properties that store them in network (big-endian)
' byte order and return them in host order. Each string property must be set before a structure is
' marshalled, and read only after it has been set or unmarshalled.
Imports System.Runtime.InteropServices

Partial Module Custom

#Region "Broadcast"
    Partial Structure HOCallsResponceWEB
        ''' <summary>
        ''' Setting pads or cuts the text to exactly 254 characters and stores their ASCII bytes, so
        ''' the backing array ends with 254 bytes; characters outside ASCII become '?'. Reading
        ''' decodes every stored byte, and VB Trim removes leading and trailing spaces only, so NUL
        ''' padding in a received buffer stays in the returned string.
        ''' </summary>
        Public Property CallMsg As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCallMsg))
            End Get
            Set(value As String)
                ' Example: "Market halted" (13 chars) becomes 255 characters after PadRight, and
                ' Remove(254) drops the last one, leaving the text plus 241 spaces. A
                ' 300-character value keeps only its first 254 characters.
                value = value.PadRight(255).Remove(254)
                pCallMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' TCP form of the broadcast call message, marshalled in field declaration order: header,
    ''' exchange bytes, timestamp, 254-byte text, then the pop-up flag after the text.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure HOCallsResponceTCP
        ''' <summary>
        ''' The nested header is laid out inline, so its size shifts the offset of every field after
        ''' it.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public MsgDT As DateTime
        ''' <summary>
        ''' ByValArray embeds the 254 bytes inline rather than as a pointer, and the marshaller
        ''' needs the managed array to hold exactly that many elements, which the CallMsg setter
        ''' guarantees.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=254)>
        Private pCallMsg() As Byte 'AnnMsg
        Public Property CallMsg As String
            Get
                ' If the array was never set or unmarshalled it is Nothing, and Encoding.GetString
                ' throws ArgumentNullException.
                Return Trim(System.Text.Encoding.ASCII.GetString(pCallMsg))
            End Get
            Set(value As String)
                ' Same pad-then-cut step as the web variant: the result is always 254 characters,
                ' whatever the input length, so the byte count matches SizeConst.
                value = value.PadRight(255).Remove(254)
                pCallMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public IsPopUp As Byte
    End Structure
#End Region

#Region "Backoffice"
    ''' <summary>
    ''' Back-office error reply: header, error code, then a 10-byte client code and a 100-byte
    ''' message. ErrNo takes the size of the enum's underlying integer type in the marshalled
    ''' layout.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure GeneralError
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public ErrNo As ErrorCodes
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                ' Example: "AB12" becomes "AB12" plus six spaces. Text past ten characters is cut,
                ' so two codes that share their first ten characters become identical once stored.
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)>
        Private pMsg() As Byte
        Public Property Msg As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(value As String)
                ' The message is held to 100 ASCII characters. Longer text is cut without warning,
                ' and shorter text is padded with spaces, which the getter trims off again.
                value = value.PadRight(101).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure


    ''' <summary>
    ''' Connect message for a client: header followed by the 10-byte client code. The code is padded
    ''' or cut exactly as in GeneralError.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure TradelineClientConnect
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Category record with no message header: a 10-byte category name and two unsigned 32-bit
    ''' limits, both stored as-is with no byte-order conversion.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure MyClientCategory
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pCategory() As Byte
        Public Property Category As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCategory))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pCategory = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public MaxQty As UInt32
        Public MaxValue As UInt32
    End Structure

    ''' <summary>
    ''' Scrip record with no message header. It mixes fields stored as-is with ExpiryDate, which is
    ''' kept in network byte order, so a caller must use the property rather than the private field
    ''' to get host values.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure NewlyAddScrips
        Public Exch As Byte
        Public ExchType As Byte
        Public ScripCode As UInt32
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=40)>
        Private pScripName() As Byte
        Public Property ScripName As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pScripName))
            End Get
            Set(value As String)
                ' The scrip name is cut or padded to 40 characters, giving the 40 bytes the field
                ' declares.
                value = value.PadRight(41).Remove(40)
                pScripName = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)>
        Private pSeries() As Byte
        Public Property Series As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSeries))
            End Get
            Set(value As String)
                ' Series and CPType hold two characters. A single-character value such as "A" is
                ' stored as "A " and read back as "A".
                value = value.PadRight(3).Remove(2)
                pSeries = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Private pExpiryDate As Int32
        ''' <summary>
        ''' NetworkToHostOrder is its own inverse on a little-endian host, so the setter stores
        ''' big-endian bytes and the getter swaps them back. Setting 1 stores 16777216 (0x01000000)
        ''' in pExpiryDate, and reading returns 1; on a big-endian host both calls leave the value
        ''' unchanged.
        ''' </summary>
        Public Property ExpiryDate As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pExpiryDate)
            End Get
            Set(ByVal value As Int32)
                pExpiryDate = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)>
        Private pCPType() As Byte
        Public Property CPType As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pCPType))
            End Get
            Set(value As String)
                value = value.PadRight(3).Remove(2)
                pCPType = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' Unlike ExpiryDate, StrikeRate, MktLog and TickSize have no conversion property and stay
        ''' in whatever byte order they are assigned or received in.
        ''' </summary>
        Public StrikeRate As Int32
        Public TradeForTrade As Byte
        Public WireCat As Byte
        Public MktLog As Int16
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=60)>
        Private pFullName() As Byte
        Public Property FullName As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pFullName))
            End Get
            Set(value As String)
                ' FullName is held to 60 characters, following the same pad-then-cut rule.
                value = value.PadRight(61).Remove(60)
                pFullName = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public TickSize As Short
    End Structure

#End Region


#Region "Market Status"

    ''' <summary>
    ''' Market status message: header, two 16-bit codes and a 100-byte status text. A structure
    ''' field such as MsgHeader is marshalled inline even without a MarshalAs attribute.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure MarketStatus
        Public MsgHeader As MSG_HEADER
        Public MktStatusCode As Short
        Public MktType As Short
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)>
        Private pStatus() As Byte
        Public Property Status As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pStatus))
            End Get
            Set(value As String)
                ' Status is cut or padded to 100 characters, so the byte array always matches
                ' SizeConst.
                value = value.PadRight(101).Remove(100)
                pStatus = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Per-exchange open or close notice. ExchOpen has no MarshalAs, so it marshals as a 4-byte
    ''' Win32 BOOL rather than one byte. MarketType takes the size of its enum's underlying type.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure MarketStatusResponseComm
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchOpen As Boolean
        Public MarketType As MarketStatusType
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=150)>
        Private pMsgOpenClose() As Byte
        Public Property MsgOpenClose As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsgOpenClose))
            End Get
            Set(value As String)
                ' Example: a 10-character notice is padded with 140 spaces to reach the 150-byte
                ' field.
                value = value.PadRight(151).Remove(150)
                pMsgOpenClose = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

#End Region


#Region "Running Authorization"

    ''' <summary>
    ''' Layout follows field declaration order, not property order: six byte arrays of 10, 20, 20,
    ''' 15, 15 and 20 bytes (100 in total), then SettlementType and AgreeOrDisAgree. That makes 102
    ''' bytes with no alignment padding, since every member is byte-sized. The properties declared
    ''' below do not affect the layout.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure RunningAuthorization
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)>
        Private _ClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)>
        Private _MachineID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)>
        Private _MACAddress() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)>
        Private _PublicIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)>
        Private _LocalIP() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)>
        Private _SourceApp() As Byte
        Public SettlementType As Byte
        Public AgreeOrDisAgree As Byte

        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_ClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                _ClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public Property MachineID As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_MachineID))
            End Get
            Set(value As String)
                ' MachineID, MACAddress and SourceApplication each hold 20 characters. Longer
                ' identifiers are cut at the twentieth character.
                value = value.PadRight(21).Remove(20)
                _MachineID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public Property MACAddress As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_MACAddress))
            End Get
            Set(value As String)
                value = value.PadRight(21).Remove(20)
                _MACAddress = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public Property PublicIP As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_PublicIP))
            End Get
            Set(value As String)
                value = value.PadRight(16).Remove(15)
                _PublicIP = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public Property LocalIP As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_LocalIP))
            End Get
            Set(value As String)
                ' LocalIP follows the same 15-character rule as PublicIP.
                value = value.PadRight(16).Remove(15)
                _LocalIP = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public Property SourceApplication As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(_SourceApp))
            End Get
            Set(value As String)
                value = value.PadRight(21).Remove(20)
                _SourceApp = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

#End Region

#Region "OTP"

    ''' <summary>
    ''' OTP message with no header: a 15-byte client id followed by an 8-byte code, 23 bytes in all.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure OTPForSFA
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=15)>
        Private pClientID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)>
        Private pOTP() As Byte

        Public Property OTPClientID As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientID))
            End Get
            Set(value As String)
                value = value.PadRight(16).Remove(15)
                pClientID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public Property OTP As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOTP))
            End Get
            Set(value As String)
                ' Example: "123456" is stored as "123456" plus two spaces, and the getter returns
                ' "123456". A code longer than eight characters loses its tail.
                value = value.PadRight(9).Remove(8)
                pOTP = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

#End Region

#Region "Spread Order"
    ''' <summary>
    ''' Two-leg order packet: shared header, exchange, client and order fields, then the same set of
    ''' fields for each leg, suffixed 1 and 2. No member here converts byte order, so numbers go out
    ''' in host order. Default packing aligns multi-byte fields to their natural size, so the
    ''' marshaller may insert padding bytes between fields.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure SpreadOrderPacket
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public Exchtype As Byte
        ''' <summary>
        ''' MainToken is a separate field from the per-leg Token1 and Token2, and nothing here ties
        ''' it to either of them.
        ''' </summary>
        Public MainToken As UInt32
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' PriceDiff is a raw 32-bit value here, while SpreadOrderResponse exposes its
        ''' PriceDifference through a byte-swapping property.
        ''' </summary>
        Public PriceDiff As Int32
        Public AfterHrs As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=25)>
        Private pUniqueOrderID() As Byte
        Public Property UniqueOrderID As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(value As String)
                ' UniqueOrderID is held to 25 characters; any extra characters are cut.
                value = value.PadRight(26).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public OrderProduct As Byte '1=Intraday 0=Delivery

        ''' <summary>
        ''' The exchange order number is an 8-byte integer here, unlike the 20-character string used
        ''' in OrderPacketLatest.
        ''' </summary>
        Public ExchOrderNumber As Int64

        'First Order
        Public Token1 As UInt32
        ''' <summary>
        ''' BuySell1 is a 16-bit Short, so each leg's direction takes two bytes in the layout.
        ''' </summary>
        Public BuySell1 As Short
        Public Volume1 As Int32 'qty
        Public TotalVolRemaining1 As Int32
        ''' <summary>
        ''' The order_flags structure is embedded inline for each leg, so its size moves the offset
        ''' of every field after it.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Public Order_Flag1 As order_flags

        'DeliveryIntraday and CoverQty flags are Only for Intraday Square off Orders
        ' False=Place Intraday Order , True= Place Delivery Order
        Public OrderFlag1 As Short
        ' It specifies that , there are how many Open Orders for given Token, including this Order
        ' Open=0 Close=1
        ' Pass 0 if, AfterHrs=1
        Public OpenClose1 As Short
        ''' <summary>
        ''' TradedQty1 is unsigned while Volume1 and TotalVolRemaining1 are signed. Nothing here
        ''' keeps the three consistent.
        ''' </summary>
        Public TradedQty1 As UInt32


        'Second Order
        Public Token2 As UInt32
        ''' <summary>
        ''' BuySell2 is also a 16-bit Short. Changing its type would change its size and shift every
        ''' field after it.
        ''' </summary>
        Public BuySell2 As Short 'before 12 feb 2019 it was integer
        Public Volume2 As Int32 'qty 
        Public TotalVolRemaining2 As Int32
        <MarshalAs(UnmanagedType.Struct)>
        Public Order_Flag2 As order_flags

        'DeliveryIntraday and CoverQty flags are Only for Intraday Square off Orders
        ' False=Place Intraday Order , True= Place Delivery Order
        Public OrderFlag2 As Short
        ' It specifies that , there are how many Open Orders for given Token, including this Order
        ' Open=0 Close=1
        ' Pass 0 if, AfterHrs=1
        Public OpenClose2 As Short
        ''' <summary>
        ''' TradedQty2 is the last field, so the packet's marshalled size ends here.
        ''' </summary>
        Public TradedQty2 As UInt32

    End Structure

    ''' <summary>
    ''' Response to a spread order. Pack 2 caps alignment at two bytes, so Int32 and Int64 fields
    ''' start on even offsets with no padding to 4 or 8. Removing it changes every later offset.
    ''' Most numeric values sit in private fields in network byte order, behind properties that swap
    ''' them.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, pack:=2)> _
    Structure SpreadOrderResponse
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public OrderType As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public Exch As Byte
        Public ExchType As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=15)>
        Private pStatus() As Byte
        Public Property Status As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pStatus))
            End Get
            Set(value As String)
                value = value.PadRight(16).Remove(15)
                pStatus = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' pBrokerOrderID holds the id in big-endian order. BrokerOrderID swaps it on each get and
        ''' set, so assigning the private field directly skips that conversion.
        ''' </summary>
        Private pBrokerOrderID As Integer
        Public Property BrokerOrderID As Integer
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pBrokerOrderID)
            End Get
            Set(ByVal value As Integer)
                pBrokerOrderID = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        ''' <summary>
        ''' The 8 bytes in pExchOrderID hold the bit pattern of an IEEE double in big-endian order,
        ''' not a plain integer.
        ''' </summary>
        Private pExchOrderID As Int64
        ''' <summary>
        ''' The setter widens the Int64 to Double, takes its bits and swaps them; the getter swaps
        ''' back and reinterprets them as a Double, which is converted back to Int64 on return.
        ''' Example: 5 is stored as the bits of 5.0 (0x4014000000000000, byte-swapped) and reads
        ''' back as 5. Values above 2^53 cannot be held exactly as a Double, so they do not
        ''' round-trip unchanged.
        ''' </summary>
        Public Property ExchOrderID As Int64
            Get
                Return BitConverter.Int64BitsToDouble(System.Net.IPAddress.NetworkToHostOrder(pExchOrderID))
            End Get
            Set(ByVal value As Int64)
                pExchOrderID = Net.IPAddress.NetworkToHostOrder(BitConverter.DoubleToInt64Bits(value))
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)>
        Private pExchRejection() As Byte
        Public Property ExchRejection As String
            Get
                ' ExchRejection holds up to 100 characters of rejection text, padded with spaces
                ' that the getter trims.
                Return Trim(System.Text.Encoding.ASCII.GetString(pExchRejection))
            End Get
            Set(value As String)
                value = value.PadRight(101).Remove(100)
                pExchRejection = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=350)>
        Private pMessage() As Byte
        Public Property Message As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMessage))
            End Get
            Set(value As String)
                ' Message is the largest text field: 350 characters, padded or cut.
                value = value.PadRight(351).Remove(350)
                pMessage = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Private pTime As Integer
        ''' <summary>
        ''' Time is a 32-bit value kept big-endian, with the same swap as BrokerOrderID.
        ''' </summary>
        Public Property Time As Integer
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pTime)
            End Get
            Set(ByVal value As Integer)
                pTime = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pPriceDifference As Int32
        Public Property PriceDifference As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pPriceDifference)
            End Get
            Set(ByVal value As Int32)
                pPriceDifference = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pBuySell1 As Short
        ''' <summary>
        ''' For a 16-bit value the swap exchanges the two bytes: on a little-endian host, setting 1
        ''' stores 256 (0x0100), and the getter returns 1.
        ''' </summary>
        Public Property BuySell1 As Short
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pBuySell1)
            End Get
            Set(ByVal value As Short)
                pBuySell1 = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pBuySell2 As Short
        Public Property BuySell2 As Short
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pBuySell2)
            End Get
            Set(ByVal value As Short)
                pBuySell2 = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pScripCode1 As Int32
        ''' <summary>
        ''' Each leg's scrip code is swapped independently; ScripCode2 follows the same rule.
        ''' </summary>
        Public Property ScripCode1 As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pScripCode1)
            End Get
            Set(ByVal value As Int32)
                pScripCode1 = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pScripCode2 As Int32
        Public Property ScripCode2 As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pScripCode2)
            End Get
            Set(ByVal value As Int32)
                pScripCode2 = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pTotalVolume As Int32
        ''' <summary>
        ''' TotalVolume and TotalVolRemaining are single values for the whole response, not per leg.
        ''' </summary>
        Public Property TotalVolume As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pTotalVolume)
            End Get
            Set(ByVal value As Int32)
                pTotalVolume = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
        Private pTotalVolRemaining As Int32
        Public Property TotalVolRemaining As Int32
            Get
                Return System.Net.IPAddress.NetworkToHostOrder(pTotalVolRemaining)
            End Get
            Set(ByVal value As Int32)
                pTotalVolRemaining = Net.IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
    End Structure
#End Region

#Region "Order History Version 2"

    ''' <summary>
    ''' Plain request object with no layout attributes, so it is not marshalled as a fixed binary
    ''' block. Exch and ExchType hold one character each.
    ''' </summary>
    Public Class OrderHistoryRequest
        Public ClientCode As String
        Public Exch As Char
        Public ExchType As Char
        ''' <summary>
        ''' ExchOrderID is a 64-bit number here, while several binary packets carry the exchange
        ''' order number as text.
        ''' </summary>
        Public ExchOrderID As Long
    End Class

    ''' <summary>
    ''' head and body are created when the object is constructed, so neither is Nothing unless
    ''' reassigned.
    ''' </summary>
    Public Class OrderHistoryV2Res
        Public head As New ResHeaderData
        Public body As New OrderHistoryV2ResBody
    End Class

    ''' <summary>
    ''' Header with a status and its description, stored as given with no validation or conversion.
    ''' </summary>
    Public Class ResHeaderData
        Private _Status As String
        Public Property Status() As String
            Get
                Return _Status
            End Get
            Set(ByVal value As String)
                _Status = value
            End Set
        End Property
        Private _StatusDescription As String
        Public Property StatusDescription() As String
            Get
                Return _StatusDescription
            End Get
            Set(ByVal value As String)
                _StatusDescription = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' The details list starts empty rather than Nothing, so entries can be added straight away and
    ''' an empty result yields a zero-length list.
    ''' </summary>
    Public Class OrderHistoryV2ResBody
        Public Status As Int32
        Public Message As String
        Public OrderHistoryDetails As New List(Of OrderHistoryDetails)
    End Class

    ''' <summary>
    ''' One order event. The fields are independent public values; nothing here derives PendingQty,
    ''' TradedQty or Qty from one another.
    ''' </summary>
    Public Class OrderHistoryDetails
        ''' <summary>
        ''' 0:Fetching, 1:Modified, 2: Cancelled
        ''' </summary>
        ''' <remarks></remarks>
        Public RequestType As Char
        Public BrokerOrderId As Int32
        ''' <summary>
        ''' BrokerOrderTime and ExchOrderTime are full DateTime values, unlike the 32-bit times in
        ''' the binary packets.
        ''' </summary>
        Public BrokerOrderTime As DateTime
        Public Exch As Char
        Public ExchType As Char
        Public ScripCode As [Int32]
        Public ScripName As [String]
        Public BuySell As Char ' Change to char for TSL Data
        Public Qty As Int32
        Public Rate As Double
        Public AtMarket As Char   ' Change to char for TSL Data
        Public WithSL As Char
        Public SLTriggerRate As Double
        Public SLTriggered As Char
        Public ExchOrderID As Int64
        Public ExchOrderTime As DateTime
        Public OrderStatus As [String]
        Public AfterHours As Char       ' Change to char for TSL Data
        Public AHProcess As Char         ' Change to char for TSL Data
        Public OldorderQty As [Int32]
        Public TradedQty As [Int32]
        Public PendingQty As Int32
        Public OrderRequesterCode As [String]
        Public DisClosedQty As Int32
        Public TerminalId As Int32 'Not Present inside TSL Data
        Public DelvIntra As Char   ' Change to char for TSL Data
        Public OrderValidity As Int32  ' Change to int32 for TSL Data
        Public OrderValidUpto As [String]
        Public Reason As [String]
        Public SMOSLLimitRate As Double
        ''' <summary>
        ''' Double and [Double] are the same type; the brackets only escape the name.
        ''' </summary>
        Public SMOSLTriggerRate As [Double]
        Public SMOProfitRate As Double
        Public SMOTrailingSL As Double
        Public IsMTF As Char ' Change to char for TSL Data
    End Class

#End Region


#Region "Place Order Props"

    ''' <summary>
    ''' Single-order placement packet. Numeric fields carry no byte-order conversion, and the
    ''' exchange and old order numbers are 20-character text. Each Boolean has no MarshalAs and so
    ''' marshals as a 4-byte BOOL.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure OrderPacketLatest
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public Exchtype As Byte
        Public ScripCode As UInt32
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' BuySell is a 16-bit Short, the same width as the per-leg values in SpreadOrderPacket.
        ''' </summary>
        Public BuySell As Short
        Public DisclosedVol As Int32
        Public DisclosedVolRemaining As Int32
        Public TotalVolRemaining As Int32
        Public Volume As Int32
        Public Price As Int32
        Public TriggerPrice As Int32
        <MarshalAs(UnmanagedType.Struct)>
        Public Order_Flag As order_flags
        Public GTDDate As DateTime
        ''' <summary>
        ''' LocalOrderID is a UInt16, so it can only hold values from 0 to 65535.
        ''' </summary>
        Public LocalOrderID As UInt16
        Public LocalOrderDt As DateTime

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)>
        Private pExchOrderNumber() As Byte
        Public Property ExchOrderNumber As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pExchOrderNumber))
            End Get
            Set(value As String)
                ' ExchOrderNumber and OldOrderNumber are held to 20 characters each, padded with
                ' spaces or cut.
                value = value.PadRight(21).Remove(20)
                pExchOrderNumber = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Public ExchOrderTime As Int32
        ''' <summary>
        ''' TerminalID is also 16-bit unsigned, with a range of 0 to 65535.
        ''' </summary>
        Public TerminalID As UInt16
        Public OldOrderVolume As Int32
        Public OldTradedQty As Int32

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)>
        Private pOldOrderNumber() As Byte
        Public Property OldOrderNumber As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOldOrderNumber))
            End Get
            Set(value As String)
                value = value.PadRight(21).Remove(20)
                pOldOrderNumber = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public AfterHrs As Byte
        ''' <summary>
        ''' IsBulkOrder, IsDuplicateOrder and HasOrderTypeChange are Booleans, so together they take
        ''' 12 bytes in the marshalled layout, not 3.
        ''' </summary>
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean
        Public HasOrderTypeChange As Boolean
        Public IsIntraDay As Byte '0=Delivery , 1= Intra day, 2=Square of after Cover order

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pALIASCode() As Byte
        Public Property ALIASCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pALIASCode))
            End Get
            Set(value As String)
                ' ALIASCode follows the same 10-character rule as ClientCode.
                value = value.PadRight(11).Remove(10)
                pALIASCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' IsSLTriggered also marshals as a 4-byte BOOL.
        ''' </summary>
        Public IsSLTriggered As Boolean

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=25)>
        Private pUniqueOrderID() As Byte
        Public Property UniqueOrderID As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(value As String)
                ' UniqueOrderID is held to 25 characters, the same width as in SpreadOrderPacket.
                value = value.PadRight(26).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public OrderProduct As Byte '0=Delivery , 1= Deliverybased Mtf , 2=Intraday, 3=Square of after Cover order
    End Structure

    ''' <summary>
    ''' Confirmation for a placed order. LocalOrderID has the same 16-bit unsigned type as in
    ''' OrderPacketLatest, and the exchange order id is 20-character text. All numeric fields stay
    ''' in host order.
    ''' </summary>
    <Serializable()> _
    <StructLayout(LayoutKind.Sequential)> _
    Structure BrokerOrderConfirmationLatest
        <MarshalAs(UnmanagedType.Struct)>
        Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(value As String)
                value = value.PadRight(11).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        Public LocalOrderID As UInt16
        ''' <summary>
        ''' BrokerOrderID is unsigned 32-bit here but signed and byte-swapped in
        ''' SpreadOrderResponse.
        ''' </summary>
        Public BrokerOrderID As UInt32

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=20)>
        Private pExchOrderID() As Byte
        Public Property ExchOrderID As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pExchOrderID))
            End Get
            Set(value As String)
                value = value.PadRight(21).Remove(20)
                pExchOrderID = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' Status is a 16-bit number here, while SpreadOrderResponse carries its status as
        ''' 15-character text.
        ''' </summary>
        Public Status As Short
        Public ExchType As Byte
        Public Exch As Byte
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)>
        Private pMsg() As Byte
        Public Property Msg As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(value As String)
                value = value.PadRight(101).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
        ''' <summary>
        ''' Time is a raw UInt32 with no swap, unlike the swapped Time property in
        ''' SpreadOrderResponse.
        ''' </summary>
        Public Time As UInt32
    End Structure

#End Region

#Region "SMO Order Props"

    ''' <summary>
    ''' SMO order request wrapper. head and body are created on construction.
    ''' </summary>
    Public Class SMOOrderRequestV2
        Public head As New ReqHeader2
        Public body As New SMOOrderRequestbodyv2
    End Class

    ''' <summary>
    ''' Request header of plain string fields with no defaults, so any field left unset is Nothing.
    ''' </summary>
    Public Class ReqHeader2
        Public requestCode As String
        Public key As String
        Public appVer As String
        Public appName As String
        Public osName As String
        Public LoginId As String
    End Class

    ''' <summary>
    ''' Body of the SMO request. Three parallel pairs of UniqueOrderID and LocalOrderID fields,
    ''' suffixed Normal, SL and Limit, go with the price fields for the initial, stop-loss and
    ''' profit orders.
    ''' </summary>
    Public Class SMOOrderRequestbodyv2
        Public ClientCode As String
        Public OrderRequesterCode As String
        Public RequestType As Char
        Public BuySell As String
        ''' <summary>
        ''' Quantities here are 64-bit Long, wider than the Int32 quantities in the binary packets.
        ''' </summary>
        Public Qty As Long
        Public Exch As String
        Public ExchType As String
        Public DisQty As Long
        Public AtMarket As Boolean
        ''' <summary>
        ''' ExchOrderId is numeric in this body but a String in ModifySMOOrderReqbodyV2.
        ''' </summary>
        Public ExchOrderId As Long
        Public LimitPriceInitialOrder As Double
        Public TriggerPriceInitialOrder As Double
        Public LimitPriceProfitOrder As Double
        Public LimitPriceForSL As Double
        Public TriggerPriceForSL As Double
        Public TrailingSL As Double
        Public StopLoss As Boolean
        Public ScripCode As Integer
        Public OrderFor As String
        Public UniqueOrderIDNormal As String
        Public UniqueOrderIDSL As String
        Public UniqueOrderIDLimit As String
        Public LocalOrderIDNormal As Long
        Public LocalOrderIDSL As Long
        Public LocalOrderIDLimit As Long
        Public PublicIP As String
        Public AppSource As Int32
        Public TradedQty As Long
        Public DeviceId As String
    End Class

    ''' <summary>
    ''' Modify request wrapper with the same header type as SMOOrderRequestV2. head and body are
    ''' created on construction.
    ''' </summary>
    Public Class ModifySMOOrderReqV2
        Public head As New ReqHeader2
        Public body As New ModifySMOOrderReqbodyV2
    End Class

    Public Class ModifySMOOrderReqbodyV2
        Public ClientCode As String
        Public OrderRequesterCode As String
        Public OrderFor As String
        ''' <summary>
        ''' Exchange and ExchangeType are single characters here, while SMOOrderRequestbodyv2 uses
        ''' strings for the same values.
        ''' </summary>
        Public Exchange As Char
        Public ExchangeType As Char
        Public Price As Double
        Public OrderID As Long
        Public OrderType As String
        Public Qty As Long
        Public OrderDateTime As DateTime
        Public ScripCode As Long
        Public AtMarket As Boolean
        Public RemoteOrderID As String
        Public ExchOrderID As String
        Public DisQty As Long
        Public StopLossPrice As Double
        Public IsStopLossOrder As Boolean
        Public IOCOrder As Boolean
        Public IsIntraday As Boolean
        Public ValidTillDate As DateTime
        Public AHPlaced As Char
        Public PublicIP As String
        ''' <summary>
        ''' iOrderValidity is typed as the OrderValidity enum, not a plain integer.
        ''' </summary>
        Public iOrderValidity As OrderValidity
        Public TrailingSL As Double
        Public LegType As Int32
        Public TMOPartnerOrderID As Int32
        Public AppSource As Int32
        Public TradedQty As Long
    End Class

    ''' <summary>
    ''' Response wrapper whose head and body are created on construction.
    ''' </summary>
    Public Class SMOOrderResponcev1
        Public head As New ResHeader
        Public body As New SMOOrderResponceBodyv1
    End Class

    Partial Public Class SMOOrderResponceBodyv1
        ''' <summary>
        ''' ExchType and Exch are single characters in this response body.
        ''' </summary>
        Public ExchType As Char
        Public Exch As Char
    End Class

#End Region

End Module
