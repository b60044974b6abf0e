Imports System.IO, System.Text.RegularExpressions

Public Class MyFileIO

    ''' <summary>
    ''' Appends a timestamped entry to ErrorLog.txt in the current directory. WriteToFile returns
    ''' False rather than throwing on failure, so this returns True even when nothing was written.
    ''' </summary>
    Public Shared Function ErrorLog(ByVal sMsg As String) As Boolean
        Try
            WriteToFile("ErrorLog.txt", Now & " : " & sMsg)
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    'create file if it doesnt exist
    Public Shared Function WriteToFile(ByVal sFile As String, ByVal sFileData As String, Optional ByVal CreateNew As Boolean = False) As Boolean
        Dim FileWriter As StreamWriter
        Try
            ' A blank or whitespace-only path skips the write and still returns True. A Nothing
            ' path throws here, which is caught and returns False.
            If sFile.Trim = "" Then Exit Try
            ' CreateNew replaces any existing file. Otherwise the text is appended, and the file
            ' is created if it does not exist.
            If CreateNew Then
                FileWriter = File.CreateText(sFile)
            Else
                FileWriter = File.AppendText(sFile)
            End If
            FileWriter.Write(sFileData)
            FileWriter.Close()
        Catch Dex As DirectoryNotFoundException
            If Not FileWriter Is Nothing Then FileWriter.Close()
            Return False
        Catch ex As Exception
            If Not FileWriter Is Nothing Then FileWriter.Close()
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Appends by default, creating the file if needed. CreateNew truncates first. Errors other
    ''' than a missing directory are shown in a message box.
    ''' </summary>
    Public Shared Function Write2Bin(ByVal sFile As String, ByVal Data() As Byte, Optional ByVal CreateNew As Boolean = False) As Boolean
        Dim BinWriter As BinaryWriter
        Try
            If CreateNew = False Then
                BinWriter = New BinaryWriter(File.Open(sFile, FileMode.Append))
            Else
                BinWriter = New BinaryWriter(File.Open(sFile, FileMode.Create))
            End If
            BinWriter.Write(Data)
        Catch Dex As DirectoryNotFoundException
            Return False
        Catch ex As Exception
            If Not BinWriter Is Nothing Then BinWriter.Close()
            MsgBox(ex.Message)
            Return False
        End Try
        BinWriter.Close()
        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing when the file is missing or cannot be read.
    ''' </summary>
    Public Shared Function ReadFromBin(ByVal sFile As String) As Byte()
        Dim BinReader As BinaryReader
        Dim ByteArr() As Byte
        Dim iBytesToRead As Long
        Try
            If File.Exists(sFile) Then
                BinReader = New BinaryReader(File.Open(sFile, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                ' This asks for one byte more than the file holds. ReadBytes returns only what is
                ' available, so the array is exactly the file length, e.g. 100 bytes for a
                ' 100-byte file.
                iBytesToRead = BinReader.BaseStream.Length + 1
                ReDim ByteArr(iBytesToRead)
                ByteArr = BinReader.ReadBytes(iBytesToRead)
                BinReader.Close()
                Return ByteArr
            End If
        Catch ex As Exception
            If Not BinReader Is Nothing Then BinReader.Close()
        End Try
        Return ByteArr
    End Function
    'returns string with complete contents
    Public Shared Function ReadLog(ByVal sFile As String) As String
        '//******************************************************************************************
        '//
        '//  FUNCTION:   ReadLog
        '//          Reads a log file line by line into a string variable.
        '//          Lines may be delimited by any of the following: a carriage return ('\r'), 
        '//      a line feed ('\n'), or a carriage return immediately followed by a line feed.
        '//      The resulting string does not contain the terminating carriage return and/or 
        '//      line feed.
        '//      This is Only for items with Line Breaks (cr or lf 0D0A) 
        '//****************************************************************************************
        Dim LineString As String             ' variable to hold the current line of characters
        Dim sLog As String                     ' variable to hold and build the complete file

        ' There is no Try here, so a missing file throws to the caller. Lines are joined with no
        ' separator, and an empty file gives Nothing.
        Using MyFileReader As StreamReader = File.OpenText(sFile)
            'Read one line from the file
            LineString = MyFileReader.ReadLine()                 '//  read from file
            sLog = LineString
            Do Until LineString Is Nothing
                LineString = MyFileReader.ReadLine()                 '//  read from file
                sLog &= LineString
            Loop
            MyFileReader.Close()                                '//  close the file
        End Using
        Return sLog
    End Function
    ''' <summary>
    ''' The caller owns the returned reader and must close it. Returns Nothing when the file does
    ''' not exist.
    ''' </summary>
    Public Shared Function ReadFile(ByVal sFile As String) As StreamReader
        Try
            If File.Exists(sFile) Then
                Return File.OpenText(sFile)
            End If
        Catch ex As Exception
            WriteToFile("ErrorLog.txt", "," & "MyfileIO" & "," & "OpenTextFile" & "," & ex.ToString)
        End Try
    End Function
    ''' <summary>
    ''' Returns True only when the file existed and was deleted.
    ''' </summary>
    Public Shared Function DeleteFile(ByVal sFileName As String) As Boolean
        Try
            If File.Exists(sFileName) Then File.Delete(sFileName) : Return True
        Catch ex As Exception
        End Try
        Return False
    End Function
    ''' <summary>
    ''' Puts sNewFile in the place of sFile, which need not exist yet.
    ''' </summary>
    Public Shared Sub ReplaceFile(ByVal sNewFile As String, ByVal sFile As String)
        If File.Exists(sFile) Then
            File.Replace(sNewFile, sFile, Nothing)
        Else
            File.Move(sNewFile, sFile)
        End If
    End Sub
End Class
