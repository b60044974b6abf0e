' Declares fixed-layout message records for order entry, margin, holdings, order and trade
' reports, news text, terminal positions, client lists, cash P&L and log lines, laid out with
' MarshalAs attributes so the interop marshaller can turn them into flat byte images and back.
' Each text property wraps a private byte array of a declared size; its setter space-pads or
' truncates the string to exactly that many ASCII bytes and its getter decodes and trims, so a
' string's length never shifts the offsets of the fields after it. Order flag bits are packed into
' the two-byte order_flags record, which OrderPacket embeds. The order, margin, report-request and
' news records start with a MSG_HEADER field, while the holding, position, client, P&L, trade and
' log records carry none. The byte arrays stay Nothing until their property is set, so every text
' property needs a value before the record is marshalled or read.
Imports C1.Win.C1Command

Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.Net.Sockets
Imports System.Drawing
Imports System.Xml.XPath
Imports Octane.XlsAddIn
Imports _eXLTEKXL_
Imports System.Security.Cryptography
Imports System.Net
Imports CefSharp.WinForms
Imports CefSharp
Imports System.Web.Script.Serialization
Imports System.Management
Imports System.Text
Imports System.Data.SqlClient
Imports System.Reflection
Partial Module Custom


#Region "Order Entry Request"

    ''' <summary>
    ''' One order as a single marshalled record: header, exchange and scrip identifiers, fixed-width
    ''' client and requestor codes, 32-bit quantities and prices, the packed order_flags, dates,
    ''' exchange order numbers, then ALIAS and unique-order-ID text. No StructLayout attribute is
    ''' applied, so it uses the default sequential layout and packing, unlike order_flags and
    ''' LogResponse_Data, which set Pack 2.
    ''' </summary>
    Public Structure OrderPacket
        ''' <summary>
        ''' Embedded by value, so the header's bytes sit inline at the front of the record rather
        ''' than being referenced.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public Exchtype As Byte
        Public ScripCode As UInteger
        ''' <summary>
        ''' Private, so within this structure only the ClientCode setter assigns it, and that setter
        ''' always assigns exactly 10 bytes to match SizeConst.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                ' Decodes the 10 bytes as ASCII and strips surrounding spaces, so a code set as
                ' "AB12" reads back as "AB12". Reading before any assignment passes Nothing to
                ' GetString, which throws ArgumentNullException.
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                ' Padding to 11 before Remove(10) leaves at least 11 characters, so Remove always
                ' has a position to cut at; padding only to 10 would make Remove(10) throw for any
                ' input of 10 characters or fewer. Example: "AB12" becomes "AB12" plus 7 spaces; a
                ' 13-character code keeps its first 10. A Nothing value throws
                ' NullReferenceException here.
                Value = Value.PadRight(10 + 1).Remove(10)
                ' ASCII encoding yields one byte per character and turns non-ASCII characters into
                ' '?', so the array is always 10 bytes. A new array is assigned rather than the
                ' old one overwritten, so a copied structure still holding the previous array
                ' keeps its old value.
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Same 10-byte pad-or-truncate scheme as ClientCode. Leading spaces given to the setter
        ''' are lost on read because the getter trims both ends, so " X1" round-trips as "X1".
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public BuySell As Short
        ''' <summary>
        ''' Quantities and prices are plain signed 32-bit integers; no scaling or unit conversion is
        ''' applied to them anywhere in this file.
        ''' </summary>
        Public DisclosedVol As Integer
        Public DisclosedVolRemaining As Integer
        Public TotalVolRemaining As Integer
        Public Volume As Integer
        Public Price As Integer
        Public TriggerPrice As Integer
        ''' <summary>
        ''' order_flags is a value type embedded by value, so changing a bit on a copy of a packet
        ''' leaves the original packet's flags unchanged.
        ''' </summary>
        <MarshalAs(UnmanagedType.Struct)> Public Order_Flag As order_flags
        Public GTDDate As Date
        ''' <summary>
        ''' Unsigned 16-bit, so only 0 to 65535 fit; converting a larger Integer into it throws
        ''' OverflowException unless integer overflow checks are turned off.
        ''' </summary>
        Public LocalOrderID As UShort
        Public LocalOrderDt As Date
        Public ExchOrderNumber As Long
        Public ExchOrderTime As Integer
        Public TerminalID As UShort
        Public OldOrderVolume As Integer
        Public OldTradedQty As Integer
        Public OldOrderNumber As Long
        ''' <summary>
        ''' AfterHrs and IsIntraDay are single Bytes, while IsBulkOrder, IsDuplicateOrder,
        ''' HasOrderTypeChange and IsSLTriggered are Booleans; without MarshalAs the marshaller maps
        ''' a Boolean in a structure to a four-byte value, so the two kinds take different room in
        ''' the byte image.
        ''' </summary>
        Public AfterHrs As Byte
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean

        Public HasOrderTypeChange As Boolean
        Public IsIntraDay As Byte

        ''' <summary>
        ''' Ten-byte slot using the ClientCode scheme; it sits between IsIntraDay and IsSLTriggered,
        ''' so any field inserted above it moves its marshalled offset.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pALIASCode() As Byte
        Public Property ALIASCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pALIASCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pALIASCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public IsSLTriggered As Boolean

        ''' <summary>
        ''' Twenty-five-byte unique order ID, the widest text in OrderPacket. Longer IDs are cut to
        ''' their first 25 characters, so two IDs that differ only after position 25 become equal
        ''' once stored.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=25)> Private pUniqueOrderID() As Byte
        Public Property UniqueOrderID As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUniqueOrderID))
            End Get
            Set(Value As String)
                ' Example: a 30-character ID stays 30 long after PadRight(26), then Remove(25)
                ' keeps characters 1 to 25; an empty ID becomes 25 spaces and reads back as an
                ' empty string.
                Value = Value.PadRight(25 + 1).Remove(25)
                pUniqueOrderID = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Last field, so fields appended after it leave every earlier offset unchanged, while
        ''' inserting anywhere above shifts everything below.
        ''' </summary>
        Public OrderProduct As Byte

    End Structure

    ''' <summary>
    ''' Two bytes of flags: pbyte1 holds eight flags from bit value 1 (mf) to 128 (sl), pbyte2 eight
    ''' more from 1 (market) to 128 (reserved). Each property reads its bit with And and writes it
    ''' with Or to set or And Not to clear, leaving the other seven bits of that byte untouched.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure order_flags
        Public pbyte1 As Byte
        Public pbyte2 As Byte

        Public Property mf() As Boolean
            Get
                ' CBool turns any nonzero masked result into True. Example: pbyte1 = 5 gives 5 And
                ' 1 = 1, so True; pbyte1 = 4 gives 0, so False.
                Return CBool(pbyte1 And (CByte(1)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    ' Or sets only this bit, and setting it again changes nothing because 1 Or 1
                    ' is still 1.
                    pbyte1 = pbyte1 Or (CByte(1))
                Else
                    ' Not on a Byte gives 254, so And Not clears only bit value 1. Example: pbyte1
                    ' = 7 becomes 7 And 254 = 6.
                    pbyte1 = pbyte1 And Not (CByte(1))
                End If
            End Set
        End Property

        Public Property aon() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(2)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(2))
                Else
                    pbyte1 = pbyte1 And Not (CByte(2))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Bit value 4. Example: from 0, setting gtd gives 4, then setting day gives 20, then
        ''' clearing gtd gives 20 And 251 = 16, leaving day set.
        ''' </summary>
        Public Property gtd() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(4)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(4))
                Else
                    pbyte1 = pbyte1 And Not (CByte(4))
                End If
            End Set
        End Property

        ''' <summary>
        ''' gtc (8), gtd (4) and day (16) are separate bits, and nothing here stops several being
        ''' set at once; any exclusivity has to be kept by the code that sets them.
        ''' </summary>
        Public Property gtc() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(8)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(8))
                Else
                    pbyte1 = pbyte1 And Not (CByte(8))
                End If
            End Set
        End Property

        Public Property day() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(16)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(16))
                Else
                    pbyte1 = pbyte1 And Not (CByte(16))
                End If
            End Set
        End Property

        Public Property eos() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(32)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(32))
                Else
                    pbyte1 = pbyte1 And Not (CByte(32))
                End If
            End Set
        End Property

        Public Property ioc() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(64)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(64))
                Else
                    pbyte1 = pbyte1 And Not (CByte(64))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Top bit of pbyte1; CBool(pbyte1 And 128) is True for every pbyte1 from 128 to 255.
        ''' </summary>
        Public Property sl() As Boolean
            Get
                Return CBool(pbyte1 And (CByte(128)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte1 = pbyte1 Or (CByte(128))
                Else
                    pbyte1 = pbyte1 And Not (CByte(128))
                End If
            End Set
        End Property

        ''' <summary>
        ''' First flag of the second byte: bit value 1 of pbyte2, so it never collides with mf,
        ''' which uses the same value in pbyte1.
        ''' </summary>
        Public Property market() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(1)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(1))
                Else
                    pbyte2 = pbyte2 And Not (CByte(1))
                End If
            End Set
        End Property

        Public Property ato() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(2)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(2))
                Else
                    pbyte2 = pbyte2 And Not (CByte(2))
                End If
            End Set
        End Property

        Public Property frozen() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(4)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(4))
                Else
                    pbyte2 = pbyte2 And Not (CByte(4))
                End If
            End Set
        End Property

        Public Property traded() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(8)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(8))
                Else
                    pbyte2 = pbyte2 And Not (CByte(8))
                End If
            End Set
        End Property

        Public Property matchedind() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(16)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(16))
                Else
                    pbyte2 = pbyte2 And Not (CByte(16))
                End If
            End Set
        End Property

        Public Property modified() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(32)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(32))
                Else
                    pbyte2 = pbyte2 And Not (CByte(32))
                End If
            End Set
        End Property

        Public Property mit() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(64)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(64))
                Else
                    pbyte2 = pbyte2 And Not (CByte(64))
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read and written like the other flags, so a record received with this bit set keeps it
        ''' through copies and re-marshalling.
        ''' </summary>
        Public Property reserved() As Boolean
            Get
                Return CBool(pbyte2 And (CByte(128)))
            End Get
            Set(Value As Boolean)
                If Value Then
                    pbyte2 = pbyte2 Or (CByte(128))
                Else
                    pbyte2 = pbyte2 And Not (CByte(128))
                End If
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Commodity order record. Unlike OrderPacket it carries a BrokerOrderID, text Symbol and
    ''' InstrumentName, a byte-swapped ExpiryDate, entry and last-modified integers, LotSize and an
    ''' OrderValidity field, and uses Booleans for after-hours, at-market and stop-loss instead of
    ''' packed flag bits.
    ''' </summary>
    Public Structure OrderEntryRequestForCommodity
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public BrokerOrderID As UInteger
        Public ScripCode As UInteger
        Public TerminalID As UShort
        Public LocalOrderID As UShort
        Public LocalOrderDt As Date

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte
        Public Property Symbol As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Eleven bytes, one more than Symbol.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=11)> Private pInstrumentName() As Byte
        Public Property InstrumentName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pInstrumentName))
            End Get
            Set(Value As String)
                ' Pads to 12 and cuts at 11, so an 11-character name is kept whole and a
                ' 12-character one loses its last character.
                Value = Value.PadRight(11 + 1).Remove(11)
                pInstrumentName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds the value in network (big-endian) byte order, so the marshalled bytes are
        ''' big-endian; it is the only integer in this file stored swapped, and code should go
        ''' through ExpiryDate rather than this field.
        ''' </summary>
        Private pExpiryDate As Integer
        Public Property ExpiryDate As Integer
            Get
                ' NetworkToHostOrder and HostToNetworkOrder perform the same swap, so using it in
                ' both accessors round-trips. Example on a little-endian host: setting 1 stores
                ' 16777216 (bytes 00 00 00 01 in memory), and reading converts it back to 1.
                Return Net.IPAddress.NetworkToHostOrder(pExpiryDate)
            End Get
            Set(Value As Integer)

                pExpiryDate = Net.IPAddress.NetworkToHostOrder(Value)
            End Set
        End Property

        Public ExchOrderNumber As Long
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public BuySell As Short
        Public DisclosedVol As Integer
        Public TotalVolRemaining As Integer
        Public Volume As Integer
        Public Price As Integer
        Public TriggerPrice As Integer
        Public EntryDateTime As Integer
        Public LastModified1 As Integer
        Public OldOrderVolume As Integer
        Public OldTradedQty As Integer
        Public OldOrderNumber As Long
        Public IsAfterHrs As Boolean
        Public IsAtMarket As Boolean
        Public IsSL As Boolean
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean
        Public LotSize As Integer
        Public OrderValidty As OrderValidity
        Public GTDDate As Date
        Public IsSLTriggered As Boolean
        Public IsIntraDelvi As Boolean
    End Structure

    ''' <summary>
    ''' Order record with one Symbol, ScripName and Series, shared prices, and separate local IDs
    ''' and 25-byte unique IDs suffixed Normal, SL and Limit, plus LimitPrice. Unlike OrderPacket it
    ''' has no ScripCode and uses Interactive.ST_ORDER_FLAGS and an OERemark record in place of
    ''' order_flags.
    ''' </summary>
    Public Structure OrderEntryRequestForSMProdut
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pSymbol() As Byte
        Public Property Symbol As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        ''' <summary>
        ''' Fifty-byte scrip name, the widest field in this record; longer names keep their first 50
        ''' characters.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=50)> Private pScripName() As Byte
        Public Property ScripName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pScripName))
            End Get
            Set(Value As String)
                Value = Value.PadRight(50 + 1).Remove(50)
                pScripName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pSeries() As Byte
        Public Property Series As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSeries))
            End Get
            Set(Value As String)
                ' Example: "E" is stored as "E" plus one space and reads back as "E", while "EQX"
                ' is cut to "EQ".
                Value = Value.PadRight(2 + 1).Remove(2)
                pSeries = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public ExchOrderNumber As Long
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pOrderRequestorCode() As Byte
        Public Property OrderRequestorCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pOrderRequestorCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pOrderRequestorCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public BuySell As Short
        Public Volume As Integer
        Public Price As Integer
        Public TriggerPrice As Integer
        Public EntryDateTime As Integer
        Public LastModified As Integer
        <MarshalAs(UnmanagedType.Struct)> Public Order_Flag As TradeStationMain.Interactive.ST_ORDER_FLAGS
        <MarshalAs(UnmanagedType.Struct)> Public OERemarks As OERemark
        Public AfterHrs As Byte
        ''' <summary>
        ''' Normal, SL and Limit each have their own UShort local ID and unique-ID text; filling one
        ''' leaves the others at zero or, for text, Nothing until set.
        ''' </summary>
        Public LocalOrderIDNormal As UShort
        Public LocalOrderIDSL As UShort
        Public LocalOrderDt As Date
        Public AtMarket As Boolean
        Public IsBulkOrder As Boolean
        Public IsDuplicateOrder As Boolean

        Public HasOrderTypeChange As Boolean
        Public IsIntraDay As Boolean

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pALIASCode() As Byte
        Public Property ALIASCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pALIASCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pALIASCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public IsSLTriggered As Boolean

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=25)> Private pUniqueOrderIDNormal() As Byte
        Public Property UniqueOrderIDNormal As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUniqueOrderIDNormal))
            End Get
            Set(Value As String)
                Value = Value.PadRight(25 + 1).Remove(25)
                pUniqueOrderIDNormal = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=25)> Private pUniqueOrderIDSL() As Byte
        Public Property UniqueOrderIDSL As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUniqueOrderIDSL))
            End Get
            Set(Value As String)
                Value = Value.PadRight(25 + 1).Remove(25)
                pUniqueOrderIDSL = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=25)> Private pUniqueOrderIDLimit() As Byte
        Public Property UniqueOrderIDLimit As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUniqueOrderIDLimit))
            End Get
            Set(Value As String)
                Value = Value.PadRight(25 + 1).Remove(25)
                pUniqueOrderIDLimit = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        ''' <summary>
        ''' The Limit local ID and price come after all three 25-byte unique-ID blocks rather than
        ''' beside LocalOrderIDNormal and LocalOrderIDSL, so their offsets depend on every field
        ''' above them.
        ''' </summary>
        Public LocalOrderIDLimit As UShort
        Public LimitPrice As Integer
    End Structure


#End Region

#Region "Margin Info Request"

    ''' <summary>
    ''' A header followed by one 10-byte client code and nothing else.
    ''' </summary>
    Public Structure MarginInfoRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

#End Region

#Region "Margin Info Response"

    ''' <summary>
    ''' Same header and client code as MarginInfoRequest, followed by fourteen signed 32-bit amounts
    ''' from Lb to AvailableMargin.
    ''' </summary>
    Public Structure MarginInfoResponse
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public Lb As Integer
        Public UnclChq As Integer
        Public Undlv As Integer
        Public NDDebit As Integer
        Public OptionsMtoMLoss As Integer
        Public ALB As Integer
        Public Receipts As Integer
        Public Payments As Integer
        Public Adhoc As Integer
        Public PDHV As Integer
        Public GrossMargin As Integer
        Public Mgn4Position As Integer
        Public Mgn4PendOrd As Integer
        ''' <summary>
        ''' No arithmetic in this file links these amounts; AvailableMargin holds whatever the
        ''' sender put there and is not computed from GrossMargin or the others.
        ''' </summary>
        Public AvailableMargin As Integer

    End Structure

#End Region

    ''' <summary>
    ''' Holding row with no header: a 10-byte client code, two 32-bit scrip codes and three 32-bit
    ''' amounts, 30 bytes of data before any alignment padding the marshaller adds.
    ''' </summary>
    Public Structure HoldingResponse
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public BseCode As UInteger
        Public NseCode As UInteger
        Public BodQty As Integer
        Public QtySold As Integer
        Public BuyMargin As Integer     'buy margin

    End Structure

    ''' <summary>
    ''' Matches HoldingResponse except for one ExchType byte after NseCode, which moves BodQty,
    ''' QtySold and BuyMargin to different offsets; bytes laid out for one record cannot be read
    ''' with the other.
    ''' </summary>
    Public Structure HoldingResponseNew
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public BseCode As UInteger
        Public NseCode As UInteger
        Public ExchType As Byte
        Public BodQty As Integer
        Public QtySold As Integer
        Public BuyMargin As Integer
    End Structure

#Region "Orders and Trades Report Request"

    ''' <summary>
    ''' Header, client code, then StartExchTime and EndExchTime as 32-bit integers bounding the
    ''' report.
    ''' </summary>
    Public Structure OrdersTradesReportRequest
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public StartExchTime As Integer
        Public EndExchTime As Integer
    End Structure

#End Region

    ''' <summary>
    ''' News record: header, 12-byte ISIN, message time, 254-byte message text and an 18-byte unique
    ''' ID, each text padded or cut like the other records.
    ''' </summary>
    Public Structure DowNewsResponce
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=12)> Private pISIN() As Byte
        Public Property ISIN As String
            Get
                Return Trim(Encoding.ASCII.GetString(pISIN))
            End Get
            Set(Value As String)
                Value = Value.PadRight(12 + 1).Remove(12)
                pISIN = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        Public MsgDT As Date
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=254)> Private pCallMsg() As Byte
        Public Property CallMsg As String
            Get
                Return Trim(Encoding.ASCII.GetString(pCallMsg))
            End Get
            Set(Value As String)
                ' Messages longer than 254 ASCII characters are cut to 254; shorter ones are
                ' space-padded, and the getter's Trim removes that padding along with any spaces
                ' the message itself began or ended with.
                Value = Value.PadRight(254 + 1).Remove(254)
                pCallMsg = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=18)> Private pUniqueId() As Byte
        Public Property UniqueId As String
            Get
                Return Trim(Encoding.ASCII.GetString(pUniqueId))
            End Get
            Set(Value As String)
                Value = Value.PadRight(18 + 1).Remove(18)
                pUniqueId = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure



#Region "Zero Terminal Position Response"
    ''' <summary>
    ''' Field order, not property order, sets the layout: ClientCode (10 bytes) and Symbol (15) come
    ''' first, then the four Integers, even though the properties are declared after them.
    ''' </summary>
    Public Structure ZeroTerminalResponse
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=15)> Private pSymbol() As Byte
        Public BuyQty As Integer
        Public BuyAvgRate As Integer
        Public SellQty As Integer
        Public SellAvgRate As Integer

        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property Symbol As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(Value As String)
                Value = Value.PadRight(15 + 1).Remove(15)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure
#End Region

    ''' <summary>
    ''' One 10-byte client code and nothing else; unlike the request records there is no header.
    ''' </summary>
    Public Structure MappedClients_Data
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte

        Public Property ClientCode() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Per-scrip cash P&amp;L row. BuyValue and SellValue are 64-bit while quantities, rates, PL
    ''' and ClosePrice are 32-bit, so only the two value totals can exceed Integer.MaxValue.
    ''' </summary>
    Public Structure CashPLSummary
        Public ScripCode As Integer
        ''' <summary>
        ''' Declared right after ScripCode, so its 40 bytes precede OpenQty in the marshalled record
        ''' even though the Symbol property comes last.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pSymbol() As Byte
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

        Public Property Symbol As String
            Get
                Return Trim(Encoding.ASCII.GetString(pSymbol))
            End Get
            Set(Value As String)
                Value = Value.PadRight(40 + 1).Remove(40)
                pSymbol = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Trade row: client code and scrip name arrays first, then order and trade identifiers,
    ''' quantities and Rate, then a 2-byte trade type and a final OrderFor byte.
    ''' </summary>
    Public Structure TradesReportRes
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte

        Public ExchangeOrderID As Long
        Public Exch As Byte
        Public ExchType As Byte
        Public BuySell As Byte
        Public ScripCode As Integer
        Public Qty As Integer
        Public OrgQty As Integer
        Public PendingQty As Integer
        Public ExchangeTradeID As Integer
        Public ExchangeTradeTime As Integer
        Public Rate As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pTradeType() As Byte
        ''' <summary>
        ''' The only field TradesReportRes has beyond TradesReportResWeb; every field before it lies
        ''' at the same offset in both records.
        ''' </summary>
        Public OrderFor As Byte

        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property ScripName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pScripName))
            End Get
            Set(Value As String)
                Value = Value.PadRight(40 + 1).Remove(40)
                pScripName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property TradeType As String
            Get
                Return Trim(Encoding.ASCII.GetString(pTradeType))
            End Get
            Set(Value As String)
                Value = Value.PadRight(2 + 1).Remove(2)
                pTradeType = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    ''' <summary>
    ''' Same fields in the same order as TradesReportRes up to TradeType, without the trailing
    ''' OrderFor byte.
    ''' </summary>
    Public Structure TradesReportResWeb
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Private pClientCode() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> Private pScripName() As Byte

        Public ExchangeOrderID As Long
        Public Exch As Byte
        Public ExchType As Byte
        Public BuySell As Byte
        Public ScripCode As Integer
        Public Qty As Integer
        Public OrgQty As Integer
        Public PendingQty As Integer
        Public ExchangeTradeID As Integer
        Public ExchangeTradeTime As Integer
        Public Rate As Integer
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> Private pTradeType() As Byte

        Public Property ClientCode As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClientCode))
            End Get
            Set(Value As String)
                Value = Value.PadRight(10 + 1).Remove(10)
                pClientCode = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property ScripName As String
            Get
                Return Trim(Encoding.ASCII.GetString(pScripName))
            End Get
            Set(Value As String)
                Value = Value.PadRight(40 + 1).Remove(40)
                pScripName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property TradeType As String
            Get
                Return Trim(Encoding.ASCII.GetString(pTradeType))
            End Get
            Set(Value As String)
                Value = Value.PadRight(2 + 1).Remove(2)
                pTradeType = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property
    End Structure

    ''' <summary>
    ''' Pack 2 caps field alignment at two bytes. A log line is a timestamp, then a 20-byte class
    ''' name, 20-byte procedure name and 200-byte message, each padded or cut like the other text
    ''' fields.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)>
    Public Structure LogResponse_Data
        Public LogTime As Date
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pClassName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> Private pProcName() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=200)> Private pLogMsg() As Byte
        Public Property ClassName() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pClassName))
            End Get
            Set(Value As String)
                Value = Value.PadRight(20 + 1).Remove(20)
                pClassName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property ProcName() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pProcName))
            End Get
            Set(Value As String)
                Value = Value.PadRight(20 + 1).Remove(20)
                pProcName = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

        Public Property LogMsg() As String
            Get
                Return Trim(Encoding.ASCII.GetString(pLogMsg))
            End Get
            Set(Value As String)
                ' A log message over 200 characters keeps only its first 200; shorter ones are
                ' space-padded to 200 bytes.
                Value = Value.PadRight(200 + 1).Remove(200)
                pLogMsg = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    Partial Public Structure HOCallsResponceWEB
        ''' <summary>
        ''' Time, exchange type, a 254-byte message array and a pop-up byte; pCallMsg is private and
        ''' this declaration adds no property for it, so only members of the structure itself can
        ''' read or write it.
        ''' </summary>
        Public MsgDT As Date
        Public ExchType As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=254)> Private pCallMsg() As Byte
        Public IsPopUp As Byte
    End Structure

End Module
