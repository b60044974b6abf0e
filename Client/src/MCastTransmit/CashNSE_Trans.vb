' Declares the fixed binary layouts of received market messages: full trade records, best bid and
' offer, depth with ten MBP_INFORMATION entries, general text messages and open interest. Most
' begin with a MSG_HEADER and carry Exch and ExchType bytes before a Token, while the _VSAT and
' _New variants drop the header. Fields here are plain values with no byte-order conversion,
' unlike the properties of MBP_INFORMATION.
Imports System.Runtime.InteropServices
Imports Custom
Imports Client.MCastTransmit
Imports Client.BroadcastReceived
Namespace MCastTransmit
Public Module CashNSE_Trans

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=2)> Public Structure CashNSE_Full_Record
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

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
        ''' With Pack:=2 the UInteger after this 2-byte Time starts right after it, with no padding
        ''' up to a 4-byte boundary.
        ''' </summary>
        Public Time As UInt16
        Public BidQty As UInteger
        Public BidRate As UInteger
        Public OffQty As UInteger
        Public OffRate As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger
    End Structure

    ''' <summary>
    ''' Having no StructLayout attribute, this structure uses sequential layout at default packing,
    ''' so its field offsets can differ from those of the Pack:=2 records.
    ''' </summary>
    Public Structure CashNSE_GenMsg
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        Public Exch As Byte
        Public ExchType As Byte

        Public BroadcastMessageLength As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=239)> Public pBroadcastMessage As Byte()

        Public Property BroadcastMessage() As String
            Get
                ' Decodes all 239 bytes as ASCII and strips surrounding spaces, so the padding
                ' added by the setter disappears on read.
                Return Trim(System.Text.Encoding.ASCII.GetString(pBroadcastMessage))
            End Get

            Set(ByVal Value As String)
                ' Padding to 240 and then removing from index 239 leaves exactly 239 characters to
                ' fill the fixed array: "Hi" becomes "Hi" plus 237 spaces, and longer text is cut
                ' at 239.
                Value = Value.PadRight(240).Remove(239)
                pBroadcastMessage = System.Text.Encoding.ASCII.GetBytes(Value)
            End Set
        End Property

    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=2)> Public Structure Best1BO
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public BidQty As UInteger
        Public BidRate As UInteger
        Public OffQty As UInteger
        Public OffRate As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger

    End Structure

    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=2)> Public Structure Best1BO_VSAT

        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public BidQty As UInteger
        Public BidRate As UInteger
        Public OffQty As UInteger
        Public OffRate As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger

    End Structure


    <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Ansi, Pack:=2)> Public Structure BseTouchline
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        Public Exch As Byte
        Public ExchType As Byte

        ''' <summary>
        ''' Token and rates are signed Integer here, while the quantities stay unsigned.
        ''' </summary>
        Public Token As Integer
        Public LastRate As Integer
        Public Time As UInt16
        Public BidRate As Integer
        Public BidQty As UInteger
        Public OffRate As Integer
        Public OffQty As UInteger
        Public TotalQty As UInteger
        Public LastQty As UInteger

    End Structure

    Public Structure CashNSE_BidOffer
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER

        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger

        ''' <summary>
        ''' Ten MBP_INFORMATION entries of 12 bytes each are stored inline, 120 bytes, in place of a
        ''' pointer.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Public RecordBuffer() As MBP_INFORMATION
    End Structure
    Public Structure CashNSE_BidOffer_New

        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public TBidQ As UInteger
        Public TOffQ As UInteger

        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Public RecordBuffer() As MBP_INFORMATION
    End Structure


    Public Structure FnoNSE_OI
        'Message Format Specifier
        <MarshalAs(UnmanagedType.Struct)> Public MsgHeader As MSG_HEADER
        Public Exch As Byte
        Public ExchType As Byte
        Public Token As UInteger
        Public OpenInterest As Integer
        Public DayHiOI As Integer
        Public DayLoOI As Integer
    End Structure

End Module
End Namespace
