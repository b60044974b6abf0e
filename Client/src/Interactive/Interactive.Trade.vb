' Fixed-layout structures that map raw exchange messages onto .NET values byte for byte through
' the interop marshaller: a three-integer header, a 16-bit word of order flags, and
' trade-confirmation records for the cash, derivatives and commodity segments plus one further
' trade layout. Every structure uses sequential layout with 2-byte packing, so fields sit in
' declaration order and each multi-byte number starts on an even offset, which fixes the sizes
' worked out below. Text arrives as fixed ASCII byte arrays in private fields and is exposed only
' through read-only properties that decode and trim it on each read. The derivatives flags type
' wraps the cash flags type, so both share one bit layout.
Imports System.Runtime.InteropServices

' The exchange-side trade records and order flags that Custom's wire structures carry.
Namespace Interactive

    ''' <summary>
    ''' Three 4-byte integers back to back with no padding, so the header is 12 bytes long.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure iCASH_HEADER
        Public SlotNo As Integer
        Public MsgLen As Integer
        Public MsgType As Integer
    End Structure

    ' Two bytes of flag bits, one per order attribute.
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure ST_ORDER_FLAGS
        ''' <summary>
        ''' The only field, so the structure is 2 bytes; bits 0 to 12 back the thirteen properties
        ''' below, and bits 13 to 15, which no property names, pass through SetBit unchanged.
        ''' </summary>
        Private pFlags As UShort
        Private Function GetBit(ByVal nBit As Integer) As Boolean
            ' With pFlags = 12 (bits 2 and 3 set), GetBit(2) tests 12 And 4 = 4 and returns True,
            ' while GetBit(0) tests 12 And 1 = 0 and returns False; Visual Basic masks a UShort
            ' shift count to 0 to 15, so nBit 16 would test bit 0 again.
            Return (pFlags And (1US << nBit)) <> 0
        End Function
        ''' <summary>
        ''' Changes pFlags of this instance only; since this is a structure, setting a flag on a
        ''' copy, such as one read out of a property or a collection, leaves the original word as it
        ''' was.
        ''' </summary>
        Private Sub SetBit(ByVal nBit As Integer, ByVal Value As Boolean)
            ' Setting ORs the one-bit mask in and clearing ANDs with its complement, so no other
            ' bit moves: from 5 (bits 0 and 2), SetBit(2, False) gives 5 And Not 4 = 1, and
            ' SetBit(3, True) then gives 1 Or 8 = 9.
            If Value Then pFlags = pFlags Or (1US << nBit) Else pFlags = pFlags And Not (1US << nBit)
        End Sub
        ''' <summary>
        ''' Each flag property is tied to one fixed bit number; changing a number changes how every
        ''' flag word already received is read, and ST_ORDER_FLAGS_FNO picks up the change through
        ''' its forwarding.
        ''' </summary>
        Public Property MF() As Boolean
            Get
                Return GetBit(0)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(0, Value)
            End Set
        End Property
        Public Property AON() As Boolean
            Get
                Return GetBit(1)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(1, Value)
            End Set
        End Property
        Public Property IOC() As Boolean
            Get
                Return GetBit(2)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(2, Value)
            End Set
        End Property
        Public Property GTC() As Boolean
            Get
                Return GetBit(3)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(3, Value)
            End Set
        End Property
        Public Property Day() As Boolean
            Get
                Return GetBit(4)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(4, Value)
            End Set
        End Property
        Public Property SL() As Boolean
            Get
                Return GetBit(5)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(5, Value)
            End Set
        End Property
        Public Property Market() As Boolean
            Get
                Return GetBit(6)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(6, Value)
            End Set
        End Property
        Public Property ATO() As Boolean
            Get
                Return GetBit(7)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(7, Value)
            End Set
        End Property
        Public Property Frozen() As Boolean
            Get
                Return GetBit(8)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(8, Value)
            End Set
        End Property
        Public Property Modified() As Boolean
            Get
                Return GetBit(9)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(9, Value)
            End Set
        End Property
        Public Property Traded() As Boolean
            Get
                Return GetBit(10)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(10, Value)
            End Set
        End Property
        Public Property MatchedInd() As Boolean
            Get
                Return GetBit(11)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(11, Value)
            End Set
        End Property
        Public Property MIT() As Boolean
            Get
                Return GetBit(12)
            End Get
            Set(ByVal Value As Boolean)
                SetBit(12, Value)
            End Set
        End Property
    End Structure

    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure SEC_INFO
        ''' <summary>
        ''' Two byte arrays inlined back to back, 10 and 2 bytes with no padding between them, so
        ''' SEC_INFO takes 12 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        Public ReadOnly Property Symbol() As String
            Get
                ' Decodes all 10 bytes as ASCII, where any byte above 127 becomes '?', then Trim
                ' strips spaces at both ends; Trim removes spaces only, so NUL padding survives as
                ' NUL characters in the string.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSymbol))
            End Get
        End Property
        Public ReadOnly Property Series() As String
            Get
                ' On a structure made with New rather than filled by the marshaller the array is
                ' Nothing, and GetString then throws ArgumentNullException.
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pSeries))
            End Get
        End Property
    End Structure

    ' A cash-segment trade as the exchange confirms it.
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure MS_TRADE_CONFIRM
        ''' <summary>
        ''' Offsets under 2-byte packing: the 8-byte order number at 0, account bytes at 8 to 17,
        ''' BuySell at 18, the six integers at 20 to 43 and SecInfo at 44, 56 bytes in all; adding
        ''' or reordering a field shifts every later offset.
        ''' </summary>
        Public ResponseOrderNumber As Double
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pAccountNum() As Byte
        Public BuySell As Short
        Public OriginalVol As Integer
        Public RemainingVol As Integer
        Public FillNumber As Integer
        Public FillQty As Integer
        Public FillPrice As Integer
        Public ActivityTime As Integer
        ''' <summary>
        ''' Marshalled inline as its 12 bytes rather than as a pointer, so the symbol and series
        ''' bytes follow ActivityTime directly.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public SecInfo As SEC_INFO
        Public ReadOnly Property AccountNum() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pAccountNum))
            End Get
        End Property
    End Structure

End Namespace

Namespace InteractiveFNO

    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure ST_ORDER_FLAGS_FNO
        ''' <summary>
        ''' The only field, so this type is also 2 bytes with the same bit numbers; pFlags is a
        ''' field, not a property, so each setter below updates this instance's word in place rather
        ''' than a copy.
        ''' </summary>
        Private pFlags As Interactive.ST_ORDER_FLAGS
        Public Property MF() As Boolean
            Get
                Return pFlags.MF
            End Get
            Set(ByVal Value As Boolean)
                pFlags.MF = Value
            End Set
        End Property
        Public Property AON() As Boolean
            Get
                Return pFlags.AON
            End Get
            Set(ByVal Value As Boolean)
                pFlags.AON = Value
            End Set
        End Property
        Public Property IOC() As Boolean
            Get
                Return pFlags.IOC
            End Get
            Set(ByVal Value As Boolean)
                pFlags.IOC = Value
            End Set
        End Property
        Public Property GTC() As Boolean
            Get
                Return pFlags.GTC
            End Get
            Set(ByVal Value As Boolean)
                pFlags.GTC = Value
            End Set
        End Property
        Public Property Day() As Boolean
            Get
                Return pFlags.Day
            End Get
            Set(ByVal Value As Boolean)
                pFlags.Day = Value
            End Set
        End Property
        Public Property SL() As Boolean
            Get
                Return pFlags.SL
            End Get
            Set(ByVal Value As Boolean)
                pFlags.SL = Value
            End Set
        End Property
        Public Property Market() As Boolean
            Get
                Return pFlags.Market
            End Get
            Set(ByVal Value As Boolean)
                pFlags.Market = Value
            End Set
        End Property
        Public Property ATO() As Boolean
            Get
                Return pFlags.ATO
            End Get
            Set(ByVal Value As Boolean)
                pFlags.ATO = Value
            End Set
        End Property
        Public Property Frozen() As Boolean
            Get
                Return pFlags.Frozen
            End Get
            Set(ByVal Value As Boolean)
                pFlags.Frozen = Value
            End Set
        End Property
        Public Property Modified() As Boolean
            Get
                Return pFlags.Modified
            End Get
            Set(ByVal Value As Boolean)
                pFlags.Modified = Value
            End Set
        End Property
        Public Property Traded() As Boolean
            Get
                Return pFlags.Traded
            End Get
            Set(ByVal Value As Boolean)
                pFlags.Traded = Value
            End Set
        End Property
        Public Property MatchedInd() As Boolean
            Get
                Return pFlags.MatchedInd
            End Get
            Set(ByVal Value As Boolean)
                pFlags.MatchedInd = Value
            End Set
        End Property
        Public Property MIT() As Boolean
            Get
                Return pFlags.MIT
            End Get
            Set(ByVal Value As Boolean)
                pFlags.MIT = Value
            End Set
        End Property
    End Structure

    ' A derivatives trade as the exchange confirms it; Token is the scrip code.
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure MS_TRADE_CONFIRM_FNO
        ''' <summary>
        ''' Same fields and offsets as MS_TRADE_CONFIRM through ActivityTime at 40, then a 4-byte
        ''' Token at 44 where the cash record has its 12-byte SEC_INFO, for 48 bytes.
        ''' </summary>
        Public ResponseOrderNumber As Double
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pAccountNum() As Byte
        Public BuySell As Short
        Public OriginalVol As Integer
        Public RemainingVol As Integer
        Public FillNumber As Integer
        Public FillQty As Integer
        Public FillPrice As Integer
        Public ActivityTime As Integer
        Public Token As Integer
        Public ReadOnly Property AccountNum() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pAccountNum))
            End Get
        End Property
    End Structure

    ' The commodity layout of the same record.
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure MS_TRADE_CONFIRM_FNO_Comm
        ''' <summary>
        ''' Field for field the same as MS_TRADE_CONFIRM_FNO, so the same 48 bytes read into either
        ''' type give the same values.
        ''' </summary>
        Public ResponseOrderNumber As Double
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pAccountNum() As Byte
        Public BuySell As Short
        Public OriginalVol As Integer
        Public RemainingVol As Integer
        Public FillNumber As Integer
        Public FillQty As Integer
        Public FillPrice As Integer
        Public ActivityTime As Integer
        Public Token As Integer
        Public ReadOnly Property AccountNum() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pAccountNum))
            End Get
        End Property
    End Structure

End Namespace

Namespace InteractiveBSE

    ' A BSE trade; Year counts from 1900.
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure Trade_Data
        ''' <summary>
        ''' Offsets: TransactionId at 0, TradeId at 8, ScripCode at 12, client bytes at 16 to 25 and
        ''' BuyOrSell at 26; 2-byte packing then leaves one padding byte so Qty starts at 28, Rate
        ''' at 32, and the six time bytes fill 36 to 41, for 42 bytes.
        ''' </summary>
        Public TransactionId As Long
        Public TradeId As Integer
        Public ScripCode As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientId() As Byte
        Public BuyOrSell As Byte
        Public Qty As Integer
        Public Rate As Integer
        ''' <summary>
        ''' The six time parts are neither checked nor combined here, so code that builds a DateTime
        ''' from them gets ArgumentOutOfRangeException for values such as Month 0 or Hour 24.
        ''' </summary>
        Public Year As Byte
        Public Month As Byte
        Public Day As Byte
        Public Hour As Byte
        Public Minute As Byte
        Public Second As Byte
        Public ReadOnly Property ClientId() As String
            Get
                Return Trim(System.Text.ASCIIEncoding.ASCII.GetString(pClientId))
            End Get
        End Property
    End Structure

End Namespace
