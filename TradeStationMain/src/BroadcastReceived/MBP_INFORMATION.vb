' Holds a quantity, a price, an order count and a buy/sell flag in the field order used on the
' wire. The private fields keep network (big-endian) byte order. Each property converts through
' IPAddress.NetworkToHostOrder on both get and set, so callers read and write host values.
Imports System.Runtime.InteropServices, System.Net

Namespace BroadcastReceived
''' <summary>
''' Only the private fields shape the layout, in declaration order with 2-byte packing: Long 8 +
''' Integer 4 + Short 2 + Short 2 = 16 bytes, so reordering or retyping them changes that image.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure MBP_INFORMATION
    Public Property Quantity As Long
        Get
            Return IPAddress.NetworkToHostOrder(pQuantity)
        End Get
        Set(value As Long)
            pQuantity = IPAddress.NetworkToHostOrder(value)
        End Set
    End Property

    Private pQuantity As Long

    Public Property Price As Integer
        Get
            Return IPAddress.NetworkToHostOrder(pPrice)
        End Get
        Set(value As Integer)
            pPrice = IPAddress.NetworkToHostOrder(value)
        End Set
    End Property

    Private pPrice As Integer

    Public Property NumberOfOrders As Short
        Get
            Return IPAddress.NetworkToHostOrder(pNumberOfOrders)
        End Get
        Set(value As Short)
            pNumberOfOrders = IPAddress.NetworkToHostOrder(value)
        End Set
    End Property

    Private pNumberOfOrders As Short

    Public Property BbBuySellFlag As Short
        Get
            Return IPAddress.NetworkToHostOrder(pBbBuySellFlag)
        End Get
        Set(value As Short)
            pBbBuySellFlag = IPAddress.NetworkToHostOrder(value)
        End Set
    End Property

    Private pBbBuySellFlag As Short
End Structure
End Namespace
