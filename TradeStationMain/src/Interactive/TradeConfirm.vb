' Maps the fixed-layout trade confirmations of the exchange order interface onto sequential
' structures with 2-byte packing, so a raw message buffer can be marshalled straight into them.
' The numbers in the cash and F&O messages are big-endian: each property swaps its field to host
' order with IPAddress.NetworkToHostOrder when it is read, and the field itself stays in wire
' order. TRADE_FILL holds the block that the cash and F&O confirmations share. Both message
' structures embed it after the header and forward their properties to it, so a change to its
' layout moves every later field in both. ST_ORDER_FLAGS packs order flags into two bytes that are
' read and set by bit mask. The InteractiveBSE Trade_Data fields are read as stored, and text
' fields are decoded as ASCII and trimmed.
Namespace Interactive

    ''' <summary>
    ''' Order flags of the exchange (NNF) order messages: two bytes of bit flags. First byte AON,
    ''' IOC, GTC, Day, MIT, SL, Market, ATO; second byte Frozen, Modified, Traded, MatchedInd, MF
    ''' (from bit 3 on), the layout of Custom.ST_ORDER_FLAGS_CURR.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure ST_ORDER_FLAGS
        ''' <summary>
        ''' First flag byte. The bit values 1, 2, 4, 8, 16, 32, 64 and 128 belong to AON, IOC, GTC,
        ''' Day, MIT, SL, Market and ATO, in that order. For example, a byte of &amp;H42 (66 = 64 +
        ''' 2) reads as IOC and Market set, and every other flag clear.
        ''' </summary>
        Dim pByte1 As Byte
        ''' <summary>
        ''' Second flag byte. Only the bit values 8 to 128 have properties. Bits 1, 2 and 4 pass
        ''' through untouched, because each setter changes only its own mask.
        ''' </summary>
        Dim pByte2 As Byte

        ''' <summary>
        ''' Returns b with the mask bits forced on when value is True and off when it is False,
        ''' leaving every other bit as it was. With b = &amp;H05, mask 4 and False, the result is
        ''' &amp;H01. With b = &amp;H21, mask 2 and True, the result is &amp;H23.
        ''' </summary>
        Private Shared Function SetBit(ByVal b As Byte, ByVal mask As Byte, ByVal value As Boolean) As Byte
            ' IIf evaluates both branches and returns Object, which the Byte return type converts
            ' back. Both branches stay within 0 to 255, because Not applied to a Byte yields a
            ' Byte.
            Return IIf(value, b Or mask, b And Not mask)
        End Function

        ''' <summary>
        ''' Each flag property pairs a getter that tests one mask with a setter that rewrites the
        ''' same mask through SetBit. If a getter and its setter ever used different masks, a flag
        ''' written through one property would read back through another.
        ''' </summary>
        Property AON() As Boolean
            Get
                ' Any nonzero result counts as set, so the getter ignores every bit outside its
                ' own mask.
                Return (pByte1 And 1) <> 0
            End Get
            Set(ByVal value As Boolean)
                ' The structure is a value type, so the setter changes only the instance it is
                ' called on. A copy taken before the assignment keeps the old flag.
                pByte1 = SetBit(pByte1, 1, value)
            End Set
        End Property
        Property IOC() As Boolean
            Get
                Return (pByte1 And 2) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 2, value)
            End Set
        End Property
        Property GTC() As Boolean
            Get
                Return (pByte1 And 4) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 4, value)
            End Set
        End Property
        Property Day() As Boolean
            Get
                Return (pByte1 And 8) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 8, value)
            End Set
        End Property
        Property MIT() As Boolean
            Get
                Return (pByte1 And 16) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 16, value)
            End Set
        End Property
        Property SL() As Boolean
            Get
                Return (pByte1 And 32) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 32, value)
            End Set
        End Property
        Property Market() As Boolean
            Get
                Return (pByte1 And 64) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 64, value)
            End Set
        End Property
        Property ATO() As Boolean
            Get
                Return (pByte1 And 128) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte1 = SetBit(pByte1, 128, value)
            End Set
        End Property
        ''' <summary>
        ''' The used part of the second byte starts at bit value 8. Setting Frozen on a byte of 0
        ''' gives 8, and on &amp;H30 (Modified and Traded set) it gives &amp;H38.
        ''' </summary>
        Property Frozen() As Boolean
            Get
                Return (pByte2 And 8) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte2 = SetBit(pByte2, 8, value)
            End Set
        End Property
        Property Modified() As Boolean
            Get
                Return (pByte2 And 16) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte2 = SetBit(pByte2, 16, value)
            End Set
        End Property
        Property Traded() As Boolean
            Get
                Return (pByte2 And 32) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte2 = SetBit(pByte2, 32, value)
            End Set
        End Property
        Property MatchedInd() As Boolean
            Get
                Return (pByte2 And 64) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte2 = SetBit(pByte2, 64, value)
            End Set
        End Property
        ''' <summary>
        ''' MF is the top bit of the second byte. Any second byte of &amp;H80 or above reads MF as
        ''' True, whatever the lower bits hold.
        ''' </summary>
        Property MF() As Boolean
            Get
                Return (pByte2 And 128) <> 0
            End Get
            Set(ByVal value As Boolean)
                pByte2 = SetBit(pByte2, 128, value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Symbol (10) and series (2) of an NSE cash security.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure SEC_INFO
        ''' <summary>
        ''' Ten ASCII bytes, exactly as received. Until the structure is filled by marshalling, this
        ''' array is Nothing, and the Symbol getter's GetString call then throws
        ''' ArgumentNullException.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=10)>
        Private pSymbol() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=2)>
        Private pSeries() As Byte
        Public ReadOnly Property Symbol() As String
            Get
                ' Trim removes only leading and trailing spaces. "ABC" followed by seven spaces
                ' yields "ABC", but NUL bytes used as padding would stay in the string.
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
        End Property
        Public ReadOnly Property Series() As String
            Get
                ' The field is two bytes, so at most two characters come back after trimming.
                Return Trim(System.Text.Encoding.ASCII.GetString(pSeries))
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' The exchange's trade confirmation of an NSE cash order (big-endian numbers, read-only): the
    ''' layout of Custom.TRADE_CONFIRM_CURR up to the activity time and counter order, then the
    ''' security as symbol and series.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure MS_TRADE_CONFIRM
        ''' <summary>
        ''' The header comes first. Sequential layout with Pack 2 places every later field after it
        ''' in declaration order, so adding, removing or resizing a field shifts all the offsets
        ''' that follow and misreads the message.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Header As Custom.icurrMSG_HEADER
        ''' <summary>
        ''' The shared fill block. The ten properties below read through it, so the byte-order swap
        ''' is done once, in TRADE_FILL.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Fill As TRADE_FILL
        ''' <summary>
        ''' Kept in wire order with no accessor. Reading it needs NetworkToHostOrder, like the fill
        ''' fields do.
        ''' </summary>
        Private pCounterTraderOrderNumber As Int64
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=5)>
        Private pCounterBrokerId() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim SecInfo As SEC_INFO
        ''' <summary>
        ''' Counting from the counter order number, the 8-byte number, 5-byte broker id and 12-byte
        ''' SecInfo end on an odd offset (25). This byte moves BookType to an even one.
        ''' </summary>
        Dim Reserved2 As Byte
        ''' <summary>
        ''' BookType, NewVolume and ProClient have no accessors and stay big-endian as received.
        ''' </summary>
        Private pBookType As Short
        Private pNewVolume As Int32
        Private pProClient As Short

        ''' <summary>
        ''' From here on every property forwards to Fill. The cash message, the F&amp;O message and
        ''' the commodity wrapper therefore return the same values from the same fill bytes.
        ''' </summary>
        Public ReadOnly Property ResponseOrderNumber() As Double
            Get
                Return Fill.ResponseOrderNumber
            End Get
        End Property
        Public ReadOnly Property AccountNum() As String
            Get
                Return Fill.AccountNum
            End Get
        End Property
        Public ReadOnly Property BuySell() As Short
            Get
                Return Fill.BuySell
            End Get
        End Property
        Public ReadOnly Property OriginalVol() As Int32
            Get
                Return Fill.OriginalVol
            End Get
        End Property
        Public ReadOnly Property RemainingVol() As Int32
            Get
                Return Fill.RemainingVol
            End Get
        End Property
        Public ReadOnly Property Price() As Int32
            Get
                Return Fill.Price
            End Get
        End Property
        Public ReadOnly Property FillNumber() As Int32
            Get
                Return Fill.FillNumber
            End Get
        End Property
        Public ReadOnly Property FillQty() As Int32
            Get
                Return Fill.FillQty
            End Get
        End Property
        Public ReadOnly Property FillPrice() As Int32
            Get
                Return Fill.FillPrice
            End Get
        End Property
        Public ReadOnly Property ActivityTime() As Int32
            Get
                Return Fill.ActivityTime
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' The part every NNF trade confirmation shares, from the response order number to the
    ''' activity time (big-endian).
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure TRADE_FILL
        ''' <summary>
        ''' Eight bytes that hold a big-endian IEEE double, not an integer count. The
        ''' ResponseOrderNumber getter turns them into a Double.
        ''' </summary>
        Private pResponseOrderNumber As Int64
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=5)>
        Private pBrokerID() As Byte
        ''' <summary>
        ''' Occupies byte 13 of the fill after the 5-byte broker id, so TraderNum starts at offset
        ''' 14.
        ''' </summary>
        Dim Reserved1 As Byte
        ''' <summary>
        ''' TraderNum, DisclosedVol, DisclosedVolRemaining, Gtd and VolFilledToday have no
        ''' accessors. They are declared so that the fields after them sit at the right offsets.
        ''' </summary>
        Private pTraderNum As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=10)>
        Private pAccountNum() As Byte
        Private pBuySell As Short
        Private pOriginalVol As Int32
        Private pDisclosedVol As Int32
        Private pRemainingVol As Int32
        Private pDisclosedVolRemaining As Int32
        Private pPrice As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Order_Flag As ST_ORDER_FLAGS
        Private pGtd As Int32
        Private pFillNumber As Int32
        Private pFillQty As Int32
        Private pFillPrice As Int32
        Private pVolFilledToday As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=2)>
        Private pActivityType() As Byte
        Private pActivityTime As Int32

        Public ReadOnly Property ResponseOrderNumber() As Double
            Get
                ' Swaps the eight bytes to host order, then reinterprets the bits as a Double
                ' without any numeric conversion. For example, the wire bytes 3F F0 00 00 00 00 00
                ' 00 load on a little-endian host as &H000000000000F03F. NetworkToHostOrder turns
                ' that into &H3FF0000000000000, whose bits as a Double are 1.0.
                Return BitConverter.Int64BitsToDouble(Net.IPAddress.NetworkToHostOrder(pResponseOrderNumber))
            End Get
        End Property
        Public ReadOnly Property AccountNum() As String
            Get
                ' Ten ASCII bytes with the surrounding spaces removed. An account field of all
                ' spaces yields an empty string.
                Return Trim(System.Text.Encoding.ASCII.GetString(pAccountNum))
            End Get
        End Property
        Public ReadOnly Property BuySell() As Short
            Get
                ' A two-byte swap. The wire bytes 00 01 load as 256 on a little-endian host and
                ' come back as 1. On a big-endian host NetworkToHostOrder returns the value
                ' unchanged, so the same code reads correctly on either.
                Return Net.IPAddress.NetworkToHostOrder(pBuySell)
            End Get
        End Property
        Public ReadOnly Property OriginalVol() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pOriginalVol)
            End Get
        End Property
        Public ReadOnly Property RemainingVol() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pRemainingVol)
            End Get
        End Property
        Public ReadOnly Property Price() As Int32
            Get
                ' The raw integer after the swap, with no scaling applied. The wire bytes 00 00 27
                ' 10 give 10000.
                Return Net.IPAddress.NetworkToHostOrder(pPrice)
            End Get
        End Property
        Public ReadOnly Property FillNumber() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pFillNumber)
            End Get
        End Property
        Public ReadOnly Property FillQty() As Int32
            Get
                ' Swapped the same way as the other Int32 fields. Each getter swaps again on every
                ' read, because the stored field is never converted in place.
                Return Net.IPAddress.NetworkToHostOrder(pFillQty)
            End Get
        End Property
        Public ReadOnly Property FillPrice() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pFillPrice)
            End Get
        End Property
        Public ReadOnly Property ActivityTime() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pActivityTime)
            End Get
        End Property
    End Structure

End Namespace

Namespace InteractiveFNO

    ''' <summary>
    ''' F&amp;O order flags: the same two bytes as the cash ones.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure ST_ORDER_FLAGS_FNO
        ''' <summary>
        ''' The cash flag structure embedded as a field, so this structure is laid out exactly as
        ''' those two bytes.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Flags As Interactive.ST_ORDER_FLAGS
        Property SL() As Boolean
            Get
                Return Flags.SL
            End Get
            Set(ByVal value As Boolean)
                ' Flags is a field, so this assignment updates the structure's own bytes through
                ' the inner SL setter.
                Flags.SL = value
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' The exchange's trade confirmation of an F&amp;O order: the shared fill part, the counter
    ''' order, then the token and contract (the layout of Custom.TRADE_CONFIRM_CURR).
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure MS_TRADE_CONFIRM_FNO
        ''' <summary>
        ''' The same header and fill as the cash message, so the shared properties below match
        ''' MS_TRADE_CONFIRM. The layouts differ only after the fill.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Header As Custom.icurrMSG_HEADER
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Fill As Interactive.TRADE_FILL
        ''' <summary>
        ''' The counter-side order number and broker id, with no accessors, kept big-endian as
        ''' received.
        ''' </summary>
        Private pOpOrderNumber As Int64
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=5)>
        Private pOpBrokerID() As Byte
        Private pToken As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim ContractDesc As Custom.CONTRACT_DESC_CURR
        ''' <summary>
        ''' OpenClose, OldOpenClose and BookType are single bytes and need no swap. Pack 2 aligns
        ''' the Int32 that follows to an even offset, which inserts a padding byte whenever these
        ''' three bytes leave the offset odd.
        ''' </summary>
        Dim OpenClose As Byte
        Dim OldOpenClose As Byte
        Dim BookType As Byte
        Private pNewVolume As Int32
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=10)>
        Private pOldAccountNum() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=12)>
        Private pParticipant() As Byte
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=12)>
        Private pOLDParticipant() As Byte
        Dim CoverUncover As Byte
        Dim OldCoverUncover As Byte
        ''' <summary>
        ''' Trailing single byte with no accessor. Because the last field is a Byte, Pack 2 rounds
        ''' the structure's size up to an even number.
        ''' </summary>
        Dim pGiveUpTrade As Byte

        Public ReadOnly Property Token() As Int32
            Get
                ' Four-byte swap. The wire bytes 00 00 D4 31 give 54321.
                Return Net.IPAddress.NetworkToHostOrder(pToken)
            End Get
        End Property
        Public ReadOnly Property ResponseOrderNumber() As Double
            Get
                Return Fill.ResponseOrderNumber
            End Get
        End Property
        Public ReadOnly Property AccountNum() As String
            Get
                Return Fill.AccountNum
            End Get
        End Property
        Public ReadOnly Property BuySell() As Short
            Get
                Return Fill.BuySell
            End Get
        End Property
        Public ReadOnly Property OriginalVol() As Int32
            Get
                Return Fill.OriginalVol
            End Get
        End Property
        Public ReadOnly Property RemainingVol() As Int32
            Get
                Return Fill.RemainingVol
            End Get
        End Property
        Public ReadOnly Property Price() As Int32
            Get
                Return Fill.Price
            End Get
        End Property
        Public ReadOnly Property FillNumber() As Int32
            Get
                Return Fill.FillNumber
            End Get
        End Property
        Public ReadOnly Property FillQty() As Int32
            Get
                Return Fill.FillQty
            End Get
        End Property
        Public ReadOnly Property FillPrice() As Int32
            Get
                Return Fill.FillPrice
            End Get
        End Property
        Public ReadOnly Property ActivityTime() As Int32
            Get
                Return Fill.ActivityTime
            End Get
        End Property
    End Structure

    ''' <summary>
    ''' Commodity (MCX, NCDEX) trades come in the F&amp;O layout.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure MS_TRADE_CONFIRM_FNO_Comm
        ''' <summary>
        ''' Embeds the whole F&amp;O message as its only field, so it has the same size and layout
        ''' and reads the same buffer. Each property goes through Trade and then through Fill.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.Struct)>
        Dim Trade As MS_TRADE_CONFIRM_FNO
        Public ReadOnly Property Token() As Int32
            Get
                Return Trade.Token
            End Get
        End Property
        Public ReadOnly Property ResponseOrderNumber() As Double
            Get
                Return Trade.ResponseOrderNumber
            End Get
        End Property
        Public ReadOnly Property AccountNum() As String
            Get
                Return Trade.AccountNum
            End Get
        End Property
        Public ReadOnly Property BuySell() As Short
            Get
                Return Trade.BuySell
            End Get
        End Property
        Public ReadOnly Property OriginalVol() As Int32
            Get
                Return Trade.OriginalVol
            End Get
        End Property
        Public ReadOnly Property RemainingVol() As Int32
            Get
                Return Trade.RemainingVol
            End Get
        End Property
        Public ReadOnly Property Price() As Int32
            Get
                Return Trade.Price
            End Get
        End Property
        Public ReadOnly Property FillNumber() As Int32
            Get
                Return Trade.FillNumber
            End Get
        End Property
        Public ReadOnly Property FillQty() As Int32
            Get
                Return Trade.FillQty
            End Get
        End Property
        Public ReadOnly Property FillPrice() As Int32
            Get
                Return Trade.FillPrice
            End Get
        End Property
        Public ReadOnly Property ActivityTime() As Int32
            Get
                Return Trade.ActivityTime
            End Get
        End Property
    End Structure

End Namespace

Namespace InteractiveBSE

    ''' <summary>
    ''' A BSE trade as the broker's server passes it on (host byte order, like BCTradeMsg around
    ''' it): ids, client, scrip, rate (paise, or 1/10000 for currency), quantity, "B"/"S" and the
    ''' trade time as years since 1900, month, day, hour, minute, second.
    ''' </summary>
    <Runtime.InteropServices.StructLayout(Runtime.InteropServices.LayoutKind.Sequential, Pack:=2)>
    Public Structure Trade_Data
        ''' <summary>
        ''' Read as stored. None of these fields passes through NetworkToHostOrder, unlike those of
        ''' the interactive messages above.
        ''' </summary>
        Dim TradeId As Int32
        ''' <summary>
        ''' With Pack 2 this eight-byte field starts right after the four-byte TradeId, at offset 4.
        ''' </summary>
        Dim TransactionId As Int64
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, sizeconst:=10)>
        Private pClientId() As Byte
        Dim ScripCode As Int32
        ''' <summary>
        ''' An integer in the smallest unit. A Rate of 12345 is 123.45 on the paise scale, or 1.2345
        ''' on the 1/10000 scale.
        ''' </summary>
        Dim Rate As Int32
        Dim Qty As Int32
        ''' <summary>
        ''' One ASCII byte. Comparing it with AscW("B") (66) or AscW("S") (83) tells the side.
        ''' </summary>
        Dim BuyOrSell As Byte
        ''' <summary>
        ''' Year through Second are six single bytes, so no padding falls between them. Adding 1900
        ''' to Year gives the calendar year.
        ''' </summary>
        Dim Year As Byte
        Dim Month As Byte
        Dim Day As Byte
        Dim Hour As Byte
        Dim Minute As Byte
        Dim Second As Byte
        Public ReadOnly Property ClientId() As String
            Get
                ' Ten ASCII bytes, trimmed of leading and trailing spaces only.
                Return Trim(System.Text.Encoding.ASCII.GetString(pClientId))
            End Get
        End Property
    End Structure

End Namespace
