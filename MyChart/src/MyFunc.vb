' Shared helpers that check single characters against regular expressions, convert between dates
' and second counts measured from 1 Jan 1980 or from 6 AM, step progress bars, marshal structures
' to and from byte arrays, gzip a file, read machine identifiers through WMI, drain a network
' stream, and build a SQL connection string from a UDL file. The methods keep no shared state and
' can be called in any order. Many catch every exception and fall through, so the caller gets the
' return type's default value. GetConnectionString relies on UdlValue to pull each key out of the
' UDL text.
Imports System.IO, System.Text.RegularExpressions, System.IO.Compression

Public Class MyFunc
    Public Shared Function isAlphaNumeric(ByVal sChar As Char, Optional ByVal AllowSpaces As Boolean = False, Optional ByVal AllowSplChars As Boolean = False) As Boolean
        Try
            Dim MyPattern As String = "\w"
            If AllowSplChars = True Then MyPattern = "."
            ' A space returns AllowSpaces whatever the pattern is. Any other character is tested
            ' against the pattern; \w also matches the underscore, and "." matches anything except
            ' a newline. IIf evaluates both branches, so the regex runs even for a space.
            Return IIf(CStr(sChar) = " ", AllowSpaces, Regex.IsMatch(CStr(sChar), MyPattern))
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function isAlpha(ByVal sChar As Char, Optional ByVal AllowSpaces As Boolean = False, Optional ByVal AllowSplChars As Boolean = False) As Boolean
        Try
            Dim MyPattern As String = "[a-zA-Z]"
            ' With AllowSplChars set, anything that is neither a digit nor whitespace counts: "#"
            ' passes, "5" does not.
            If AllowSplChars = True Then MyPattern = "[^\d\s]"
            Return IIf(CStr(sChar) = " ", AllowSpaces, Regex.IsMatch(CStr(sChar), MyPattern))
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function isIPAddressChar(ByVal sChar As Char) As Boolean
        Try
            ' Only one character is tested, so this accepts digits and dots but does not check
            ' that a whole address is well formed.
            Return Regex.IsMatch(CStr(sChar), "[0-9\.]")
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function isEmailChar(ByVal sChar As Char) As Boolean
        Try
            Return Regex.IsMatch(CStr(sChar), "[a-zA-Z0-9_\-\.@]")
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Example: 86400 gives 2 Jan 1980 00:00. UInt32 covers about 136 years from that start.
    ''' </summary>
    Public Shared Function SecondsFrom1980ToDt(ByVal InSec As UInt32) As Date
        Try
            Return DateAdd(DateInterval.Second, InSec, New Date(1980, 1, 1))
        Catch ex As Exception
            MyFileIO.ErrorLog("SecondsFrom1980ToDt: " & ex.ToString)
            Exit Function
        End Try
    End Function
    Public Shared Function SecondsFrom01011980(ByVal InDate As Date) As UInt32
        Try
            ' DateDiff returns a Long. A date before 1980 gives a negative count, which fails the
            ' UInt32 conversion; the error is logged and 0 is returned. Example: 2 Jan 1980 gives
            ' 86400.
            Return CType(DateDiff(DateInterval.Second, New Date(1980, 1, 1), InDate), UInt32)
        Catch ex As Exception
            MyFileIO.ErrorLog("SecondsFrom01011980: " & ex.ToString)
            Exit Function
        End Try
    End Function

    Public Shared Function SecondsFromMidNight(ByVal InTime As Date) As UInt32
        Try
            ' Only the time of day counts. Example: 01:02:03 gives 3723.
            Return CType(InTime.Hour * 60 * 60 + InTime.Minute * 60 + InTime.Second, UInt32)
        Catch ex As Exception
            Exit Function
        End Try
    End Function
    Public Shared Function SecondsFrom6AMToDt(ByVal InSec As UInt32, ByVal OnDate As Date) As Date
        Try
            ' Zero maps to midnight of OnDate, not to 6 AM. Any other value has 21600 added before
            ' it is added to the start of the day, so 60 gives 06:01.
            Return DateAdd(DateInterval.Second, InSec + IIf(InSec = 0, 0, 6 * 60 * 60), OnDate.Date)
        Catch ex As Exception
            Exit Function
        End Try
    End Function
    Public Shared Function SecondsFrom6AM(ByVal InTime As UInt32) As Int32
        Try
            ' The input is first reduced to a time of day, then 6 AM is subtracted. So 25200 (7
            ' AM) gives 3600, while 3600 (1 AM) gives -18000.
            Return (InTime Mod (24 * 60 * 60)) - (6 * 60 * 60)
        Catch ex As Exception
            Exit Function
        End Try
    End Function

    Public Shared Sub RunMarquee(ByVal PB As ToolStripProgressBar)
        Try
            Dim CurT As Date = TimeOfDay
            ' Any second Mod 1 is 0, so each call advances by one. The increment runs before the
            ' wrap check: with Maximum 10, Value 9 becomes 10, and since 11 > 10 it drops back to
            ' 1.
            If (CurT.Second Mod 1) = 0 Then PB.Value += 1
            If (PB.Value + 1) > PB.Maximum Then PB.Value = 1
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub RunMarquee(ByVal PB As ProgressBar)
        Try
            ' Here the wrap check runs first. With Maximum 10, Value 10 is reset to 1 and then
            ' stepped to 2.
            If (PB.Value + 1) > PB.Maximum Then PB.Value = 1
            Dim CurT As Date = TimeOfDay
            If (CurT.Second Mod 1) = 0 Then PB.Value += 1
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' IIf returns Object, so the chosen value is converted back to the declared return type. The
    ''' overloads below repeat this pattern for their own numeric types.
    ''' </summary>
    Public Shared Function Nz(ByVal nInt16 As Int16) As Int16
        Try
            Return IIf(IsDBNull(nInt16), 0, nInt16)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nInt32 As Int32) As Int32
        Try
            Return IIf(IsDBNull(nInt32), 0, nInt32)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nInt64 As Int64) As Int64
        Try
            Return IIf(IsDBNull(nInt64), 0, nInt64)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nUInt16 As UInt16) As UInt16
        Try
            Return IIf(IsDBNull(nUInt16), 0, nUInt16)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nUInt32 As UInt32) As UInt32
        Try
            Return IIf(IsDBNull(nUInt32), 0, nUInt32)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nSingle As Single) As Single
        Try
            Return IIf(IsDBNull(nSingle), 0, nSingle)
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function Nz(ByVal nDouble As Double) As Double
        Try
            Return IIf(IsDBNull(nDouble), 0, nDouble)
        Catch ex As Exception

        End Try
    End Function

    Public Shared Function BuildByteArr(ByVal Buff() As Byte, ByVal MyType As Object) As Byte()
        Try
            ' SizeOf measures the unmanaged size of the structure instance. A type the marshaller
            ' cannot lay out throws, and Nothing is returned.
            Dim bufferLength As Integer = Runtime.InteropServices.Marshal.SizeOf(MyType)
            Dim AllocatedBufferPointer As IntPtr = Runtime.InteropServices.Marshal.AllocHGlobal(bufferLength)
            ' fDeleteOld is False because the block was just allocated and holds nothing to
            ' release.
            Runtime.InteropServices.Marshal.StructureToPtr(MyType, AllocatedBufferPointer, False)
            ' Whatever the caller passed in Buff is discarded. The array is rebuilt to exactly the
            ' marshalled size, and only the return value carries the bytes.
            ReDim Buff(bufferLength - 1)
            Runtime.InteropServices.Marshal.Copy(AllocatedBufferPointer, Buff, 0, bufferLength)
            Runtime.InteropServices.Marshal.FreeHGlobal(AllocatedBufferPointer)
            Return Buff
        Catch ex As Exception

        End Try
    End Function
    Public Shared Function BuildStru(ByVal Buff() As Byte, ByVal MyType As Type) As Object

        Try

            ' Pinning stops the array from moving while PtrToStructure reads from its address.
            ' Buff must hold at least the unmanaged size of MyType.
            Dim pinnedPacket As Runtime.InteropServices.GCHandle = Runtime.InteropServices.GCHandle.Alloc(Buff, Runtime.InteropServices.GCHandleType.Pinned)
            Dim o As Object = Runtime.InteropServices.Marshal.PtrToStructure(pinnedPacket.AddrOfPinnedObject(), MyType)

            ' The structure has already been copied out, so the pin can be released before
            ' returning.
            pinnedPacket.Free()

            Return o

        Catch ex As Exception
            ' Mono cannot marshal a Date field (Tick_Data, EODResponse): MyFunc reads it field by field.
            Return Functions.MyFunc.BuildStru(Buff, MyType)
        End Try

    End Function

    Public Shared Function CompressFile(ByVal sFile As String) As Byte()
        Try
            Dim buffer() As Byte
            Using fileInputStream As FileStream = New FileStream(sFile, FileMode.Open, FileAccess.Read, FileShare.Read)
                ' An upper bound of Length - 1 gives exactly Length bytes; an empty file gives an
                ' empty array.
                ReDim buffer(fileInputStream.Length - 1)
                Dim bytesRead As Integer = fileInputStream.Read(buffer, 0, buffer.Length)
                ' A single Read may return fewer bytes than asked for. That case throws, gets
                ' logged, and leads to a Nothing result.
                If bytesRead <> buffer.Length Then
                    Throw (New System.Exception("Test Failed: Unable to read data from file"))
                End If
            End Using
            Dim memoryOutputStream As MemoryStream = New MemoryStream()
            ' leaveOpen True keeps the memory stream usable after Close. Close flushes the gzip
            ' trailer, so ToArray returns a complete compressed stream.
            Dim gzipOutputStream As GZipStream = New GZipStream(memoryOutputStream, CompressionMode.Compress, True)
            gzipOutputStream.Write(buffer, 0, buffer.Length)
            gzipOutputStream.Close()
            Return memoryOutputStream.ToArray
        Catch ex As Exception
            MyFileIO.ErrorLog("CompressFile: " & ex.ToString)
        End Try
    End Function

    Public Shared Function MACAddress() As String
        Try
            Dim mc As System.Management.ManagementClass
            Dim moc As System.Management.ManagementObjectCollection
            Dim mo As System.Management.ManagementObject
            mc = New System.Management.ManagementClass("Win32_NetworkAdapterConfiguration")
            moc = mc.GetInstances
            ' The first adapter with IPEnabled True wins, and hyphens are stripped from its
            ' address. If no adapter qualifies, or WMI fails, the result is "".
            For Each mo In moc
                If mo.Item("IPEnabled") = True Then
                    Return (Replace(mo.Item("MacAddress").ToString, "-", ""))
                End If
            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function
    Public Shared Function GetCPUId() As String
        Try
            Dim id As String = String.Empty
            Dim cpuinfo As String = String.Empty

            Dim mc As System.Management.ManagementClass
            Dim moc As System.Management.ManagementObjectCollection
            Dim mo As System.Management.ManagementObject
            mc = New System.Management.ManagementClass("Win32_Processor")
            moc = mc.GetInstances()
            For Each mo In moc
                ' Only the first processor's ProcessorId is kept, because later instances see id
                ' already filled. A missing value throws and yields "".
                If id = String.Empty Then
                    id = mo.Properties("ProcessorId").Value.ToString()
                End If
            Next

            cpuinfo = id

            Return cpuinfo
        Catch ex As Exception
            Return ""
        End Try
    End Function


    Public Shared Function ReadFully(ByVal stream As Net.Sockets.NetworkStream, ByRef read As Int32, ByVal initialLength As Integer) As Byte()
        Try
            ' Always start with an 8K buffer.
            initialLength = 8192
            ' VB array bounds are inclusive, so this buffer holds 8193 bytes. The initialLength
            ' argument is always overwritten, so its value has no effect.
            Dim buffer As Byte() = New Byte(initialLength) {}
            read = 0
            ' Reading continues only while data has already arrived; the loop never waits for
            ' more. The read argument is ByRef and reports the byte count back to the caller.
            Do While stream.DataAvailable
                Dim chunk As Int32 = stream.Read(buffer, read, buffer.Length - read)
                If chunk <= 0 Then Exit Do
                read += chunk
                If read = buffer.Length Then
                    If Not stream.DataAvailable Then Exit Do
                    ' When the buffer fills, one more byte is read to test for more data. If more
                    ' follows, the buffer grows to 2 * Length + 1 bytes: 8193 becomes 16387.
                    Dim nextByte As Int32 = stream.ReadByte
                    ' End of stream? If so, we're done
                    If nextByte = -1 Then Return buffer
                    ' Nope. Resize the buffer, put in the byte we've just
                    ' read, and continue
                    Dim newBuffer As Byte() = New Byte(buffer.Length * 2) {}
                    Array.Copy(buffer, newBuffer, buffer.Length)
                    newBuffer(read) = CType(nextByte, Byte)
                    buffer = newBuffer
                    ' Interlocked.Increment adds one to read for the byte just stored, so read
                    ' goes from 8193 to 8194.
                    Math.Min(Threading.Interlocked.Increment(read), read - 1)
                End If
            Loop
            ' Buffer is now too big. Shrink it.
            Dim returnBuffer As Byte() = New Byte(read - 1) {}
            Array.Copy(buffer, returnBuffer, read)
            Return returnBuffer
        Catch ex As Exception
            MyFileIO.ErrorLog("ReadFully: " & ex.ToString)
        End Try
    End Function
    Public Shared Function GetConnectionString(ByVal sUDLFile As String) As String
        Dim sReturn As String = ""
        Try
            ' A missing file shows a message box and returns "" without logging.
            If Not My.Computer.FileSystem.FileExists(sUDLFile) Then
                MsgBox("Could not find file " & sUDLFile) : Return ""
            End If
            Dim FileReader As New StreamReader(sUDLFile)
            Using FileReader
                Dim sFile As String, icnt As Short = 0
                Do
                    sFile = FileReader.ReadLine : icnt += 1
                    ' Only the third line is parsed, which is where a UDL file keeps its OLE DB
                    ' initialization string. A file shorter than three lines returns "". The loop
                    ' still reads to the end of the file.
                    If icnt = 3 Then
                        sReturn = "server=" & UdlValue(sFile, "Data Source") & ";"
                        sReturn &= "uid=" & UdlValue(sFile, "User ID") & ";"
                        sReturn &= "pwd=" & UdlValue(sFile, "Password") & ";"
                        sReturn &= "database =" & UdlValue(sFile, "Initial Catalog") & ";"
                        sReturn &= "MultipleActiveResultSets = True;" '2008 only
                    End If
                Loop Until sFile Is Nothing
                FileReader.Close()
            End Using
            Return sReturn
        Catch ex As Exception
            MyFileIO.ErrorLog("GetConnectionString: " & ex.ToString)
        End Try
    End Function
    Public Shared Function UdlValue(ByVal sUDL As String, ByVal sParam As String) As String
        Try
            ' Matching is case-insensitive. The value runs from just after the first "=" following
            ' the key up to the next ";" or the end. Example: in "Provider=X;Data Source=srv1;User
            ' ID=u", "Data Source" is found at 12, "=" at 23, and ";" at 28, so Mid(24, 4) gives
            ' "srv1". Positions are Short, so text longer than 32767 characters overflows and
            ' Nothing is returned.
            Dim i1 As Short = InStr(1, sUDL, sParam, CompareMethod.Text)
            If i1 > 0 Then
                Dim i2 As Short = InStr(i1, sUDL, "=", CompareMethod.Text)
                If i2 > 0 Then
                    i2 += 1
                    Dim i3 As Short = InStr(i2, sUDL, ";", CompareMethod.Text)
                    If i3 > 0 Then
                        Return Mid(sUDL, i2, i3 - i2)  'length = i3 -i2
                    Else
                        Return Mid(sUDL, i2)  'to end of string
                    End If
                Else : Return ""
                End If
            Else : Return ""
            End If
        Catch ex As Exception

        End Try
    End Function

End Class
