' Round-trips structures through MyFunc.BuildByteArr and MyFunc.BuildStru, which lay a structure's
' fields out as bytes and read them back by type. It also checks MyFunc's date and number helpers
' with worked values. The last test plays an HTTP server on its own thread to capture the
' multipart request that HttpFileTrf.UploadFile sends.
Imports Xunit
Imports Functions

Public Class FunctionsTests

    ' The 4-byte header that Client and TradeStationMain put in front of every message.
    Public Structure MSG_HEADER
        Public MsgLen As Short
        Public MsgCd As UShort
    End Structure

    <Fact>
    Public Sub HeaderRoundTripsThroughBytes()
        Dim hdr As New MSG_HEADER With {.MsgLen = 300, .MsgCd = 26}
        Dim bytes() As Byte = MyFunc.BuildByteArr(Nothing, hdr)
        ' 300 is 0x012C, so the Short is written low byte first as 44, 1, and the code 26 follows
        ' as 26, 0.
        Assert.Equal(New Byte() {44, 1, 26, 0}, bytes)
        Dim back As MSG_HEADER = MyFunc.BuildStru(bytes, GetType(MSG_HEADER))
        Assert.Equal(300S, back.MsgLen)
        Assert.Equal(26US, back.MsgCd)
    End Sub

    ' Shaped like the order packets: a fixed run of bytes behind a property, and a Date.
    Public Structure Packet
        Public MsgLen As Short
        ''' <summary>
        ''' Only fields are laid out, so the bytes of Code live here. SizeConst fixes them at 4,
        ''' which the 4 ASCII characters of AB12 fill exactly.
        ''' </summary>
        <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=4)> Private pCode() As Byte
        Public OrderDt As Date
        Public Qty As Integer
        Public Property Code As String
            Get
                Return Text.Encoding.ASCII.GetString(pCode)
            End Get
            Set(value As String)
                pCode = Text.Encoding.ASCII.GetBytes(value)
            End Set
        End Property
    End Structure

    <Fact>
    Public Sub StructureWithADateRoundTripsThroughBytes()
        Dim p As New Packet With {.MsgLen = 24, .Code = "AB12", .OrderDt = #3/4/2026 9:15:00 AM#, .Qty = 75}
        Dim bytes() As Byte = MyFunc.BuildByteArr(Nothing, p)
        ' The test expects 24 bytes: MsgLen at 0, the code at 2 to 5, padding up to 8, the Date as
        ' an OLE automation double at 8 to 15, Qty at 16 to 19, and padding to a multiple of 8.
        Assert.Equal(24, bytes.Length)
        Assert.Equal(#3/4/2026 9:15:00 AM#.ToOADate(), BitConverter.ToDouble(bytes, 8))
        Dim back As Packet = MyFunc.BuildStru(bytes, GetType(Packet))
        Assert.Equal({"AB12", "75", "24"}, {back.Code, CStr(back.Qty), CStr(back.MsgLen)})
        Assert.Equal(p.OrderDt, back.OrderDt)
    End Sub

    <Fact>
    Public Sub DateConversionsCountFromTheirBases()
        ' 86400 seconds is one day, so counting from 1 Jan 1980 gives 2 Jan. A date before that
        ' base is expected to give 0, not a negative count.
        Assert.Equal(#1/2/1980#, MyFunc.SecondsFrom1980ToDt(86400))
        Assert.Equal(86400UI, MyFunc.SecondsFrom01011980(#1/2/1980#))
        Assert.Equal(0UI, MyFunc.SecondsFrom01011980(#12/31/1979#))
        Assert.Equal(#1/1/1970 1:00:00 AM#, MyFunc.SecondsFrom1970ToDt(3600))
    End Sub

    <Fact>
    Public Sub TextToDoubleReadsNumbersAndZeroesTheRest()
        Assert.Equal(12.5, MyFunc.TextToDouble("12.5"))
        Assert.Equal(0.0, MyFunc.TextToDouble("abc"))
        Assert.Equal(0.0, MyFunc.TextToDouble("  "))
    End Sub


    ' The file's own bytes go out as the FileToUpload part of the multipart body the content type names.
    <Fact>
    Public Sub UploadFileSendsTheFilesContents()
        ' Binding to port 0 and then stopping finds a free port for the HttpListener, whose prefix
        ' must name a port.
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim l As New Net.HttpListener
        l.Prefixes.Add("http://127.0.0.1:" & port & "/")
        l.Start()
        Dim type As String = "", body As String = ""
        Dim t As New Threading.Thread(Sub()
                                          Dim c = l.GetContext()
                                          type = c.Request.ContentType
                                          ' Code page 28591 maps each byte to the character of the
                                          ' same code, so the file's bytes 233, 0 and 255 can be
                                          ' matched as ChrW values.
                                          body = New IO.StreamReader(c.Request.InputStream, Text.Encoding.GetEncoding(28591)).ReadToEnd()
                                          c.Response.Close()
                                      End Sub)
        t.Start()
        Dim f As String = IO.Path.Combine(IO.Path.GetTempPath(), "upload" & port & ".bin")
        IO.File.WriteAllBytes(f, New Byte() {65, 233, 0, 255, 13, 10})
        Try
            Assert.True(New HttpFileTrf().UploadFile("http://127.0.0.1:" & port & "/upload", f))
            ' Joined before type and body are read, so the server thread has finished writing
            ' them.
            t.Join()
            ' The boundary starts just past the 9 characters of boundary= in the content type.
            Dim boundary As String = type.Substring(type.IndexOf("boundary=") + 9)
            Assert.StartsWith("multipart/form-data", type)
            ' The file ends in 13, 10, so its own CRLF is followed by the CRLF that comes before
            ' the closing boundary.
            Assert.Contains("name=""FileToUpload""; filename=""upload" & port & ".bin""" & vbCrLf & vbCrLf & "A" & ChrW(233) & ChrW(0) & ChrW(255) & vbCrLf & vbCrLf & "--" & boundary & "--", body)
        Finally
            l.Stop()
            IO.File.Delete(f)
        End Try
    End Sub
End Class
