' Declares fixed-layout message structures for a trading link: login credentials, trade records
' and confirmations, order flags, contract descriptions, broker order confirmations and
' order-entry requests. Each text field is a private byte array whose MarshalAs SizeConst fixes
' its wire width, and each paired property pads or cuts the string to that width on set and
' decodes it as ASCII on get. Multi-byte numbers exposed through properties are held in network
' byte order, and the property swaps them on every get and set, so callers see host values while
' the raw field keeps the wire form. Plain Dim fields are stored exactly as assigned. Headers,
' flag sets and contract descriptions are embedded inline, so a whole message marshals as one
' contiguous block in declaration order.
Imports System.Net
Imports System.Runtime.InteropServices

Partial Public Module Custom

#Region "Structure"
    ' Byte Alignment To 2

#Region "Login"

    Partial Public Structure ScripMasterResponse
        ''' <summary>
        ''' The getter decodes the backing bytes as ASCII and trims surrounding spaces, so the
        ''' padding added by the setter does not come back to the caller.
        ''' </summary>
        Public Property UserID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pUserID))
            End Get
            Set(ByVal value As String)
                ' PadRight(11) followed by Remove(10) always yields exactly 10 characters. "AB12"
                ' becomes "AB12" plus six spaces, and a 15-character ID keeps only its first 10. A
                ' Nothing value throws here, before anything is stored.
                value = value.PadRight(10 + 1).Remove(10)
                ' ASCII gives one byte per character, so the array length equals 10. Characters
                ' outside ASCII are stored as '?'.
                pUserID = System.Text.Encoding.ASCII.GetBytes(value)

            End Set
        End Property

        ''' <summary>
        ''' Follows the same fixed-width rule as UserID: text is space-padded or cut on set and
        ''' trimmed on get.
        ''' </summary>
        Public Property Password() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pPassword))
            End Get
            Set(ByVal value As String)
                ' A password longer than 10 characters is silently cut to its first 10, so two
                ' passwords that differ only after that point store the same bytes.
                value = value.PadRight(10 + 1).Remove(10)
                pPassword = System.Text.Encoding.ASCII.GetBytes(value)


            End Set
        End Property
    End Structure

#End Region

#Region "Trade Structure"

    ''' <summary>
    ''' Trade record whose numeric fields are stored exactly as assigned, with no byte-order
    ''' swapping, unlike the *_CURR structures below. Only the text fields go through fixed-width
    ''' properties.
    ''' </summary>
    Public Structure CommonTrade
        ''' <summary>
        ''' The header is embedded inline, so its bytes come first in the marshaled block, ahead of
        ''' Exch and ExchType.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As Int32

        ''' <summary>
        ''' SizeConst 10 fixes the symbol's wire width. The backing array is Nothing until the
        ''' setter runs or unmarshaling fills it, so the getter needs one of those to have happened
        ''' first.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pSymbol() As Byte
        Public Property Symbol() As String
            Get
                ' Trim removes the space padding written by the setter, so a symbol set as "INFY"
                ' reads back as "INFY" rather than ten characters.
                Symbol = Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                ' Example: "INFY" is padded to 11 characters and then cut to 10, giving "INFY"
                ' plus six spaces. "VERYLONGSYMBOL" keeps only "VERYLONGSY".
                Value = Value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                ClientCode = Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                ' The value is padded or cut to exactly 10 characters to match SizeConst.
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Two-byte series field. Like every byte-array field here, it is written only through its
        ''' property.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pSeries() As Byte
        Public Property Series() As String
            Get
                ' This getter does not trim, so it always returns two characters: a series set as
                ' "E" reads back as "E " with the trailing space.
                Series = (System.Text.Encoding.ASCII.GetString(pSeries))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(2 + 1).Remove(2)
                pSeries = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' BuySell and the volume, price and ID fields below are plain values with no byte
        ''' swapping, unlike their counterparts in TRADE_CONFIRM_CURR.
        ''' </summary>
        Dim BuySell As Short

        Dim FillQty As Int32
        Dim FillPrice As Int32
        Dim OriginalVol As Int32
        Dim RemainingVol As Int32
        Dim ExchOrderID As Int64
        Dim ExchTradeID As Int32
        Dim ExchTradeTime As Int32
        Dim OrderFor As Byte

    End Structure


    ''' <summary>
    ''' Packs thirteen order flags into two bytes, one bit per property. With Pack 2 and two Byte
    ''' fields, the structure is exactly two bytes wide when nested in TRADE_CONFIRM_CURR.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure ST_ORDER_FLAGS_CURR

        ''' <summary>
        ''' Holds eight flags by bit value: AON 1, IOC 2, GTC 4, Day 8, MIT 16, SL 32, Market 64,
        ''' ATO 128. Each setter changes only its own bit.
        ''' </summary>
        Dim pByte1 As Byte
        Property AON() As Boolean
            Get
                ' Tests a single bit. With pByte1 = 5 (AON and GTC set), 5 And 1 = 1, so AON is
                ' True, and 5 And 2 = 0, so IOC is False.
                Return (pByte1 And 1) <> 0
            End Get

            Set(ByVal value As Boolean)

                ' Setting ORs in the bit, so setting a flag that is already on leaves the byte
                ' unchanged.
                If value Then
                    pByte1 = pByte1 Or 1
                Else
                    ' Clearing forces the bit on and then XORs it off, so the result is off
                    ' whatever the starting state. With pByte1 = 3: 3 Or 1 = 3, then 3 Xor 1 = 2.
                    ' With pByte1 = 2 the result is also 2.
                    pByte1 = pByte1 Or 1
                    pByte1 = pByte1 Xor 1
                End If

            End Set
        End Property

        Property IOC() As Boolean

            Get
                Return (pByte1 And 2) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 2
                Else
                    ' Same Or-then-Xor clear as AON, applied to bit value 2. With pByte1 = 6: 6 Or
                    ' 2 = 6, then 6 Xor 2 = 4.
                    pByte1 = pByte1 Or 2
                    pByte1 = pByte1 Xor 2
                End If

            End Set   'Immediate or Cancel

        End Property

        Property GTC() As Boolean

            Get
                Return (pByte1 And 4) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 4
                Else
                    ' Clears bit value 4 the same way. No other flag's bit is touched because both
                    ' operations use only this mask.
                    pByte1 = pByte1 Or 4
                    pByte1 = pByte1 Xor 4
                End If

            End Set  'Good Till Cancel

        End Property

        Property Day() As Boolean

            Get
                Return (pByte1 And 8) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 8
                Else
                    ' Bit value 8 in pByte1 is Day. The same bit value in pByte2 is Frozen, and
                    ' the two are independent.
                    pByte1 = pByte1 Or 8
                    pByte1 = pByte1 Xor 8
                End If

            End Set

        End Property

        Property MIT() As Boolean

            Get
                Return (pByte1 And 16) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 16
                Else
                    ' Same clear on bit value 16. With pByte1 = 17 (AON and MIT), the result is 1.
                    pByte1 = pByte1 Or 16
                    pByte1 = pByte1 Xor 16
                End If

            End Set 'Trigger Order 

        End Property

        Property SL() As Boolean

            Get
                Return (pByte1 And 32) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 32
                Else
                    ' Same clear on bit value 32.
                    pByte1 = pByte1 Or 32
                    pByte1 = pByte1 Xor 32
                End If

            End Set 'Stop Loss Book Order

        End Property

        Property Market() As Boolean

            Get
                ' Reads bit value 64. A byte of 65 reports both Market and AON as True.
                Return (pByte1 And 64) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 64
                Else
                    pByte1 = pByte1 Or 64
                    pByte1 = pByte1 Xor 64
                End If

            End Set 'Limit=0 else Market=1

        End Property

        Property ATO() As Boolean

            Get
                ' 128 is the top bit of the byte. Or and Xor on Byte values stay within 0 to 255,
                ' so setting or clearing it never overflows, and a byte of 255 reports every flag
                ' in pByte1 as True.
                Return (pByte1 And 128) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte1 = pByte1 Or 128
                Else
                    pByte1 = pByte1 Or 128
                    pByte1 = pByte1 Xor 128
                End If

            End Set 'At the opening

        End Property

        ''' <summary>
        ''' Second flag byte. Properties cover Frozen 8, Modified 16, Traded 32, MatchedInd 64 and
        ''' MF 128. Bit values 1, 2 and 4 have no property, so they keep whatever they were given or
        ''' unmarshaled with.
        ''' </summary>
        Dim pByte2 As Byte
        Property Frozen() As Boolean

            Get
                ' Frozen checks bit value 8 of the second byte, not the first, so it never
                ' reflects Day.
                Return (pByte2 And 8) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte2 = pByte2 Or 8
                Else
                    ' Or-then-Xor clear on bit value 8 of pByte2. With pByte2 = 24 (Frozen and
                    ' Modified), the result is 16.
                    pByte2 = pByte2 Or 8
                    pByte2 = pByte2 Xor 8
                End If

            End Set

        End Property

        Property Modified() As Boolean

            Get
                Return (pByte2 And 16) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte2 = pByte2 Or 16
                Else
                    ' Clears bit value 16 and leaves Frozen, Traded, MatchedInd and MF as they
                    ' were.
                    pByte2 = pByte2 Or 16
                    pByte2 = pByte2 Xor 16
                End If

            End Set

        End Property

        Property Traded() As Boolean

            Get
                Return (pByte2 And 32) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte2 = pByte2 Or 32
                Else
                    ' Clears bit value 32 of the second byte by the same two steps.
                    pByte2 = pByte2 Or 32
                    pByte2 = pByte2 Xor 32
                End If

            End Set

        End Property

        Property MatchedInd() As Boolean

            Get
                Return (pByte2 And 64) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte2 = pByte2 Or 64
                Else
                    ' Clears bit value 64 of the second byte.
                    pByte2 = pByte2 Or 64
                    pByte2 = pByte2 Xor 64
                End If

            End Set

        End Property

        Property MF() As Boolean

            Get
                Return (pByte2 And 128) <> 0
            End Get

            Set(ByVal value As Boolean)

                If value Then
                    pByte2 = pByte2 Or 128
                Else
                    ' Clears the top bit of pByte2. With pByte2 = 128 the result is 0.
                    pByte2 = pByte2 Or 128
                    pByte2 = pByte2 Xor 128
                End If

            End Set

        End Property

    End Structure

    ''' <summary>
    ''' Contract description embedded in the trade confirmation. With Pack 2, the fields sit at
    ''' offsets 0 (InstrumentName, 6 bytes), 6 (Symbol, 10), 16 (ExpiryDate), 20 (StrikePrice), 24
    ''' (OptionType, 2) and 26 (CALevel), for 28 bytes in all.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure CONTRACT_DESC_CURR
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> _
        Private pInstrumentName() As Byte
        Public Property InstrumentName() As String
            Get
                InstrumentName = Trim(System.Text.Encoding.ASCII.GetString(pInstrumentName))

            End Get
            Set(ByVal Value As String)
                ' Fits the text to six characters: "FUTIDX" is kept as is, and "OPT" becomes "OPT"
                ' plus three spaces.
                Value = Value.PadRight(6 + 1).Remove(6)
                pInstrumentName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pSymbol() As Byte
        Public Property Symbol() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Private pExpiryDate As Int32
        Public Property ExpiryDate() As Int32
            Get
                ' NetworkToHostOrder swaps the bytes on a little-endian host and does nothing on a
                ' big-endian one, so the field stays in wire order on either.
                Return Net.IPAddress.NetworkToHostOrder(pExpiryDate)
            End Get
            Set(ByVal Value As Int32)
                ' The setter uses the same call as the getter because a byte swap is its own
                ' inverse. On a little-endian host, storing 1 leaves the field holding 16777216
                ' (bytes 00 00 00 01), and the getter turns it back into 1.
                pExpiryDate = IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property

        Private pStrikePrice As Int32
        Public Property StrikePrice() As Int32
            Get
                ' Returns the swapped raw integer. No price scaling is applied here.
                StrikePrice = Net.IPAddress.NetworkToHostOrder(pStrikePrice)
            End Get
            Set(ByVal Value As Int32)
                pStrikePrice = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pOptionType() As Byte
        Public Property OptionType() As String
            Get
                ' OptionType is not trimmed, so a value set as "C" reads back as "C " with its
                ' padding.
                Return (System.Text.Encoding.ASCII.GetString(pOptionType))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(2 + 1).Remove(2)
                pOptionType = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Private pCALevel As Short
        Public Property CALevel() As Short
            Get
                ' The Short overload swaps just these two bytes, so on a little-endian host a
                ' level of 1 is held as 256.
                Return Net.IPAddress.NetworkToHostOrder(pCALevel)
            End Get
            Set(ByVal Value As Short)
                pCALevel = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property
    End Structure

    'Header
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure icurrMSG_HEADER
        ''' <summary>
        ''' Header for the *_CURR messages. With Pack 2, its fields fall at offsets 0, 2, 4, 8, 10,
        ''' 12, 14, 22, 30 and 38, making a 40-byte header that TRADE_CONFIRM_CURR embeds first.
        ''' </summary>
        Private piApiTcode As Short
        Public Property iApiTcode() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(piApiTcode)
            End Get
            Set(ByVal Value As Short)
                piApiTcode = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property

        Private piApiFuncId As Short
        Public Property iApiFuncId() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(piApiFuncId)
            End Get
            Set(ByVal Value As Short)
                piApiFuncId = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property

        Private pLogTime As Int32
        Public Property LogTime() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pLogTime)
            End Get
            Set(ByVal Value As Int32)
                ' The setter discards its argument and stores 0. A header filled through this
                ' property always carries a zero log time, and only bytes unmarshaled from a
                ' received message can read back non-zero.
                pLogTime = 0
            End Set

        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pAlphaChar() As Byte
        Public Property AlphaChar() As String
            Get
                ' Returned untrimmed, always two characters once set through the property.
                Return (System.Text.Encoding.ASCII.GetString(pAlphaChar))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(2 + 1).Remove(2)
                pAlphaChar = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property


        Private pTransCode As Short
        Public Property TransCode() As Short
            Get
                ' Swapped the same way as the API codes above. On a little-endian host a code of 1
                ' is held as 256.
                Return Net.IPAddress.NetworkToHostOrder(pTransCode)
            End Get
            Set(ByVal Value As Short)
                pTransCode = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property

        Private pErrorCode As Short
        Public Property ErrorCode() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(pErrorCode)
            End Get
            Set(ByVal Value As Short)
                ' As with LogTime, any assigned value is replaced by 0. A non-zero error code
                ' therefore only comes from received bytes.
                pErrorCode = 0
            End Set

        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
        Private pTimeStamp() As Byte
        Public Property Timestamp() As String
            Get
                ' Each timestamp is an eight-character text slot. Longer strings are cut to eight,
                ' and the getter keeps any padding.
                Return (System.Text.Encoding.ASCII.GetString(pTimeStamp))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(8 + 1).Remove(8)
                pTimeStamp = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
        Private pTimeStamp1() As Byte
        Public Property Timestamp1() As String
            Get
                Return (System.Text.Encoding.ASCII.GetString(pTimeStamp1))
            End Get
            Set(ByVal value As String)
                ' Same eight-character fit as Timestamp. "1234" is stored as "1234" plus four
                ' spaces.
                value = value.PadRight(8 + 1).Remove(8)
                pTimeStamp1 = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=8)> _
        Private pTimeStamp2() As Byte
        Public Property Timestamp2() As String
            Get
                Return (System.Text.Encoding.ASCII.GetString(pTimeStamp2))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(8 + 1).Remove(8)
                pTimeStamp2 = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Private pMessageLength As Short
        Public Property MessageLength() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(pMessageLength)
            End Get
            Set(ByVal Value As Short)
                ' The length is swapped like the other shorts. Nothing in this structure computes
                ' it, so whoever builds the message sets it.
                pMessageLength = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property
    End Structure

    ''' <summary>
    ''' Trade confirmation laid out inline with Pack 2: the 40-byte header, then order identity,
    ''' volumes and prices, the two flag bytes, fill details, the contract description and
    ''' counterparty data. Every Int32 and Short property swaps byte order.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure TRADE_CONFIRM_CURR
        ''' <summary>
        ''' The header is embedded first, so the ResponseOrderNumber bytes start at offset 40.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Dim Header As icurrMSG_HEADER
        Private pResponseOrderNumber As Int64
        Public Property ResponseOrderNumber() As Int64
            Get
                Return BitConverter.Int64BitsToDouble(Net.IPAddress.NetworkToHostOrder(pResponseOrderNumber))
            End Get
            Set(ByVal Value As Int64)
                pResponseOrderNumber = Net.IPAddress.NetworkToHostOrder(BitConverter.DoubleToInt64Bits(Value))
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=5)> _
        Private pBrokerID() As Byte
        Public Property BrokerID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pBrokerID))
            End Get
            Set(ByVal Value As String)
                ' The value is padded or cut to exactly 5 characters to match SizeConst.
                Value = Value.PadRight(5 + 1).Remove(5)
                pBrokerID = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' BrokerID occupies offsets 48 to 52 and this byte 53, so TraderNum starts at 54. Pack 2
        ''' allows that offset, where natural alignment would push an Int32 to 56.
        ''' </summary>
        Dim Reserved1 As Byte

        Private pTraderNum As Int32
        Public Property TraderNum() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pTraderNum)
            End Get
            Set(ByVal Value As Int32)
                ' Same self-inverse swap as every Int32 property here. Reading returns the host
                ' value.
                pTraderNum = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pAccountNum() As Byte
        Public Property AccountNum() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pAccountNum))
            End Get
            Set(ByVal Value As String)
                ' Account number is fitted to 10 characters and trimmed on read, like ClientCode
                ' elsewhere in this module.
                Value = Value.PadRight(10 + 1).Remove(10)
                pAccountNum = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Private pBuySell As Short
        Public Property BuySell() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(pBuySell)
            End Get
            Set(ByVal Value As Short)
                ' BuySell is a Short here and is swapped, whereas CommonTrade keeps its BuySell
                ' unswapped.
                pBuySell = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        ''' <summary>
        ''' Volumes and prices are 32-bit integers held in network order. The raw fields are
        ''' private, so arithmetic on them must go through the properties to see host values.
        ''' </summary>
        Private pOriginalVol As Int32
        Public Property OriginalVol() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pOriginalVol)
            End Get
            Set(ByVal Value As Int32)
                pOriginalVol = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pDisclosedVol As Int32
        Public Property DisclosedVol() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pDisclosedVol)
            End Get
            Set(ByVal Value As Int32)
                pDisclosedVol = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pRemainingVol As Int32
        Public Property RemainingVol() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pRemainingVol)
            End Get
            Set(ByVal Value As Int32)
                pRemainingVol = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pDisclosedVolRemaining As Int32
        Public Property DisclosedVolRemaining() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pDisclosedVolRemaining)
            End Get
            Set(ByVal Value As Int32)
                pDisclosedVolRemaining = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pPrice As Int32
        Public Property Price() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pPrice)
            End Get
            Set(ByVal Value As Int32)
                pPrice = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        ''' <summary>
        ''' The two flag bytes are not byte-swapped. Each flag keeps its bit position whatever the
        ''' host order.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Dim Order_Flag As ST_ORDER_FLAGS_CURR

        Private pGtd As Int32
        Public Property Gtd() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pGtd)
            End Get
            Set(ByVal Value As Int32)
                ' Swapped like the volumes. The value is returned as a plain integer with no date
                ' conversion.
                pGtd = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pFillNumber As Int32
        Public Property FillNumber() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pFillNumber)
            End Get
            Set(ByVal Value As Int32)
                pFillNumber = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pFillQty As Int32
        Public Property FillQty() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pFillQty)
            End Get
            Set(ByVal Value As Int32)
                ' Fill quantity and price follow FillNumber and are swapped the same way.
                pFillQty = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pFillPrice As Int32
        Public Property FillPrice() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pFillPrice)
            End Get
            Set(ByVal Value As Int32)
                pFillPrice = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pVolFilledToday As Int32
        Public Property VolFilledToday() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pVolFilledToday)
            End Get
            Set(ByVal Value As Int32)
                pVolFilledToday = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pActivityType() As Byte
        Public Property ActivityType() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pActivityType))
            End Get
            Set(ByVal Value As String)
                ' Two-character activity type. Unlike the header's text fields, it is trimmed on
                ' read.
                Value = Value.PadRight(2 + 1).Remove(2)
                pActivityType = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Private pActivityTime As Int32
        Public Property ActivityTime() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pActivityTime)
            End Get
            Set(ByVal Value As Int32)
                pActivityTime = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Private pOpOrderNumber As Int64
        Public Property OpOrderNumber() As Int64
            Get
                Return BitConverter.Int64BitsToDouble(Net.IPAddress.NetworkToHostOrder(pOpOrderNumber))
            End Get
            Set(ByVal Value As Int64)
                pOpOrderNumber = Net.IPAddress.NetworkToHostOrder(BitConverter.DoubleToInt64Bits(Value))
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=5)> _
        Private pOpBrokerID() As Byte
        Public Property OpBrokerID() As String
            Get
                Return Trim(System.Text.Encoding.ASCII.GetString(pOpBrokerID))
            End Get
            Set(ByVal Value As String)
                ' PadRight(6) then Remove(5) is the same five-character fit as BrokerID, written
                ' without the + 1.
                Value = Value.PadRight(6).Remove(5)
                pOpBrokerID = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Private pTokenNo As Int32
        Public Property TokenNo() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pTokenNo)
            End Get
            Set(ByVal Value As Int32)
                ' Token number is held in network order like the other Int32 fields.
                pTokenNo = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        ''' <summary>
        ''' Embeds the 28-byte contract description inline, after TokenNo.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Dim ContractDesc As CONTRACT_DESC_CURR

        ''' <summary>
        ''' Single bytes have no byte order, so these are plain fields.
        ''' </summary>
        Dim OpenClose As Byte
        Dim OldOpenClose As Byte
        Dim BookType As Byte

        Private pNewVolume As Int32
        Public Property NewVolume() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pNewVolume)
            End Get
            Set(ByVal Value As Int32)
                ' Swapped like OriginalVol. Reading the field directly would give byte-reversed
                ' numbers on a little-endian host.
                pNewVolume = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pOldAccountNum() As Byte

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> _
        Private pParticipant() As Byte

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=12)> _
        Private pOLDParticipant() As Byte

        Dim CoverUncover As Byte   ' COVER OR UNCOVER
        Dim OldCoverUncover As Byte    '  in case of cover the old flag 
        Dim pGiveUpTrade As Byte    ' how to get the give up trader when login is from broker 

    End Structure

    ''' <summary>
    ''' Structure for BC trade message.
    ''' </summary>
    Public Structure BCTradeMsg
        ''' <summary>
        ''' The header is embedded first. Unlike the *_CURR messages, nothing in this structure
        ''' swaps byte order.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)>
        Dim MsgHeader As MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte

        <MarshalAs(UnmanagedType.Struct)>
        Dim TradeData As InteractiveBSE.Trade_Data

        ''' <summary>
        ''' Quantities are unsigned 32-bit values stored exactly as assigned.
        ''' </summary>
        Dim OriginalQty As UInt32
        Dim RemainingQty As UInt32

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pSymbol() As Byte
        Public Property Symbol() As String
            Get
                Symbol = Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                ' Same 10-character fit as the other Symbol properties: longer symbols lose their
                ' tail.
                Value = Value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Dim OrderFor As Byte


    End Structure

    ''' <summary>
    ''' Confirmation that links a local order ID, a broker order ID and an exchange order ID to a
    ''' status and a 100-byte message text. All numbers are stored exactly as assigned.
    ''' </summary>
    Public Structure BrokerOrderConfirmation
        <MarshalAs(UnmanagedType.Struct)>
        Dim MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                ClientCode = Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' Local IDs are 16-bit unsigned, so they range from 0 to 65535.
        ''' </summary>
        Dim LocalOrderID As UInt16

        Dim BrokerOrderID As UInt32

        Dim ExchOrderID As UInt64

        Dim Status As Int16

        Dim ExchType As Byte
        Dim Exch As Byte


        ''' <summary>
        ''' SizeConst 100 fixes the message text at 100 bytes.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)> _
        Private pMsg() As Byte

        Public Property Msg() As String
            Get
                Msg = Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get
            Set(ByVal Value As String)
                ' Messages over 100 characters are cut to their first 100. Shorter ones are
                ' space-padded, and the getter trims that padding.
                Value = Value.PadRight(100 + 1).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Dim Time As UInt32

    End Structure


    ''' <summary>
    ''' Confirmation carrying separate local and broker IDs for a normal leg and an SL leg, plus, at
    ''' the end, a profit leg with its price and a trigger price. All legs share one exchange order
    ''' ID, status and message.
    ''' </summary>
    Public Structure BrokerOrderConfirmationForSuperMultiple
        <MarshalAs(UnmanagedType.Struct)>
        Dim MsgHeader As MSG_HEADER

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                ClientCode = Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' The normal and SL local IDs sit side by side, each a 16-bit unsigned value.
        ''' </summary>
        Dim LocalOrderIDNormal As UInt16

        Dim LocalOrderIDSL As UInt16

        Dim BrokerOrderIDNormal As UInt32

        Dim BrokerOrderIDSL As UInt32


        Dim ExchOrderID As UInt64

        Dim Status As Int16

        Dim ExchType As Byte
        Dim Exch As Byte


        ''' <summary>
        ''' 100-byte message text. It is set and read only through the Msg property below.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=100)> _
        Private pMsg() As Byte

        ''' <summary>
        ''' Sequential layout follows field declaration order and properties take no space, so Time
        ''' sits right after the 100 message bytes even though it is declared before the Msg
        ''' property.
        ''' </summary>
        Dim Time As UInt32
        Public Property Msg() As String

            Get
                Msg = Trim(System.Text.Encoding.ASCII.GetString(pMsg))
            End Get

            Set(ByVal Value As String)
                ' Same 100-character fit as BrokerOrderConfirmation.Msg.
                Value = Value.PadRight(100 + 1).Remove(100)
                pMsg = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set

        End Property

        ''Added for BO-CO order message
        Dim TriggerPrice As Int32
        Dim Price As Int32
        ''' <summary>
        ''' The profit leg's IDs and price come last in declaration order, after TriggerPrice and
        ''' Price.
        ''' </summary>
        Dim LocalOrderIDProfit As UInt16
        Dim BrokerOrderIDProfit As UInt32
        Dim ProfitPrice As Int32
    End Structure

    ''' <summary>
    ''' Request describing one order: instrument identity, client and requestor codes, volumes and
    ''' prices, two flag sets, remarks and local bookkeeping. Contract fields swap to network order
    ''' through their properties, while volume, price and ID fields are plain values.
    ''' </summary>
    Public Structure OrderEntryRequest
        <MarshalAs(UnmanagedType.Struct)>
        Dim MsgHeader As MSG_HEADER

        Dim Exch As Byte

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pSymbol() As Byte
        Public Property Symbol() As String
            Get
                Symbol = Trim(System.Text.Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' The scrip name allows 50 characters, the widest text field apart from the 100-byte
        ''' messages.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=50)> _
        Private pScripName() As Byte
        Public Property ScripName() As String
            Get
                ScripName = Trim(System.Text.Encoding.ASCII.GetString(pScripName))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(50 + 1).Remove(50)
                pScripName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pSeries() As Byte
        Public Property Series() As String
            Get
                ' Unlike CommonTrade.Series, this getter trims, so "E" reads back as "E".
                Series = Trim(System.Text.Encoding.ASCII.GetString(pSeries))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(2 + 1).Remove(2)
                pSeries = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        '' FOP Contract Description
        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=6)> _
        Private pInstrumentName() As Byte
        Public Property InstrumentName() As String
            Get
                InstrumentName = Trim(System.Text.Encoding.ASCII.GetString(pInstrumentName))

            End Get
            Set(ByVal Value As String)
                ' Six-character instrument name, fitted the same way as in CONTRACT_DESC_CURR.
                Value = Value.PadRight(6 + 1).Remove(6)
                pInstrumentName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Private pExpiryDate As Int32
        Public Property ExpiryDate() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pExpiryDate)
            End Get
            Set(ByVal Value As Int32)
                ' Same self-inverse swap as CONTRACT_DESC_CURR.ExpiryDate. On a little-endian
                ' host, 1 is held as 16777216.
                pExpiryDate = IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property


        Private pStrikePrice As Int32
        Public Property StrikePrice() As Int32
            Get
                Return Net.IPAddress.NetworkToHostOrder(pStrikePrice)
            End Get
            Set(ByVal Value As Int32)
                pStrikePrice = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=2)> _
        Private pOptionType() As Byte
        Public Property OptionType() As String
            Get
                ' Trimmed here, unlike CONTRACT_DESC_CURR.OptionType, so "C" reads back without
                ' padding.
                Return Trim(System.Text.Encoding.ASCII.GetString(pOptionType))
            End Get
            Set(ByVal value As String)
                value = value.PadRight(2 + 1).Remove(2)
                pOptionType = System.Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property

        Private pCALevel As Short
        Public Property CALevel() As Short
            Get
                Return Net.IPAddress.NetworkToHostOrder(pCALevel)
            End Get
            Set(ByVal Value As Short)
                ' Short swap: on a little-endian host a level of 1 is held as 256.
                pCALevel = Net.IPAddress.NetworkToHostOrder(Value)
            End Set

        End Property

        ''' <summary>
        ''' The exchange order number is a plain Int64, stored as assigned.
        ''' </summary>
        Dim ExchOrderNumber As Int64

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pClientCode() As Byte
        Public Property ClientCode() As String
            Get
                ClientCode = Trim(System.Text.Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(ByVal Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode() As String
            Get
                OrderRequestorCode = Trim(System.Text.Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(ByVal Value As String)
                ' Requestor code is fitted to 10 characters like ClientCode.
                Value = Value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' These volumes and prices are stored exactly as assigned. Only the contract properties
        ''' above swap byte order.
        ''' </summary>
        Dim BuySell As Short
        Dim DisclosedVol As Int32
        Dim DisclosedVolRemaining As Int32
        Dim TotalVolRemaining As Int32
        Dim Volume As Int32
        Dim Price As Int32

        Dim TriggerPrice As Int32
        Dim EntryDateTime As Int32
        Dim LastModified As Int32

        <MarshalAs(UnmanagedType.Struct)>
        Dim Order_Flag As Interactive.ST_ORDER_FLAGS

        <MarshalAs(UnmanagedType.Struct)>
        Dim Order_Flag_FNO As InteractiveFNO.ST_ORDER_FLAGS_FNO

        <MarshalAs(UnmanagedType.Struct)>
        Dim OERemarks As OERemark

        Dim OldOrderVolume As Int32
        Dim OldTradedQty As Int32
        Dim OldOrderNumber As Int64
        Dim AfterHrs As Byte
        Dim LocalOrderID As UInt16
        Dim LocalOrderDt As Date
        Dim ExerciseType As Byte

        ''' <summary>
        ''' Boolean fields without a MarshalAs attribute marshal as 4-byte values by default, so
        ''' each of these takes four bytes in unmanaged layout.
        ''' </summary>
        Dim AtMarket As Boolean
        Dim IsBulkOrder As Boolean
        Dim IsDuplicateOrder As Boolean

        ' It will be true when order type changed from limit to market by user
        Dim HasOrderTypeChange As Boolean
        Dim IsIntraDay As Boolean

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=10)> _
        Private pALIASCode() As Byte
        Public Property ALIASCode() As String
            Get
                ALIASCode = Trim(System.Text.Encoding.ASCII.GetString(pALIASCode))
            End Get
            Set(ByVal Value As String)
                ' Alias code follows the same 10-character fit and trim as ClientCode.
                Value = Value.PadRight(10 + 1).Remove(10)
                pALIASCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Dim SLTriggered As Boolean

        <MarshalAs(UnmanagedType.ByValArray, sizeconst:=25)> _
        Private pUniqueOrderID() As Byte
        Public Property UniqueOrderID() As String
            Get
                UniqueOrderID = Trim(System.Text.Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(ByVal Value As String)
                ' Fitted to 25 characters. Two IDs that differ only after character 25 are stored
                ' and read back as the same value.
                Value = Value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Dim OrderProduct As Byte
    End Structure

#End Region

#End Region

End Module
