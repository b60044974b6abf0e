' Defines the message shapes this trading client sends to and receives from its servers, in two
' families. The request and response classes pair a header (ReqHeader or ResHeader) with a body
' class, and both are created in field initializers, so a new request can be filled in at once
' without null checks. The structures instead describe fixed-width binary records. Each text field
' is a private Byte array whose length is fixed by its MarshalAs SizeConst and wrapped by a String
' property: the setter pads and cuts the text to exactly that width, and the getter decodes it as
' ASCII and trims the padding. The two families share no state. The only order required is that a
' structure's string properties are set before the record is marshalled or its unguarded getters
' are read.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Net

Partial Public Module Custom

#Region "Custom structures"
    ''' <summary>
    ''' Request envelope whose header and body are created by their field initializers, so callers
    ''' only assign members. Every request class in this module (those ending in Req) repeats this
    ''' head/body pairing.
    ''' </summary>
    Public Class POAConMarReq
        Public head As New ReqHeader
        Public body As New POAConMarReqBody

    End Class

    ''' <summary>
    ''' ScripList starts as an empty list rather than Nothing, so entries can be appended at once,
    ''' and an untouched request sends an empty list.
    ''' </summary>
    Public Class POAConMarReqBody
        Public ClientCode As String
        Public ScripList As New List(Of POAConMarList)
        Public PublicIP As String
    End Class
    ''' <summary>
    ''' One scrip in the request list, identified by exchange type plus separate NSE and BSE codes.
    ''' A code the caller never assigns keeps the Int32 default.
    ''' </summary>
    Public Class POAConMarList
        Public ExchType As Char = Nothing
        Public NseCode As Int32
        Public BseCode As Int32
    End Class
    ''' <summary>
    ''' Response envelope mirroring POAConMarReq. Because head and body are pre-created, reading
    ''' either on a fresh instance never meets Nothing.
    ''' </summary>
    Public Class POAConMarRes
        Public head As New ResHeader
        Public body As New POAConMarResBody

    End Class
    ''' <summary>
    ''' Holds an overall Status and Message plus a per-scrip result list. ScripList is pre-created
    ''' like the request's, so an empty reply still yields a list with zero entries.
    ''' </summary>
    Public Class POAConMarResBody

        Public Status As Int32
        Public Message As String
        Public ScripList As New List(Of POAConMarResList)
    End Class
    ''' <summary>
    ''' Repeats the three identifying fields of POAConMarList and adds a Status and Message of its
    ''' own, so each scrip can report a result different from the overall one.
    ''' </summary>
    Public Class POAConMarResList
        Public ExchType As Char = Nothing
        Public NseCode As Int32
        Public BseCode As Int32
        Public Status As Int32
        Public Message As String
    End Class
    ''' <summary>
    ''' Shared header type of every request class here. All members are plain strings with no
    ''' defaults, so any member the caller does not assign stays Nothing.
    ''' </summary>
    Public Class ReqHeader
        Public requestCode As String
        Public key As String
        Public appVer As String
        Public appName As String
        Public osName As String
    End Class
    ''' <summary>
    ''' Header of the response classes. Its status is a String, unlike the Int32 Status fields
    ''' inside the response bodies, so comparing the two needs a conversion.
    ''' </summary>
    Public Class ResHeader

        Public responseCode As String
        Public status As String
        Public statusDescription As String
    End Class

    ''' <summary>
    ''' Request envelope built the same way as the other request classes, with a pre-created header
    ''' and body.
    ''' </summary>
    Public Class PositionConvertReq

        Public head As New ReqHeader
        Public body As New PositionConvertReqBody
    End Class
    ''' <summary>
    ''' Identifies the position by exchange, exchange type and scrip code, and gives both the
    ''' product and the quantity twice: the Old* pair and the New* pair. ExchTradeID is carried as
    ''' text, not as a number.
    ''' </summary>
    Public Class PositionConvertReqBody

        Public ClientCode As String
        Public OrderRequesterCode As String

        Public Exch As String
        Public Exchtype As String
        Public ScripCode As Int32
        Public OldProduct As String
        Public NewProduct As String
        Public BuySell As String
        Public OldQty As Int32
        Public NewQty As Int32
        Public AppSource As Int32
        Public PublicIP As String
        Public ExchTradeID As String

    End Class
    ''' <summary>
    ''' Request that names a single scrip by exchange, exchange type and scrip code. Unlike the
    ''' other request bodies, it carries no client or IP fields.
    ''' </summary>
    Public Class IsSlicingEnableReq
        Public head As New ReqHeader
        Public body As New IsSlicingEnableReqBody
    End Class
    Public Class IsSlicingEnableReqBody

        Public Exch As String
        Public ExchType As String
        Public ScripCode As Integer

    End Class

    ''' <summary>
    ''' Order request envelope with the usual pre-created header and body.
    ''' </summary>
    Public Class OrderReqV2
        Public head As New ReqHeader
        Public body As New OrderReqV2Body

    End Class

    ''' <summary>
    ''' OrderID, ScripCode and the three quantities are Int32, while RemoteOrderID and ExchOrderID
    ''' are strings. Price and StopLossPrice are Decimal here, unlike the Integer Rate and
    ''' SLTriggerRate of the order report structures.
    ''' </summary>
    Public Class OrderReqV2Body

        Public ClientCode As String          '- Client Code
        Public OrderRequesterCode As String  '- ID Of the operator.
        Public OrderFor As String            'E = Entry C = Cancel M = Modification
        Public Exchange As String
        Public ExchangeType As String
        Public OrderType As String           'B = Buy S = Sell
        Public OrderDateTime As String       'Current Date & Time
        Public OrderID As Int32 '- Local Order ID.. this need to store in dataset..
        Public RemoteOrderID As String
        Public ExchOrderID As String         'When Order is Confirmed
        Public ScripCode As Int32           '- Identifies the Scrip
        Public Price As Decimal      '- Price
        Public Qty As Int32         '- Total Quantity
        Public DisQty As Int32      '-  Disclosed Quantity
        Public TradedQty As Int32   '- Traded Quantity So Far
        Public StopLossPrice As Decimal 'Stoploss price
        Public IsStopLossOrder As Boolean
        Public IOCOrder As Boolean  'Immediate order or cancel
        Public IsIntraday As Boolean
        Public iOrderValidity As Int32 '0 =Day,1=GTC/GTD, 2=IOC, 3=EOS, 4=GTD, 5=GFA
        Public ValidTillDate As String 'Valid Till Date for GTD
        Public AtMarket As Boolean         'At Market Price or Not

        Public AHPlaced As String                 'Y or N
        Public PublicIP As String
        Public AppSource As Int32
        Public MTFFlag As String
        Public DeviceId As String

    End Class
    ''' <summary>
    ''' Each instance creates its own CookieContainer. Passing that same container to later web
    ''' requests lets cookies set by one response be sent back on the next.
    ''' </summary>
    Public Class StoredCookie
        Public CookieJar_Rep As CookieContainer = New CookieContainer
    End Class

    ''' <summary>
    ''' Login envelope. Its body carries credentials and machine details as unbounded strings,
    ''' whereas ClientLoginRequestEnc holds similar data in fixed-width byte fields.
    ''' </summary>
    Public Class LoginReq
        Public head As New ReqHeader
        Public body As New LoginReqBody

    End Class

    ''' <summary>
    ''' Every member is a String, including RequestNo and ConnectionType, which are a Byte and an
    ''' enum in ClientLoginRequestEnc. Moving values between the two forms therefore needs parsing
    ''' and, for the text fields, truncation to the fixed widths.
    ''' </summary>
    Public Class LoginReqBody
        Public Email_id As String               ' User email id
        Public Password As String               ' To User account password
        Public LocalIP As String
        Public PublicIP As String              'Public IP of User
        Public HDSerailNumber As String
        Public MACAddress As String
        Public MachineID As String
        Public VersionNo As String
        Public RequestNo As String
        Public My2PIN As String
        Public ConnectionType As String
    End Class

    ''' <summary>
    ''' Fixed-layout order report record. The four text fields are declared first as byte arrays of
    ''' 10, 10, 40 and 20 bytes, and the numeric fields follow in declaration order, which is also
    ''' their marshalled order. The properties at the end occupy no space in the record.
    ''' </summary>
    Public Structure OrdersReportResWebEquity

        ''' <summary>
        ''' Backing store for ClientCode. It stays Nothing until the setter runs, and each set
        ''' replaces it with a fresh 10-byte array.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequesterCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte '40
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pStatus() As Byte '20
        Public DownloadComplete As Byte
        Public BrokerOrderTime As DateTime

        Public RequestType As Byte

        Public Exch As Byte
        Public ExchType As Byte
        Public BuySell As Byte
        Public AtMarket As Byte
        Public WithSL As Byte 'A/P '' A=Active;C=Cancel;P=Pending;S=SLTriggered
        Public SLTriggered As Byte
        Public AfterHours As Byte
        Public AHProcess As Byte ' A=Active; C=Cancel ; P=Processing

        Public ExchOrderId As Long '- 8 byte
        Public BrokerOrderId As UInteger '- Local Order ID.. this need to store in dataset..
        Public ScripCode As Integer

        Public Qty As Integer
        Public DisclosedQty As Integer
        Public TradedQty As Integer
        Public PendingQty As Integer
        Public OldOrderQty As Integer
        Public ExchOrderTime As Integer ' Variable Orig

        ''' <summary>
        ''' Rate and SLTriggerRate are whole Integers, while OrderReqV2Body carries prices as
        ''' Decimal.
        ''' </summary>
        Public Rate As Integer
        Public SLTriggerRate As Integer

        Public TerminalID As Integer
        Public DelvIntra As Byte
        ''' <summary>
        ''' The getter decodes the stored bytes as ASCII and trims the spaces the setter added. In
        ''' the setter, PadRight(11) guarantees at least 11 characters, so Remove(10) always has a
        ''' tail to cut and leaves exactly 10. For example, "AB12" becomes "AB12" plus six spaces,
        ''' and a 12-character code loses its last two characters. ASCII encoding then gives one
        ''' byte per character, matching SizeConst 10.
        ''' </summary>
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set
                ' A Nothing Value makes PadRight throw, so callers must pass a string. An empty
                ' string becomes ten spaces and reads back as "".
                Value = Value.PadRight(11).Remove(10)
                pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OrderRequesterCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequesterCode))
            End Get
            Set
                Value = Value.PadRight(11).Remove(10)
                pOrderRequesterCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' Same pad-and-cut rule at width 40, using PadRight(41).Remove(40). ASCII encoding turns
        ''' any non-ASCII character into '?', so the array still holds exactly 40 bytes.
        ''' </summary>
        Public Property ScripName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pScripName))
            End Get
            Set
                Value = Value.PadRight(41).Remove(40)
                pScripName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' Width 20, using PadRight(21).Remove(20). For example, a 25-character status keeps its
        ''' first 20 characters.
        ''' </summary>
        Public Property Status As String
            Get
                Return Trim(Encoding.ASCII.GetString(pStatus))
            End Get
            Set
                Value = Value.PadRight(21).Remove(20)
                pStatus = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Has the same fields in the same order as OrdersReportResWebEquity through DelvIntra, then
    ''' appends OrderValidity and OrderValidUpto. The two records therefore differ only by that
    ''' tail.
    ''' </summary>
    Public Structure OrdersReportResWebComm

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequesterCode() As Byte '10
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte '40
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pStatus() As Byte '20
        Public DownloadComplete As Byte
        Public BrokerOrderTime As DateTime

        Public RequestType As Byte

        Public Exch As Byte
        Public ExchType As Byte
        Public BuySell As Byte
        Public AtMarket As Byte
        Public WithSL As Byte 'A/P '' A=Active;C=Cancel;P=Pending;S=SLTriggered
        Public SLTriggered As Byte
        Public AfterHours As Byte
        Public AHProcess As Byte ' A=Active; C=Cancel ; P=Processing

        Public ExchOrderId As Long '- 8 byte
        Public BrokerOrderId As UInteger '- Local Order ID.. this need to store in dataset..
        Public ScripCode As Integer

        Public Qty As Integer
        Public DisclosedQty As Integer
        Public TradedQty As Integer
        Public PendingQty As Integer
        Public OldOrderQty As Integer
        Public ExchOrderTime As Integer ' Variable Orig

        Public Rate As Integer
        Public SLTriggerRate As Integer

        Public TerminalID As Integer
        Public DelvIntra As Byte
        ''Commodity Orders
        Public OrderValidity As Int16
        ''' <summary>
        ''' These two fields come after DelvIntra in the marshalled order, so code that reads this
        ''' record with the equity layout stops before them.
        ''' </summary>
        Public OrderValidUpto As DateTime
        ''' <summary>
        ''' Text accessors match the equity record exactly: 10, 10, 40 and 20 characters, with the
        ''' same pad-and-cut setters.
        ''' </summary>
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set
                Value = Value.PadRight(11).Remove(10)
                pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property OrderRequesterCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequesterCode))
            End Get
            Set
                Value = Value.PadRight(11).Remove(10)
                pOrderRequesterCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property ScripName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pScripName))
            End Get
            Set
                Value = Value.PadRight(41).Remove(40)
                pScripName = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Property Status As String
            Get
                Return Trim(Encoding.ASCII.GetString(pStatus))
            End Get
            Set
                Value = Value.PadRight(21).Remove(20)
                pStatus = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    'Api Log off
    Public Structure ClientLogOffRequest
        ''' <summary>
        ''' Logoff request: a MSG_HEADER marshalled inline as a nested structure, followed by the
        ''' 10-byte client code.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        ''' <summary>User ID</summary>
        Public Property ClientCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                ' Same 10-character rule as every ClientCode setter here. A longer ID keeps its
                ' first 10 characters.
                Value = Value.PadRight(11).Remove(10)
                pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Logoff reply laid out as the header, then a two-byte Status, then a 50-byte message.
    ''' </summary>
    Public Structure ClientLogOffResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Status As Short   '2

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pMsg() As Byte '50

        ''' <summary>Message of invalid ID or Password</summary>
        Public Property Msg() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                ' PadRight(51).Remove(50) yields exactly 50 characters. For example, a
                ' 60-character message keeps its first 50.
                Value = Value.PadRight(51).Remove(50)
                pMsg = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>User Login Capabilities</summary>
    Public Structure ClientLoginRequestEnc
        ''' <summary>
        ''' Field order is the marshalled order: client code 10, email 50, password 12, local and
        ''' public IP 15 each, HD serial 15, MAC 20, machine ID 20 and version 12 bytes, then the
        ''' RequestNo byte, the 10-byte 2PIN field and ConnectionType.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        ''' <summary>User ID</summary>
        Public Property ClientCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pEmailID() As Byte
        ''' <summary>Email ID</summary>
        Public Property EmailID() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pEmailID))
            End Get
            Set(ByVal Value As String)
                ' An email address longer than 50 characters is cut to its first 50, so the value
                ' sent no longer matches the full address.
                Value = Value.PadRight(51).Remove(50)
                pEmailID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pPassword() As Byte
        ''' <summary>Password</summary>
        Public Property Password() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pPassword))
            End Get
            Set(ByVal Value As String)
                ' Width 12: a 14-character password keeps only its first 12 characters.
                Value = Value.PadRight(13).Remove(12)
                pPassword = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pLocalIP() As Byte
        ''' <summary>Local IP</summary>
        Public Property LocalIP() As String
            Get
                If pLocalIP Is Nothing Then Return ""
                Return Trim(Encoding.ASCII.GetString(pLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pLocalIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pPublicIP() As Byte
        ''' <summary>Public IP</summary>
        Public Property PublicIP() As String
            Get
                If pPublicIP Is Nothing Then Return ""
                Return Trim(Encoding.ASCII.GetString(pPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pPublicIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pHDSerialNumber() As Byte
        ''' <summary>HD Serial Number</summary>
        Public Property HDSerialNumber() As String
            Get
                If pHDSerialNumber Is Nothing Then Return ""
                Return Trim(Encoding.ASCII.GetString(pHDSerialNumber))
            End Get
            Set(ByVal Value As String)
                ' Width 15, using PadRight(16).Remove(15).
                Value = Value.PadRight(16).Remove(15)
                pHDSerialNumber = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pMACAddress() As Byte
        ''' <summary>MAC Address</summary>
        Public Property MACAddress() As String
            Get

                ' Like the IP, HD serial and machine ID getters, this returns "" for an unset
                ' array; the other getters hand Nothing to GetString.
                If pMACAddress Is Nothing Then
                    Return ""
                End If

                Return Trim(Encoding.ASCII.GetString(pMACAddress))
            End Get
            Set(ByVal Value As String)
                ' Width 20, enough for a MAC address written as six hex pairs with separators (17
                ' characters) plus padding.
                Value = Value.PadRight(21).Remove(20)
                pMACAddress = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pMachineID() As Byte
        ''' <summary>Machine ID</summary>
        Public Property MachineID() As String
            Get
                If pMachineID Is Nothing Then Return ""
                Return Trim(Encoding.ASCII.GetString(pMachineID))
            End Get
            Set(ByVal Value As String)
                ' MachineID is 20 characters here but 12 in ClientPasswordChangeRequest.
                Value = Value.PadRight(21).Remove(20)
                pMachineID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pVersionNo() As Byte
        ''' <summary>Version No</summary>
        Public Property VersionNo() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pVersionNo))
            End Get
            Set(ByVal Value As String)
                ' Width 12, using PadRight(13).Remove(12).
                Value = Value.PadRight(13).Remove(12)
                pVersionNo = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>Request No</summary>
        Public RequestNo As Byte

        ''' <summary>
        ''' Width 10, using the same pad-and-cut setter as ClientCode.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pMy2PIN() As Byte
        ''' <summary>2PIN Enable</summary>
        Public Property sMy2PIN() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMy2PIN))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pMy2PIN = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' No MarshalAs attribute narrows this enum, so it is marshalled at its underlying type,
        ''' unlike the U1 enum fields in ScripDetails.
        ''' </summary>
        Public ConnectionType As ClientConnectionTypes
    End Structure
    ''' <summary>
    ''' Login reply. After the header come the success byte and server time, then three endpoint
    ''' groups: TCP broadcast (local and public IP, then port), UDP broadcast (one IP, then port)
    ''' and interactive (local and public IP, then port). These are followed by a client type, a
    ''' 50-byte message, two UInt32 stamps, a date, a run of single-byte flags, the OTP credential
    ''' ID and five allow flags.
    ''' </summary>
    Public Structure ClientLoginResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        ''' <summary>
        ''' Occupies exactly one byte in the marshalled record.
        ''' </summary>
        <MarshalAs(UnmanagedType.I1)> Public Success As Byte
        Public ServerDt As DateTime

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pLastLogin() As Byte
        ''' <summary>Last Login Details</summary>
        Public Property LastLogin() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pLastLogin))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pLastLogin = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pTCPBcastLocalIP() As Byte
        ''' <summary>TCP Broadcast Local IP</summary>
        Public Property TCPBcastLocalIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pTCPBcastLocalIP))
            End Get
            Set(ByVal Value As String)
                ' Every IP field in this reply uses width 15 with PadRight(16).Remove(15).
                Value = Value.PadRight(16).Remove(15)
                pTCPBcastLocalIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pTCPBcastPublicIP() As Byte
        ''' <summary>TCP Broadcast Public IP</summary>
        Public Property TCPBcastPublicIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pTCPBcastPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pTCPBcastPublicIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>TCP Broadcast Port</summary>
        Public TCPBCastPort As UInt16

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pUDPBcastIP() As Byte
        ''' <summary>UDP Broadcast IP</summary>
        Public Property UDPBcastIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUDPBcastIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pUDPBcastIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>UDP Broadcast Port</summary>
        Public UDPBCastPort As UInt16

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pInteractiveLocalIP() As Byte
        ''' <summary>Interactive Local IP</summary>
        Public Property InteractiveLocalIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pInteractiveLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pInteractiveLocalIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pInteractivePublicIP() As Byte
        ''' <summary>Interactive Public IP</summary>
        Public Property InteractivePublicIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pInteractivePublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pInteractivePublicIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>Interactive Port</summary>
        Public InteractivePort As UInt16

        ''' <summary>Client Type</summary>
        Public ClientType As UInt16

        ''' <summary>
        ''' Width 50, like LastLogin, using PadRight(51).Remove(50).
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pMsg() As Byte
        ''' <summary>Invalid ID or Password</summary>
        Public Property Msg() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(51).Remove(50)
                pMsg = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>Last Password Modification</summary>
        Public LastPasswordModify As UInt32

        ''' <summary>Last Accessed Time</summary>
        Public LastAccessedTime As UInt32

        ''' <summary>Cleare date</summary>
        Public CleareDt As DateTime

        ''' <summary>Version Changed</summary>
        Public VersionChanged As Byte

        ''' <summary>Tag of Profit Loss Modification</summary>
        Public IsPLMDefined As Byte

        ''' <summary>Profit Loss Modification</summary>
        Public IsPLM As Byte

        ''' <summary>ID Bound</summary>
        Public IsIDBound As Byte

        ''' <summary>ID Bound 2</summary>
        Public IsIDBound2 As Byte

        ''' <summary>PLM Allowed</summary>
        Public PLMsAllowed As Byte

        ''' <summary>Bulk Order Allowed</summary>
        Public BulkOrderAllowed As Byte

        ''' <summary>Running Authorization</summary>
        Public RunningAuthorization As Byte

        ''' <summary>
        ''' Same 15-character width as OTPValidation.OTPCredentialID, so a value read here fits
        ''' there without being cut.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pOTPCredentialID() As Byte
        ''' <summary>OTP Credential ID</summary>
        Public Property OTPCredentialID() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOTPCredentialID))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' Five one-byte flags end the record, placed after the OTP credential array.
        ''' </summary>
        Public AllowNSECash As Byte
        Public AllowNSEFo As Byte
        Public AllowBSECash As Byte
        Public AllowMCXComm As Byte
        Public AllowNSECurrency As Byte
    End Structure
    'Password change
    Public Structure ClientPasswordChangeRequest
        ''' <summary>
        ''' Password change record. The old and new passwords are 12 characters each, like Password
        ''' in ClientLoginRequestEnc, but MachineID is 12 here against 20 there. A 20-character
        ''' machine ID copied across therefore loses its last 8 characters.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        ''' <summary>User ID</summary>
        Public Property ClientCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(11).Remove(10)
                pClientCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pOldPassword() As Byte
        ''' <summary>Current Password</summary>
        Public Property OldPassword() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOldPassword))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(13).Remove(12)
                pOldPassword = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pNewPassword() As Byte
        ''' <summary>New Password</summary>
        Public Property NewPassword() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pNewPassword))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(13).Remove(12)
                pNewPassword = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pLocalIP() As Byte
        ''' <summary>Local IP</summary>
        Public Property LocalIP() As String
            Get
                ' Width 15, using the same IP pad-and-cut rule as the login request.
                Return Trim(Encoding.ASCII.GetString(pLocalIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pLocalIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pPublicIP() As Byte
        ''' <summary>Public IP</summary>
        Public Property PublicIP() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pPublicIP))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pPublicIP = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pHDSerialNumber() As Byte
        ''' <summary>HD Serial Number</summary>
        Public Property HDSerialNumber() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pHDSerialNumber))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pHDSerialNumber = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pMACAddress() As Byte
        ''' <summary>MAC Address</summary>
        Public Property MACAddress() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMACAddress))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(21).Remove(20)
                pMACAddress = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pMachineID() As Byte
        ''' <summary>Machine ID</summary>
        Public Property MachineID() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pMachineID))
            End Get
            Set(ByVal Value As String)
                ' Width 12, using PadRight(13).Remove(12).
                Value = Value.PadRight(13).Remove(12)
                pMachineID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Two 15-character fields, credential ID then code, in that marshalled order, each with the
    ''' pad-and-cut setter.
    ''' </summary>
    Public Structure OTPValidation
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pOTPCredentialID() As Byte
        ''' <summary>OTP Credential ID</summary>
        Public Property OTPCredentialID() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOTPCredentialID))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialID = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pOTPCredentialCode() As Byte
        ''' <summary>OTP Credential Code</summary>
        Public Property OTPCredentialCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOTPCredentialCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(16).Remove(15)
                pOTPCredentialCode = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' The only structure here with an explicit StructLayout. Sequential with Pack 2 aligns each
    ''' field to at most a 2-byte boundary, so MsgDt starts at offset 2, directly after the two
    ''' leading bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure EMDT_Data

        Public Exch As Byte
        Public ExchType As Byte
        Public MsgDt As DateTime

        ''' <summary>
        ''' Message text area of 239 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=239)> Private pExchMsg() As Byte
        Public Property ExchMsg() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pExchMsg))
            End Get

            Set(ByVal Value As String)
                ' PadRight(240).Remove(239) yields exactly 239 characters. For example, a
                ' 300-character exchange message keeps its first 239.
                Value = Value.PadRight(240).Remove(239)
                pExchMsg = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure
    ''' <summary>
    ''' Marked Serializable so the .NET serializers can store it. Its two enum fields and the five
    ''' flag bytes after Symbol are each marshalled as one unsigned byte (U1).
    ''' </summary>
    <Serializable()>
    Public Structure ScripDetails

        Public ScripCode As Integer

        <MarshalAs(UnmanagedType.U1)> Public Exchange As ExchangeEnum
        <MarshalAs(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum

        ''' <summary>
        ''' Series takes 2 bytes and Symbol 10 bytes in the marshalled record, between the exchange
        ''' bytes and the flag bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte

        <MarshalAs(UnmanagedType.U1)> Public Category As Byte
        <MarshalAs(UnmanagedType.U1)> Public HairCut As Byte
        <MarshalAs(UnmanagedType.U1)> Public AllowedInMaster As Byte
        <MarshalAs(UnmanagedType.U1)> Public AllowedToTrade As Byte
        <MarshalAs(UnmanagedType.U1)> Public TradeToTrade As Byte

        ''' <summary>
        ''' The timestamp and the four prices are unsigned 32-bit values, so none of them can hold a
        ''' negative number.
        ''' </summary>
        Public MasterUpdatedOn As UInt32
        Public Open As UInt32
        Public PreviousClose As UInt32
        Public High As UInt32
        Public Low As UInt32

        Public Property Series() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSeries))
            End Get
            Set(ByVal value As String)
                ' Pads to two characters before encoding. For example, "E" becomes "E " and
                ' encodes to two bytes.
                pSeries = Encoding.ASCII.GetBytes(value.PadRight(2))
            End Set
        End Property
        Public Property Symbol() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                ' Pads to ten characters. For example, "ABC" becomes "ABC" plus seven spaces,
                ' giving ten bytes after ASCII encoding, and the getter trims the spaces back off.
                pSymbol = Encoding.ASCII.GetBytes(value.PadRight(10))
            End Set
        End Property
    End Structure
    'Scripmaster Web Response
    Partial Public Structure ScripMasterResponse
        ''' <summary>
        ''' After the header and the two one-byte exchange fields, holds two 75-character URI
        ''' fields, then 10-byte UserID and Password arrays.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        <MarshalAs(UnmanagedType.U1)> Public Exchange As ExchangeEnum
        <MarshalAs(UnmanagedType.U1)> Public ExchangeType As ExchangeTypeEnum

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=75)> Private pURILocal() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=75)> Private pURIPublic() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pUserID() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pPassword() As Byte

        Public Property URILocal() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pURILocal))
            End Get
            Set(ByVal Value As String)
                ' PadRight(76).Remove(75) yields exactly 75 characters, so a 90-character URI
                ' loses its last 15 characters and then names a different address.
                Value = Value.PadRight(76).Remove(75)
                pURILocal = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property URIPublic() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pURIPublic))
            End Get
            Set(ByVal Value As String)
                ' Same 75-character rule as URILocal.
                Value = Value.PadRight(76).Remove(75)
                pURIPublic = Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

#End Region

End Module
