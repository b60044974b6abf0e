' Declares fixed-layout structures for exchange broadcast messages, meant to be converted to and
' from raw bytes by marshaling. Most begin with a Custom.MSG_HEADER followed by exchange and
' segment bytes and an instrument token; Best1BO_VSAT and CashNSE_BidOffer_New carry no header,
' and CashNSE_Full_Record has no exchange bytes. Variants of the same record differ in quantity
' width, Long in one and UInt32 in the other, so their marshaled sizes differ.
Imports System.Runtime.InteropServices
Imports System.Text
Imports TradeStationMain.BroadcastReceived

Namespace MCastTransmit
Public Module CashNSE_Trans
    
    Public Structure CashNSE_GenMsg
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim BroadcastMessageLength As Short
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=239)> Dim pBroadcastMessage() As Byte
        ''' <summary>
        ''' Keeps the text and the 239-byte array in step, so the array always matches SizeConst
        ''' when the structure is marshaled.
        ''' </summary>
        Public Property BroadcastMessage As String
            Get
                Return Trim(Encoding.ASCII.GetString(pBroadcastMessage))
            End Get
            Set(ByVal value As String)
                ' Padding then cutting gives exactly 239 characters: "HELLO" becomes HELLO plus
                ' 234 spaces, and longer text is truncated. The getter's Trim removes that
                ' padding. Characters outside ASCII are stored as "?".
                value = value.PadRight(240).Remove(239)
                pBroadcastMessage = Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure
    ''' <summary>
    ''' Pack:=2 aligns fields on 2-byte boundaries, so the Long quantity fields take 8 bytes each
    ''' with little padding.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure Best1BO
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInt32
        Dim BidQty As Long
        Dim BidRate As Integer
        Dim OffQty As Long
        Dim OffRate As Integer
        Dim TBidQ As Long
        Dim TOffQ As Long
    End Structure
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure Best1BO_VSAT
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInt32
        Dim BidQty As UInt32
        Dim BidRate As Integer
        Dim OffQty As UInt32
        Dim OffRate As Integer
        Dim TBidQ As UInt32
        Dim TOffQ As UInt32
    End Structure
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure BseTouchline
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As Integer
        Dim LastRate As Integer
        Dim Time As UInt16
        Dim BidRate As Integer
        Dim BidQty As UInt32
        Dim OffRate As Integer
        Dim OffQty As UInt32
        Dim TotalQty As UInt32
        Dim LastQty As UInt32
    End Structure
    Public Structure CashNSE_BidOffer
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInt32
        Dim TBidQ As Long
        Dim TOffQ As Long
        ''' <summary>
        ''' Marshaling fails unless this array holds exactly 10 entries.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Dim RecordBuffer() As MBP_INFORMATION
        Dim TimeStamp As Integer
    End Structure
    ''' <summary>
    ''' Without a StructLayout attribute, this structure marshals with default packing, so its
    ''' padding can differ from the Pack:=2 structures.
    ''' </summary>
    Public Structure CashNSE_BidOffer_New
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInt32
        Dim TBidQ As UInt32
        Dim TOffQ As UInt32
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=10)> Dim RecordBuffer() As MBP_INFORMATION
    End Structure
    <StructLayout(LayoutKind.Sequential, Pack:=2)> Public Structure CashNSE_Full_Record
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Token As UInt32
        Dim LastRate As Integer
        Dim LastQty As Long
        Dim TotalQty As Long
        Dim High As Integer
        Dim Low As Integer
        Dim OpenRate As Integer
        Dim PClose As Integer
        Dim AvgRate As Integer
        Dim Time As UInt16
        Dim BidQty As Long
        Dim BidRate As Integer
        Dim OffQty As Long
        Dim OffRate As Integer
        Dim TBidQ As Long
        Dim TOffQ As Long
    End Structure
    Public Structure FnoNSE_OI
        <MarshalAs(UnmanagedType.Struct)> Dim MsgHeader As Custom.MSG_HEADER
        Dim Exch As Byte
        Dim ExchType As Byte
        Dim Token As UInt32
        Dim OpenInterest As UInt32
        Dim DayHiOI As UInt32
        Dim DayLoOI As UInt32
        Dim PreviousOI As UInt32
    End Structure

End Module
End Namespace
