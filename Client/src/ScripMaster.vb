' Applies scrip-master change messages held in the ScripChangeByte buffer to the shared scrip
' table in g_DSScripMaster, then saves the table through MyXMLHandler. Each method parses a
' MSG_HEADER2 from the front of the buffer, then reads fixed-size records from the bytes after it.
' UpdateScrip changes two flag columns on rows that already exist. AddNewScrip inserts rows only
' for scrip codes the table lacks. Table work is done inside SyncLock _syncObj, and the caller
' must fill ScripChangeByte before calling either method.
Imports System.Runtime.InteropServices
Imports Custom
Imports Functions.MyFunc
Public Class ScripMaster
    ''' <summary>
    ''' Raw message buffer both methods read; it must be set before UpdateScrip or AddNewScrip is
    ''' called.
    ''' </summary>
    Public ScripChangeByte() As Byte
#Region "Update Scrip"
    ''' <summary>
    ''' Sets TradeforTrade and WireCat on existing rows from LatestScripChange records; unknown
    ''' scrip codes are ignored.
    ''' </summary>
    Public Sub UpdateScrip()
        Try
            SyncLock _syncObj

                Dim gScripChange As New LatestScripChange
                Dim VarByteCodeLength As Integer
                Dim varByteCodeHeader As Byte()
                Dim MyByteCode() As Byte
                Dim i As Integer
                Dim TempBufferSize As Integer
                Dim varDataRows2() As DataRow
                Dim varFilterString As String
                Dim MsgHeader As New MSG_HEADER
                MsgHeader = CType(BuildStru(ScripChangeByte, MsgHeader.GetType), MSG_HEADER)
                ' Error and invalid-session replies go to the Receiver handlers instead of being
                ' parsed as records.
                If MsgHeader.MsgCd = MessageCodes.GeneralError Then
                    Receiver.Handel_GeneralError(ScripChangeByte)
                    Exit Sub
                ElseIf MsgHeader.MsgCd = MessageCodes.InvalidSession Then
                    Receiver.Handel_InvalidSession(ScripChangeByte)
                    Exit Sub
                End If
                ' Stops when the buffer is too short to hold the second header.
                If ScripChangeByte.Length < Marshal.SizeOf(GetType(MSG_HEADER2)) Then Exit Sub
                Dim MsgHeader2 As New MSG_HEADER2
                MsgHeader2 = CType(BuildStru(ScripChangeByte, MsgHeader2.GetType), MSG_HEADER2)
                VarByteCodeLength = Marshal.SizeOf(MsgHeader2)

                varByteCodeHeader = New Byte(ScripChangeByte.Length - VarByteCodeLength) {}
                Array.Copy(ScripChangeByte, VarByteCodeLength, varByteCodeHeader, 0, ScripChangeByte.Length - VarByteCodeLength)
                MyByteCode = New Byte(varByteCodeHeader.Length) {}
                ' MyByteCode now refers to the payload itself, so the first record is read from
                ' offset 0.
                MyByteCode = varByteCodeHeader
                ' The record count is the payload size divided by the record size, capped by the
                ' header's NoOfRecords. For example, 100 payload bytes with 20-byte records give
                ' 5, and NoOfRecords = 3 lowers it to 3.
                Dim RecordCount As Integer = (ScripChangeByte.Length - VarByteCodeLength) \ Marshal.SizeOf(GetType(LatestScripChange))
                If MsgHeader2.NoOfRecords < RecordCount Then RecordCount = CInt(MsgHeader2.NoOfRecords)
                For i = 0 To RecordCount - 1
                    gScripChange = CType(BuildStru(MyByteCode, gScripChange.GetType), LatestScripChange)
                    TempBufferSize = TempBufferSize + Marshal.SizeOf(gScripChange)

                    ' Rebuilds MyByteCode as the payload after the TempBufferSize bytes already
                    ' read, so BuildStru always reads the next record at offset 0.
                    MyByteCode = New Byte(varByteCodeHeader.Length - TempBufferSize) {}
                    Array.Copy(varByteCodeHeader, TempBufferSize, MyByteCode, 0, varByteCodeHeader.Length - TempBufferSize)
                    ' The code is quoted here, while AddNewScrip's filter leaves it unquoted.
                    varFilterString = "ScripCode='" & CStr(gScripChange.ScripCode) & "'"
                    varDataRows2 = GetDataRow(g_DSScripMaster, varFilterString)
                    ' GetUpperBound(0) is -1 when no row matches, so only existing rows are
                    ' edited.
                    If varDataRows2.GetUpperBound(0) >= 0 Then
                        varDataRows2(0).BeginEdit()
                        varDataRows2(0).Item("TradeforTrade") = Chr(gScripChange.TradeForTrade)
                        varDataRows2(0).Item("WireCat") = Chr(gScripChange.WireCat)
                        varDataRows2(0).EndEdit()
                    End If
                Next
                ' Commits all edits at once before the whole table is written to XML.
                g_DSScripMaster.Tables(0).AcceptChanges()
                MyXMLHandler.WriteInScripMaster(g_DSScripMaster)
            End SyncLock

        Catch ex As Exception
            ' Errors are logged and not rethrown, and the lock is released when the exception
            ' leaves the SyncLock block.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Reads NewlyAddScrips records and appends a row for each scrip code not yet in the table;
    ''' codes already present are skipped.
    ''' </summary>
    Public Sub AddNewScrip()
        Try
            If ScripChangeByte Is Nothing Then Exit Sub
            ' Structure validation happens before any parsing, and outside the lock.
            If Not CheckValidStruct(ScripChangeByte) Then Exit Sub
            Dim varByteCodeHeader As Byte()
            Dim varDataRows As DataRow
            Dim varDataRows2() As DataRow
            Dim i As Integer

            'get size of MSG_HEADER2
            Dim MsgHeaderSize As Integer
            If ScripChangeByte.Length < Marshal.SizeOf(GetType(MSG_HEADER2)) Then Exit Sub
            Dim MsgHeader2 As New MSG_HEADER2
            MsgHeader2 = CType(BuildStru(ScripChangeByte, MsgHeader2.GetType), MSG_HEADER2)
            MsgHeaderSize = Marshal.SizeOf(MsgHeader2)

            'copy into byte array
            varByteCodeHeader = New Byte(ScripChangeByte.Length - MsgHeaderSize) {}
            Array.Copy(ScripChangeByte, MsgHeaderSize, varByteCodeHeader, 0, ScripChangeByte.Length - MsgHeaderSize)

            Dim MyScripChangeByte() As Byte

            'copy some bytes
            MyScripChangeByte = New Byte(varByteCodeHeader.Length) {}
            MyScripChangeByte = varByteCodeHeader

            Dim TempSize As Integer
            Dim varFilterString As String
            Dim gScripChange As New NewlyAddScrips
            ' Uses the same count rule as UpdateScrip, but divides by the NewlyAddScrips size.
            Dim RecordCount As Integer = (ScripChangeByte.Length - MsgHeaderSize) \ Marshal.SizeOf(GetType(NewlyAddScrips))
            If MsgHeader2.NoOfRecords < RecordCount Then RecordCount = CInt(MsgHeader2.NoOfRecords)
            ' The lock covers only the table work; header parsing above runs unlocked.
            SyncLock _syncObj
            For i = 0 To RecordCount - 1
                gScripChange = CType(BuildStru(MyScripChangeByte, gScripChange.GetType), NewlyAddScrips)
                TempSize = TempSize + Marshal.SizeOf(gScripChange)

                ' Advances past the record just read, in the same way as UpdateScrip.
                MyScripChangeByte = New Byte(varByteCodeHeader.Length - TempSize) {}
                Array.Copy(varByteCodeHeader, TempSize, MyScripChangeByte, 0, varByteCodeHeader.Length - TempSize)
                varFilterString = "ScripCode=" & CStr(gScripChange.ScripCode)
                varDataRows2 = GetDataRow(g_DSScripMaster, varFilterString)
                If varDataRows2.GetUpperBound(0) < 0 Then
                    varDataRows = g_DSScripMaster.Tables(0).NewRow
                    varDataRows.Item("Exch") = Chr(gScripChange.Exch)
                    varDataRows.Item("ExchType") = Chr(gScripChange.ExchType)
                    varDataRows.Item("ScripCode") = gScripChange.ScripCode
                    varDataRows.Item("Name") = gScripChange.ScripName
                    varDataRows.Item("Series") = gScripChange.Series
                    varDataRows.Item("Expiry") = gScripChange.ExpiryDate
                    varDataRows.Item("CpType") = gScripChange.CPType
                    varDataRows.Item("StrikeRate") = gScripChange.StrikeRate
                    varDataRows.Item("TradeforTrade") = Chr(gScripChange.TradeForTrade)
                    varDataRows.Item("WireCat") = Chr(gScripChange.WireCat)
                    varDataRows.Item("MktLot") = gScripChange.MktLog
                    varDataRows.Item("FullName") = gScripChange.FullName
                    varDataRows.Item("TickSize") = gScripChange.TickSize
                    g_DSScripMaster.Tables(0).Rows.Add(varDataRows)

                    ' Each new row is committed as soon as it is added.
                    g_DSScripMaster.Tables(0).AcceptChanges()
                End If
            Next
            ' After the loop i equals RecordCount, so the table is saved whenever at least one
            ' record was read, even if every code already existed.
            If i > 0 Then
                MyXMLHandler.WriteInScripMaster(g_DSScripMaster)
            End If
            End SyncLock
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
End Class
