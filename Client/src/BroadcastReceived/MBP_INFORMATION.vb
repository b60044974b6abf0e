' Holds one book entry of quantity, price, order count and buy/sell flag, laid out sequentially
' with 2-byte packing so its 12 bytes (4+4+2+2) line up with a received buffer. The private fields
' keep their bytes in network (big-endian) order, and every property runs NetworkToHostOrder on
' both read and write, so callers work in host values while the raw layout stays in wire order.
Imports System.Net
Imports System.Runtime.InteropServices

Namespace BroadcastReceived
    <StructLayout(LayoutKind.Sequential, Pack:=2, CharSet:=CharSet.Ansi)> _
    Public Structure MBP_INFORMATION
        Private pQuantity As Integer
        Private pPrice As Integer
        Private pNumberOfOrders As Short
        Private pBbBuySellFlag As Short

        Public Property Quantity() As Integer
            Get
                ' On a little-endian host, stored bytes 00 00 01 F4 come back as 500.
                Return IPAddress.NetworkToHostOrder(pQuantity)
            End Get
            Set(ByVal value As Integer)
                pQuantity = IPAddress.NetworkToHostOrder(value)
            End Set
        End Property

        Public Property Price() As Integer
            Get
                Return IPAddress.NetworkToHostOrder(pPrice)
            End Get
            Set(ByVal value As Integer)
                pPrice = IPAddress.NetworkToHostOrder(value)
            End Set
        End Property

        Public Property NumberOfOrders() As Short
            Get
                Return IPAddress.NetworkToHostOrder(pNumberOfOrders)
            End Get

            Set(ByVal value As Short)
                pNumberOfOrders = IPAddress.NetworkToHostOrder(value)
            End Set
        End Property


        Public Property BbBuySellFlag() As Short
            Get
                Return IPAddress.NetworkToHostOrder(pBbBuySellFlag)
            End Get
            Set(ByVal value As Short)
                pBbBuySellFlag = IPAddress.NetworkToHostOrder(value)
            End Set
        End Property
    End Structure

End Namespace
