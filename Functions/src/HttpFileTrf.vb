' Fetches a file over HTTP into one memory buffer and writes it to disk, posts a local file as a
' multipart form, and fetches a file over FTP straight to disk. Download and FtpDownload share
' ContinueProcess and iProgressCount: each resets the counter and sets ContinueProcess to True
' before reading, and a handler of DownloadProgress can set ContinueProcess to False to stop the
' read loop. The two downloads report failure by raising MyError and returning False, while
' UploadFile shows a message box and returns False.
Imports System.IO
Imports System.Net

Public Class HttpFileTrf

    Public Event MyError(ByVal ex As System.Exception)
    Public Event ProcessComplete()
    Public Event DownloadFileSize(ByVal lFileSize As Long)
    Public Event DownloadProgress(ByVal Progress As Integer, ByVal BytesRead As Long)

    ''' <summary>
    ''' Read after each chunk by both read loops; a DownloadProgress handler sets it False to stop
    ''' the current download.
    ''' </summary>
    Public ContinueProcess As Boolean
    Dim iProgressCount As Int32 = 0

    Public Function Download(ByVal sUrl As String, ByVal sDestPath As String, ByVal Bytes2Read As UInt32) As Boolean
        Dim blReturn As Boolean = False
        Dim objHttpWebResponse As HttpWebResponse = Nothing
        Dim objStream As Stream = Nothing
        Dim fs As FileStream = Nothing
        Try
            Dim objHttpWebRequest As HttpWebRequest = DirectCast(HttpWebRequest.Create(sUrl), HttpWebRequest)

            objHttpWebResponse = DirectCast(objHttpWebRequest.GetResponse(), HttpWebResponse)
            objStream = objHttpWebResponse.GetResponseStream()

            ' A VB array bound is its last index, so this buffer holds Bytes2Read + 1 bytes (4095
            ' gives 4096), and Download keeps at most that many bytes of the response.
            Dim byReadBuffer As Byte() = New Byte(Bytes2Read) {}
            Dim iReadLength As Integer = byReadBuffer.Length
            Dim iRead As Integer
            Dim iReadCount As Integer = 0

            iProgressCount = 0
            Try
                ' ContentLength is -1 when the server sends no length.
                RaiseEvent DownloadFileSize(objHttpWebResponse.ContentLength)
                ' Some time you get system.exception because of code written in DownloadFileSize event
            Catch ex As Exception

            End Try

            ContinueProcess = True
            ' Each Read fills the buffer from iReadCount onward. The loop ends at end of stream
            ' (Read returns 0), when the buffer is full (iReadLength reaches 0) or on cancel; for
            ' example, with 4096 bytes and reads of 1500 and 1000, iReadCount is 2500 and
            ' iReadLength is 1596.
            Do While iReadLength > 0
                iRead = objStream.Read(byReadBuffer, iReadCount,
                             iReadLength)
                If iRead = 0 Or (ContinueProcess = False) Then
                    Exit Do
                End If
                iProgressCount = iProgressCount + 1
                iReadCount += iRead
                iReadLength -= iRead
                RaiseEvent DownloadProgress(iProgressCount, iReadCount)
            Loop

            ' On cancel, no file is written and no MyError is raised; the Finally still closes the
            ' response.
            If ContinueProcess = False Then
                Return False
            End If

            ' FileMode.Create replaces an existing file, and only the iReadCount bytes actually
            ' received are written.
            fs = New FileStream(sDestPath, FileMode.Create, FileAccess.Write)
            fs.Write(byReadBuffer, 0, iReadCount)

            objStream.Close()
            fs.Close()

            RaiseEvent ProcessComplete()

            blReturn = True

        Catch exURIFormat As UriFormatException
            blReturn = False
            RaiseEvent MyError(exURIFormat)
        Catch exWebException As WebException
            blReturn = False
            RaiseEvent MyError(exWebException)
        Catch exIOException As System.IO.IOException
            blReturn = False
            RaiseEvent MyError(exIOException)
        Catch ex As Exception
            blReturn = False
            RaiseEvent MyError(ex)
        Finally
            If fs IsNot Nothing Then
                fs.Close()
            End If
            If objStream IsNot Nothing Then
                objStream.Close()
            End If
            If objHttpWebResponse IsNot Nothing Then
                objHttpWebResponse.Close()
            End If
        End Try
        Return blReturn
    End Function

    Public Function UploadFile(ByVal sURL As String, ByVal sFileName As String) As Boolean
        Dim requestData As StreamWriter = Nothing
        Try
            ' The "N" format gives 32 hex digits with no dashes, used to separate the form parts.
            Dim boundary As String = Guid.NewGuid().ToString("N")
            ' Latin-1 gives each byte of the file one character, so its bytes are sent unchanged.
            Dim Latin1 As System.Text.Encoding = System.Text.Encoding.GetEncoding(28591)
            Dim postData As String 'Postings
            ' The first part sends the field "method" with the value upLoadList. The second part
            ' carries the file, and the closing boundary ends in "--".
            postData = "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""method""" & vbCrLf & vbCrLf & "upLoadList" & vbCrLf
            postData += "--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""FileToUpload""; filename=""" & Path.GetFileName(sFileName) & """" & vbCrLf & vbCrLf & File.ReadAllText(sFileName, Latin1) & vbCrLf & "--" & boundary & "--" & vbCrLf

            Dim HTTP As HttpWebRequest = DirectCast(WebRequest.Create(sURL), HttpWebRequest)

            HTTP.Method = "Post"
            ' The length is counted with the same Latin-1 encoding that the StreamWriter uses, so
            ' it matches the bytes actually sent.
            HTTP.ContentLength = Latin1.GetByteCount(postData)
            HTTP.ContentType = "multipart/form-data; boundary=" & boundary


            Try
                ' Closing the writer in the Finally also closes the request stream, which
                ' completes the request body before GetResponse.
                requestData = New StreamWriter(HTTP.GetRequestStream(), Latin1)

                requestData.Write(postData) 'Sending Post Data
            Catch ex As Exception
                MsgBox(ex.ToString)
                Return False
            Finally
                If requestData IsNot Nothing Then
                    requestData.Close()
                End If
            End Try

            ' HttpWebRequest throws a WebException for an error status, which lands in the outer
            ' Catch. The body is read and then dropped, so True means only that a success status
            ' came back.
            Dim Response As HttpWebResponse = DirectCast(HTTP.GetResponse(), HttpWebResponse) 'Receiving information
            Dim Reader As New StreamReader(Response.GetResponseStream())
            Dim Buffer As String = Reader.ReadToEnd()
            Reader.Close()
            Return True

        Catch ex As Exception

            MsgBox("Problem in sending file to server :" & ex.ToString)

        End Try
        Return False


    End Function

    Private Function FtpDownload(ByVal downloadUrl As String, ByVal destinationPath As String, ByVal UserID As String, ByVal Password As String) As Boolean

        Dim objRequest As FtpWebRequest
        Dim objReader As StreamReader = Nothing
        Dim reqStream As Stream = Nothing
        Dim fileRx As FileStream = Nothing
        Dim blReturn As Boolean = False
        Try

            objRequest = DirectCast(FtpWebRequest.Create(downloadUrl), FtpWebRequest)

            Dim objNetCredentials As New NetworkCredential(UserID, Password)


            objRequest.Credentials = objNetCredentials.GetCredential(New System.Uri(downloadUrl), "")


            reqStream = DirectCast(objRequest.GetResponse(), FtpWebResponse).GetResponseStream()


            ' With an empty destination, the response is only wrapped in a reader; nothing is read
            ' and the result stays False.
            If destinationPath.Length = 0 Then
                objReader = New StreamReader(reqStream)

            Else

                iProgressCount = 0
                fileRx = File.Create(destinationPath)

                ' This buffer holds 1025 bytes, for the same reason as in Download.
                Dim buffer As Byte() = New [Byte](1024) {}
                Dim readCount As Int32
                ContinueProcess = True
                ' A cancel here still keeps the partial file, raises ProcessComplete and returns
                ' True.
                Do While ContinueProcess = True

                    readCount = reqStream.Read(buffer, 0, buffer.Length)

                    iProgressCount = iProgressCount + 1
                    ' Progress is raised before the zero check, so the last call reports 0.
                    ' BytesRead here is this chunk's count, not a running total as in Download.
                    RaiseEvent DownloadProgress(iProgressCount, readCount)

                    If readCount = 0 Then
                        Exit Do
                    Else
                        fileRx.Write(buffer, 0, readCount)
                    End If
                Loop
                fileRx.Close()

                RaiseEvent ProcessComplete()
                blReturn = True

            End If

        Catch exURIFormat As UriFormatException
            ' Only URI, web and IO exceptions become MyError here; any other exception goes to the
            ' caller after the Finally runs.
            blReturn = False
            RaiseEvent MyError(exURIFormat)

        Catch exWebException As WebException
            blReturn = False
            RaiseEvent MyError(exWebException)

        Catch exIOException As System.IO.IOException
            blReturn = False
            RaiseEvent MyError(exIOException)
        Finally
            ' Closing the reader closes the stream it wraps, so only one of the two is closed.
            If objReader Is Nothing Then
                If reqStream IsNot Nothing Then
                    reqStream.Close()
                End If
            Else
                objReader.Close()
            End If

            If fileRx IsNot Nothing Then
                fileRx.Close()
            End If

        End Try
        Return blReturn
    End Function

End Class
