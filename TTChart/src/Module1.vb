' Turns raw byte buffers into structures, first by pinning the buffer and marshaling it, then
' through a field-by-field reader when that throws. It also converts counts of seconds since 1
' January 1980 into dates, and declares the structures these buffers are read into.
Imports System.Runtime.InteropServices

Module Module1

    Public Function BuildStru(ByVal Buff() As Byte, ByVal MyType As Type) As Object

        Try
            ' The buffer is pinned so the garbage collector cannot move it while PtrToStructure
            ' reads from its address.
            Dim handle As GCHandle = GCHandle.Alloc(Buff, GCHandleType.Pinned)
            Dim packet As Object = Marshal.PtrToStructure(handle.AddrOfPinnedObject(), MyType)
            handle.Free()
            Return packet
        Catch ex As Exception
            ' Mono cannot marshal a Date field (Tick_Data, EODResponse): MyFunc reads it field by field.
            Return Functions.MyFunc.BuildStru(Buff, MyType)
        End Try
        Return Nothing
    End Function

    Public Function SecondsFrom1980ToDt(ByVal InSec As UInt32) As DateTime
        ' Note that darn foolish but the time starts from 1st jan 1980 to Till Date seconds basis
        Try
            ' The base is midnight on 1 January 1980, so an InSec of 86400 gives 2 January 1980 at
            ' 00:00:00.
            Return DateAdd(DateInterval.Second, InSec, New DateTime(1980, 1, 1, 0, 0, 0))
        Catch ex As Exception
        End Try
        ' Date.MinValue is returned when the addition throws.
        Return Date.MinValue
    End Function

    Public Structure Previous_Tick_Data

        Dim ScripCode As UInt32
        Dim ChartDate As DateTime
        Dim OpenRate As UInt32
        Dim PreviousClose As UInt32
        Dim ForDay As UInt16
        Dim NoOfRecords As Int16

    End Structure

    Public Structure MSG_HEADER2
        Dim MsgLen As Int32
        Dim MsgCd As UInt16
        Dim NoOfRecords As Int16
    End Structure

    ''' <summary>
    ''' Pack:=2 limits field alignment to 2 bytes, so fields sit closer together than default
    ''' alignment would place them.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=2)> _
    Public Structure Tick_Data

        Public Token As UInt32
        Public TickDt As DateTime
        Public LastRate As UInt32
        Public LastQty As UInt32
        Public LastTime As UInt32
        Public TotalQty As UInt32
        Public ATP As UInt32
        Public High As UInt32
        Public Low As UInt32

    End Structure

End Module
