' Shared helpers for input validation, time conversion, UI progress animation, structure-to-byte
' marshalling, file compression, machine identification, socket reading and connection-string
' building. The methods are independent and keep no state between calls. Most wrap their work in
' Try and, on failure, either log through ErrorLog or return the default for their result type:
' False, 0, Nothing or an empty string.
Imports System.Management
Imports System.IO.Compression

Public Class MyFunc

    ''' <summary>
    ''' A space returns AllowSpaces as given. Any other character is tested against "\w", or against
    ''' "." when AllowSplChars is set, which matches any character except a newline. For example,
    ''' '#' fails by default but passes with AllowSplChars. If the test throws, the unassigned
    ''' result stays False.
    ''' </summary>
    Public Shared Function isAlphaNumeric(ByVal sChar As Char, Optional ByVal AllowSpaces As Boolean = False,
    Optional ByVal AllowSplChars As Boolean = False) As Boolean
        Try
            Dim sValidChars As String = "\w"
            If AllowSplChars = True Then sValidChars = "."
            isAlphaNumeric = IIf(sChar = " ", AllowSpaces, System.Text.RegularExpressions.Regex.IsMatch(sChar, sValidChars))
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' With AllowSplChars, the pattern accepts any character that is neither a digit nor
    ''' whitespace, so '#' or 'é' pass while '5' fails.
    ''' </summary>
    Public Shared Function isAlpha(ByVal sChar As Char, Optional ByVal AllowSpaces As Boolean = False,
    Optional ByVal AllowSplChars As Boolean = False) As Boolean
        Try
            Dim sValidChars As String = "[a-zA-Z]"
            If AllowSplChars = True Then sValidChars = "[^\d\s]"
            isAlpha = IIf(sChar = " ", AllowSpaces, System.Text.RegularExpressions.Regex.IsMatch(sChar, sValidChars))
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Tests one character at a time, so an input of digits and dots passes each check even when
    ''' the whole string is not a valid address.
    ''' </summary>
    Public Shared Function isIPAddressChar(ByVal sChar As Char) As Boolean
        Try
            isIPAddressChar = System.Text.RegularExpressions.Regex.IsMatch(sChar, "[0-9\.]")
        Catch ex As Exception

        End Try
    End Function


    Public Shared Function isEmailChar(ByVal sChar As Char) As Boolean
        Try
            isEmailChar = System.Text.RegularExpressions.Regex.IsMatch(sChar, "[a-zA-Z0-9_\-\.@]")
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Adds the second count to the epoch literal. The full UInteger range fits within Date, so
    ''' large counts still give a result.
    ''' </summary>
    Public Shared Function SecondsFrom1980ToDt(ByVal InSec As UInteger) As Date
        Try
            SecondsFrom1980ToDt = DateAdd(DateInterval.Second, InSec, #01/01/1980#)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Shared Function SecondsFrom1970ToDt(ByVal InSec As UInteger) As Date
        Try
            SecondsFrom1970ToDt = DateAdd(DateInterval.Second, InSec, #01/01/1970#)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' DateDiff returns a Long. A date before the epoch gives a negative count that cannot convert
    ''' to UInteger; that exception is logged and 0 is returned.
    ''' </summary>
    Public Shared Function SecondsFrom01011980(ByVal InDate As Date) As UInteger
        Try
            SecondsFrom01011980 = DateDiff(DateInterval.Second, #01/01/1980#, InDate)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Shared Function SecondsFromMidNight(ByVal InTime As Date) As UInteger
        Try
            ' Example: 13:05:30 gives 13*3600 + 5*60 + 30 = 47130. The date part is ignored.
            SecondsFromMidNight = InTime.Hour * 60 * 60 + InTime.Minute * 60 + InTime.Second
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Zero is kept as the midnight of OnDate. Any other count is offset from 06:00 on that day, so
    ''' 3600 gives 07:00 on OnDate.
    ''' </summary>
    Public Shared Function SecondsFrom6AMToDt(ByVal InSec As UInteger, ByVal OnDate As Date) As Date
        Try
            SecondsFrom6AMToDt = DateAdd(DateInterval.Second, InSec + IIf(InSec = 0, 0, 6 * 3600), OnDate.Date)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Wraps the input into one day, then shifts the origin to 06:00. For example, 25200 (07:00)
    ''' gives 3600, while 3600 (01:00) gives -18000, so times before 06:00 come out negative.
    ''' </summary>
    Public Shared Function SecondsFrom6AM(ByVal InTime As UInteger) As Integer
        Try
            SecondsFrom6AM = (InTime Mod (24 * 3600)) - (6 * 3600)
        Catch ex As Exception
        End Try
    End Function


    ''' <summary>
    ''' Steps the bar by one on each call and wraps it back to 1. Here the increment comes first:
    ''' with Maximum 100, Value 99 becomes 100 and then resets to 1 in the same call. If an
    ''' increment would pass Maximum, the control throws, and the empty Catch absorbs it.
    ''' </summary>
    Public Shared Sub RunMarquee(ByVal PB As ToolStripProgressBar)
        Try

            If Microsoft.VisualBasic.TimeOfDay.Second Mod 1 = 0 Then

                PB.Value += 1

            End If

            If PB.Value + 1 > PB.Maximum Then

                PB.Value = 1

            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Here the wrap check comes first: with Maximum 100, Value 99 becomes 100, and the next call
    ''' resets it to 1 and then steps it to 2.
    ''' </summary>
    Public Shared Sub RunMarquee(ByVal PB As ProgressBar)
        Try
            If PB.Value + 1 > PB.Maximum Then

                PB.Value = 1

            End If

            If Microsoft.VisualBasic.TimeOfDay.Second Mod 1 = 0 Then

                PB.Value += 1

            End If

        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Each Nz overload passes its argument through IIf. IIf evaluates both branches and returns an
    ''' Object, which is converted back to the overload's numeric type.
    ''' </summary>
    Public Shared Function Nz(nInt16 As Int16) As Int16
        Try
            Nz = IIf(IsDBNull(nInt16), 0, nInt16)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function Nz(nInt32 As Int32) As Int32
        Try
            Nz = IIf(IsDBNull(nInt32), 0, nInt32)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function Nz(nInt64 As Int64) As Int64
        Try
            Nz = IIf(IsDBNull(nInt64), 0, nInt64)
        Catch ex As Exception
        End Try
    End Function


    Public Shared Function Nz(nUInt16 As UInt16) As UInt16
        Try
            Nz = IIf(IsDBNull(nUInt16), 0, nUInt16)
        Catch ex As Exception
        End Try
    End Function


    Public Shared Function Nz(nUInt32 As UInt32) As UInt32
        Try
            Nz = IIf(IsDBNull(nUInt32), 0, nUInt32)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function Nz(nSingle As Single) As Single
        Try
            Nz = IIf(IsDBNull(nSingle), 0, nSingle)
        Catch ex As Exception
        End Try
    End Function

    Public Shared Function Nz(nDouble As Double) As Double
        Try
            Nz = IIf(IsDBNull(nDouble), 0, nDouble)
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' The incoming Buff is replaced, so its contents and length are ignored. The result is always
    ''' Marshal.SizeOf(MyType) bytes long: first by copying through unmanaged memory, and otherwise
    ''' by WriteFields starting at offset 0.
    ''' </summary>
    Public Shared Function BuildByteArr(ByVal Buff() As Byte, ByVal MyType As Object) As Byte()
        Try
            Dim Size As Integer = System.Runtime.InteropServices.Marshal.SizeOf(MyType)
            Dim ptr As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(Size)
            System.Runtime.InteropServices.Marshal.StructureToPtr(MyType, ptr, False)

            ' Copy from the structure to a byte array 
            Buff = New Byte(Size - 1) {}
            ' The bytes must be copied out before FreeHGlobal releases the block they live in.
            System.Runtime.InteropServices.Marshal.Copy(ptr, Buff, 0, Size)
            System.Runtime.InteropServices.Marshal.FreeHGlobal(ptr)

            Return Buff
        Catch ex As Exception
            ' Mono cannot marshal a structure holding a Date (the order packets): write it field by field.
            Buff = New Byte(System.Runtime.InteropServices.Marshal.SizeOf(MyType) - 1) {}
            WriteFields(MyType, Buff, 0)
            Return Buff
        End Try
    End Function

    ''' <summary>
    ''' Buff is pinned so the garbage collector cannot move it while PtrToStructure reads from its
    ''' address. The buffer needs at least Marshal.SizeOf(MyType) bytes. If marshalling throws,
    ''' ReadFields builds the object from offset 0 instead.
    ''' </summary>
    Public Shared Function BuildStru(ByVal Buff() As Byte, ByVal MyType As System.Type) As Object
        Try
            Dim handle As System.Runtime.InteropServices.GCHandle = System.Runtime.InteropServices.GCHandle.Alloc(Buff, System.Runtime.InteropServices.GCHandleType.Pinned)
            Dim packet As Object = System.Runtime.InteropServices.Marshal.PtrToStructure(handle.AddrOfPinnedObject(), MyType)
            handle.Free()

            Return packet
        Catch ex As Exception
            ' Mono cannot marshal a structure holding a Date (Tick_Data, EODResponse): read it field by field.
            Return ReadFields(Buff, 0, MyType)
        End Try
    End Function

    Public Shared Function CompressFile(ByVal sFile As String) As Byte()
        Try
            Dim buffer() As Byte
            Using sInFile As New System.IO.FileStream(sFile, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                ReDim buffer(sInFile.Length - 1)
                ' A single Read must return the whole file; a short read is treated as a failure,
                ' logged, and the function returns Nothing.
                Dim count As Integer = sInFile.Read(buffer, 0, buffer.Length())
                If count <> buffer.Length() Then
                    Throw New Exception("Test Failed: Unable to read data from file")
                End If
            End Using

            Dim ms As New System.IO.MemoryStream()
            ' leaveOpen is True, so closing the GZip stream leaves ms readable.
            Dim cstream As New System.IO.Compression.GZipStream(ms, System.IO.Compression.CompressionMode.Compress, True)
            cstream.Write(buffer, 0, buffer.Length())
            ' Close flushes the remaining compressed data and the GZip trailer into ms, so it must
            ' run before ToArray.
            cstream.Close()
            ' ToArray returns only the ms.Length bytes written, not the spare capacity.
            Return ms.ToArray()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Shared Function MACAddress() As String
        Try

            Const Query As String = "Win32_NetworkAdapterConfiguration"
            Dim oMOS As New System.Management.ManagementClass(Query)
            Dim oMOC As System.Management.ManagementObjectCollection = oMOS.GetInstances()

            For Each Obj As ManagementObject In oMOC
                ' Only the first IP-enabled adapter in enumeration order is used.
                If Obj("IPEnabled") = True Then
                    ' Dashes are removed so this path yields bare hex digits, the same form
                    ' PhysicalAddress.ToString gives in the fallback below.
                    Return Replace(Obj("MacAddress").ToString, "-", "")
                End If
            Next
        Catch ex As Exception
        End Try
        ' Where WMI gives nothing (Mono has none), the first adapter that is up, other than the
        ' loopback, as .NET sees it.
        For Each nic As System.Net.NetworkInformation.NetworkInterface In System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            If nic.OperationalStatus = System.Net.NetworkInformation.OperationalStatus.Up AndAlso nic.NetworkInterfaceType <> System.Net.NetworkInformation.NetworkInterfaceType.Loopback Then
                Return nic.GetPhysicalAddress().ToString
            End If
        Next
        ' An empty string means neither WMI nor the network interface list gave a usable adapter.
        Return ""
    End Function

    Public Shared Function GetCPUId() As String
        Try
            Dim sCPUId As String = String.Empty
            Dim sCPUId1 As String = String.Empty
            Dim Connection As Management.ManagementClass
            Connection = New Management.ManagementClass("Win32_Processor")


            Dim ObjCollection As ManagementObjectCollection = Connection.GetInstances()

            ' Returns the ProcessorId of the first processor enumerated. A missing property value
            ' throws, and that path ends in the empty string below.
            For Each obj As ManagementObject In ObjCollection
                If sCPUId = String.Empty Then
                    sCPUId = obj.Properties("ProcessorId").Value.ToString
                    Return sCPUId
                End If

            Next
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Returns only the bytes already waiting on the socket, because DataAvailable reports buffered
    ''' data and not the end of a message. The read count goes back through the ByRef read, and
    ''' initialLength is overwritten.
    ''' </summary>
    Public Shared Function ReadFully(ByVal stream As System.Net.Sockets.NetworkStream, ByRef read As Integer, ByVal initialLength As Integer) As Byte()
        Try

            ' Always start with an 8K buffer.

            initialLength = 8192

            ' Allocate a buffer that's the size of the next theoretical packet

            Dim buffer As Byte() = New Byte(initialLength) {}
            read = 0

            ' loop through the buffer until the buffer is empty
            Do While stream.DataAvailable
                Dim chunk As Integer = stream.Read(buffer, read, buffer.Length() - read)
                If chunk <= 0 Then
                    Exit Do
                End If
                read += chunk

                ' If we've reached the end of the buffer, check to see if there's
                ' any more information
                If read = buffer.Length() AndAlso stream.DataAvailable Then
                    ' A full buffer with more data pending grows to 2*length+1 bytes, for example
                    ' from 8193 to 16387. The extra byte read here goes at index read.
                    Dim nextByte As Integer = stream.ReadByte()

                    ' End of stream? If so, we're done

                    If nextByte = -1 Then
                        Return buffer
                    End If

                    ' Nope. Resize the buffer, put in the byte we've just
                    ' read, and continue

                    Dim newBuffer As Byte() = New Byte(buffer.Length() * 2) {}

                    Array.Copy(buffer, newBuffer, buffer.Length())
                    newBuffer(read) = CByte(nextByte)
                    buffer = newBuffer
                    read += 1
                End If
            Loop

            ' Buffers are done. Copy the bytes read and return

            Dim ret As Byte() = New Byte(read - 1) {}
            Array.Copy(buffer, ret, read)
            Return ret
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    Public Shared Function GetConnectionString(ByVal sUDLFile As String) As String
        Dim sConn As String = ""
        Try

            ' A missing file is reported to the user in a dialog rather than logged.
            If My.Computer.FileSystem.FileExists(sUDLFile) = False Then
                MsgBox("Could not find file " + sUDLFile)
                Return ""
            End If
            Using objStreamReader As New System.IO.StreamReader(sUDLFile)
                Dim inLine As String
                Dim i As Short = 0
                Do
                    inLine = objStreamReader.ReadLine()
                    i += 1
                    ' Only the third line of the UDL file is parsed, as it holds the provider
                    ' string. The loop still reads to the end of the file, so later lines are
                    ' ignored.
                    If i = 3 Then

                        sConn = "server=" + UdlValue(inLine, "Data Source") + ";"
                        sConn = sConn + "uid=" + UdlValue(inLine, "User ID") + ";"
                        sConn = sConn + "pwd=" + UdlValue(inLine, "Password") + ";"
                        sConn = sConn + "database =" + UdlValue(inLine, "Initial Catalog") + ";"
                        sConn = sConn + "MultipleActiveResultSets = True;"
                    End If
                Loop While Not inLine Is Nothing
                objStreamReader.Close()
            End Using
            Return sConn
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Finds sParam case-insensitively, then takes the text after the next '=' up to the next ';'
    ''' or the end of the line. For example, "Provider=X;User ID=u1;Data Source=S" with "User ID"
    ''' yields "u1". Positions follow 1-based InStr and Mid.
    ''' </summary>
    Public Shared Function UdlValue(ByVal sUDL As String, sParam As String) As String
        Try
            Dim sRet As String
            Dim nInd1 As Short
            Dim nInd2 As Short
            nInd1 = InStr(1, sUDL, sParam, vbTextCompare)
            If nInd1 > 0 Then
                nInd2 = InStr(nInd1, sUDL, "=", vbTextCompare)
                If nInd2 > 0 Then
                    nInd2 = nInd2 + 1
                    Dim nInd3 As Short = InStr(nInd2, sUDL, ";", vbTextCompare)
                    If nInd3 > 0 Then
                        sRet = Mid(sUDL, nInd2, nInd3 - nInd2)
                    Else
                        sRet = Mid(sUDL, nInd2)
                    End If
                Else
                    ' No '=' after the parameter name gives an empty value, the same result as a
                    ' missing parameter.
                    sRet = ""
                End If
            Else
                sRet = ""
            End If
            Return sRet
        Catch ex As Exception
        End Try
    End Function

    ''' <summary>
    ''' Returns 0 if the value passed is blank or not contains a number
    ''' </summary>
    ''' <param name="sValue">Any text value</param>
    ''' <returns>Numeric value</returns>
    Public Shared Function TextToDouble(ByVal sValue As String) As Double
        Try

            ' Blank or non-numeric text yields 0 without an exception, so CDbl only sees text that
            ' IsNumeric accepted. For example, " 12.5 " gives 12.5 and "abc" gives 0.
            If (Trim(sValue) = "" Or Trim(sValue).Length = 0 Or Not IsNumeric(sValue)) Then
                TextToDouble = 0
            Else
                TextToDouble = CDbl(sValue)
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

End Class
