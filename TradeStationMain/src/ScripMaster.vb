' Keeps the scrip master current. UpdateScrip applies a server message of scrip changes to
' g_DSScripMaster and writes the table out through MyXMLHandler. UnCompressMasterFile expands the
' downloaded compressed master files into .bin files next to them. UpdateScrip reads
' ScripChangeByte, which must hold a complete message before the call, and holds _syncObj for the
' whole update.
Imports TradeStationMain.Custom
Imports System.Runtime.InteropServices.Marshal
Imports TradeStationMain.DSCompression
Imports Functions.MyFunc

Public Class ScripMaster

    ''' <summary>
    ''' UpdateScrip reads this buffer without writing to it.
    ''' </summary>
    Public ScripChangeByte() As Byte

    Sub UpdateScrip()
        Dim ScripChange As New LatestScripChange
        Dim MsgHead2 As Custom.MSG_HEADER2
        Dim Size2 As Integer
        Dim MsgHead1 As Custom.MSG_HEADER
        Dim sCriteria As String
        Dim lCntr2 As Integer
        Dim ScripChangeByteTemp() As Byte
        Dim StructSize() As Byte
        Dim BytesUsed As Integer

        Try
            SyncLock _syncObj
                ' The buffer is first read as MSG_HEADER only to check for error or
                ' invalid-session codes. Those cases hand the whole buffer to Receiver and end
                ' processing.
                MsgHead1 = BuildStru(ScripChangeByte, MsgHead1.GetType)
                If MsgHead1.MsgCd = MessageCodes.GeneralError Then
                    Receiver.Handel_GeneralError(ScripChangeByte)
                    Exit Sub
                ElseIf MsgHead1.MsgCd = MessageCodes.InvalidSession Then
                    Receiver.Handel_InvalidSession(ScripChangeByte)
                    Exit Sub
                End If

                ' The same buffer start is then reread as MSG_HEADER2, whose size marks where the
                ' change records begin.
                MsgHead2 = BuildStru(ScripChangeByte, MsgHead2.GetType)
                Size2 = SizeOf(MsgHead2)

                ' ReDim takes an upper bound, so for a 100-byte message with a 20-byte header
                ' StructSize holds 81 bytes, of which 80 are copied.
                ReDim StructSize(ScripChangeByte.Length - Size2)
                Array.Copy(ScripChangeByte, Size2, StructSize, 0, ScripChangeByte.Length - Size2)

                ReDim ScripChangeByteTemp(StructSize.Length)
                ' Arrays are reference types, so the first record is read straight from
                ' StructSize.
                ScripChangeByteTemp = StructSize

                ' Records are fixed-size. Each pass marshals one LatestScripChange from the front
                ' of the working buffer, then copies what follows BytesUsed so the next record
                ' starts at index 0.
                For lCntr2 = 0 To MsgHead2.NoOfRecords - 1
                    ScripChange = BuildStru(ScripChangeByteTemp, ScripChange.GetType)
                    BytesUsed = BytesUsed + SizeOf(ScripChange)

                    ReDim ScripChangeByteTemp(StructSize.Length - BytesUsed)
                    Array.Copy(StructSize, BytesUsed, ScripChangeByteTemp, 0, StructSize.Length - BytesUsed)

                    ' Only the first row with a matching ScripCode is updated; an unknown code is
                    ' skipped without notice.
                    sCriteria = "ScripCode='" & ScripChange.ScripCode & "'"
                    Dim dRows As DataRow() = GetDataRow(g_DSScripMaster, sCriteria, "")

                    If dRows.GetUpperBound(0) >= 0 Then
                        dRows(0).BeginEdit()
                        ' The byte fields are stored as single characters through Chr.
                        dRows(0).Item("TradeforTrade") = Chr(ScripChange.TradeForTrade)
                        dRows(0).Item("WireCat") = Chr(ScripChange.WireCat)
                        '**********************
                        '*******************************************************
                        '********************************************************
                        dRows(0).EndEdit()
                    End If
                Next lCntr2

                ' Edits are committed before the table is handed off for writing.
                g_DSScripMaster.Tables(0).AcceptChanges()


                MyXMLHandler.Thread_WriteInScripMaster(g_DSScripMaster)
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Expands name.gz to name.bin for each of the eight base paths whose compressed file exists; a
    ''' missing .gz is skipped. One Try covers all eight, so any throw ends the remaining
    ''' decompressions.
    ''' </summary>
    Public Sub UnCompressMasterFile(ByVal sFileNseCash As String, ByVal sFileNseFO As String, ByVal sFileBseCash As String, ByVal sCurrencyFile As String, ByVal sFileMCX As String, _
                                    ByVal sFileNCDEX As String, ByVal sFileBseFO As String, ByVal sFileBseCurrency As String)
        Try
            If My.Computer.FileSystem.FileExists(sFileNseCash & ".gz") Then
                DataSetCodec.DecompressFile(sFileNseCash & ".gz", sFileNseCash & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileNseFO & ".gz") Then
                DataSetCodec.DecompressFile(sFileNseFO & ".gz", sFileNseFO & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileBseCash & ".gz") Then
                DataSetCodec.DecompressFile(sFileBseCash & ".gz", sFileBseCash & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileBseFO & ".gz") Then
                DataSetCodec.DecompressFile(sFileBseFO & ".gz", sFileBseFO & ".bin")
            End If


            If My.Computer.FileSystem.FileExists(sCurrencyFile & ".gz") Then
                DataSetCodec.DecompressFile(sCurrencyFile & ".gz", sCurrencyFile & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileBseCurrency & ".gz") Then
                DataSetCodec.DecompressFile(sFileBseCurrency & ".gz", sFileBseCurrency & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileMCX & ".gz") Then
                DataSetCodec.DecompressFile(sFileMCX & ".gz", sFileMCX & ".bin")
            End If

            If My.Computer.FileSystem.FileExists(sFileNCDEX & ".gz") Then
                DataSetCodec.DecompressFile(sFileNCDEX & ".gz", sFileNCDEX & ".bin")
            End If
        Catch ex As IO.FileNotFoundException
            ' A FileNotFoundException from decompression is shown to the user; every other error
            ' is only logged.
            MsgBox("Could not find masters to upload at the client terminal!..", , "Trade Station")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
