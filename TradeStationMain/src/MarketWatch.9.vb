' Fills and maintains the market-watch grid for a scrip group and asks the server for live rates
' on those scrips. FillGridFromDS1 merges a comma-separated list of ScripCode|Exch|ExchType keys
' into the form-level list m_ScripCodes1. Position i in that list maps to grid row i+1, because
' row 0 is the header. The method then writes each matching DataRow and its cached broadcast
' values into that row, and drops keys that no row matched. ResetMarketGrid reapplies the
' alternating chart icon on the UI thread, and RequestForRate packs permitted scrips into 100-slot
' detail requests, using HasMoreBCastScrips to flag the last batch.
Imports C1.Win.C1FlexGrid
Imports System.Threading
Imports Functions
Imports Functions.MyFunc
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    '*****************************************************************************************************************************

    '*****************************************************************************************************************************

    '#######################################################################################################################
    Public Sub FillGridFromDS1(ByVal DR() As DataRow, ByVal sScripCodes As String)
        ' Rows are placed by the position of their key in m_ScripCodes1, not by their order in DR,
        ' so the grid keeps the group's list order. Each key is built from the ScripCode, exchange
        ' and ExchType fields, each trimmed and joined with a pipe.
        Dim i As Integer
        Dim index As Integer = -1
        Dim m_ScripCodes As ArrayList  'List of ScripCode from AddMWGrp string.Split(sScripCodes, ",")
        Dim m_ScripCodesDummy As ArrayList   'List of ScripCode 
        Dim m_ScripCodesDelIndex As ArrayList   'List of ScripCode which is mark for delete after a broadcast message
        Dim m_ScripCodesAddIndex As ArrayList   'ist of ScripCode which is mark for add after adding the token to the list
        'add Grid row starts
        Dim Index1 As Integer
        Dim count1 As Integer
        'add Grid row ends
        Try

            'added for blank space in sScripCodes 11 Nov 2004
            m_ScripCodes = New ArrayList
            m_ScripCodesDummy = New ArrayList
            m_ScripCodesDelIndex = New ArrayList
            m_ScripCodesAddIndex = New ArrayList
            ' An empty row array returns before the shared list or the grid is touched, so
            ' whatever was shown before stays on screen.
            If DR.GetUpperBound(0) < 0 Then Exit Sub
            ' Single quotes are removed so that split entries compare equal to keys built from the
            ' rows; for example, '101|N|C' becomes 101|N|C.
            sScripCodes = Replace(sScripCodes, "'", "")
            Dim a() As String = Split(sScripCodes, ",")
            m_ScripCodes.AddRange(a)

            ' Only keys not already in m_ScripCodes1 are appended. Duplicates in the input
            ' collapse to their first occurrence, and keys left from earlier calls keep their
            ' positions ahead of new ones.
            For model As Int16 = 0 To m_ScripCodes.Count - 1
                If Not m_ScripCodes1.Contains(m_ScripCodes(model)) Then
                    m_ScripCodes1.Add(m_ScripCodes(model))
                    If model = m_ScripCodes.Count - 1 Then Exit For
                End If
            Next
            ' From here on, m_ScripCodes and m_ScripCodes1 name the same list object, so later
            ' removals affect both.
            m_ScripCodes = m_ScripCodes1

            ' Each -1|Z|Z placeholder is marked as kept in advance, so the pruning pass below
            ' keeps it even though no DataRow produces that key.
            Index1 = m_ScripCodes1.IndexOf("-1|Z|Z")
            Do While (Index1 >= 0)
                count1 += 1
                m_ScripCodesDummy.Add("-1|Z|Z")
                m_ScripCodesAddIndex.Add(Index1 + 1)
                Index1 = m_ScripCodes.IndexOf("-1|Z|Z", (Index1 + 1))
            Loop
            ' There is one grid row per key plus header row 0. A list of 5 keys gives 6 rows, and
            ' the key at position 2 lives in row 3.
            Grid.Rows.Count = m_ScripCodes1.Count + 1

            For i = 0 To DR.GetUpperBound(0)
                Dim bcd As New BcastData
                index = m_ScripCodes.IndexOf(DR(i)("ScripCode").ToString.Trim & "|" & DR(i)(cEXCH).ToString.Trim & "|" & DR(i)("ExchType").ToString.Trim)
                ' Rows whose key is not in the list are skipped and write nothing.
                If index < 0 Then Continue For
                If index + 1 >= Grid.Rows.Count Then
                    m_ScripCodesDummy.Add(m_ScripCodes(index))
                    m_ScripCodesDelIndex.Add(i)
                Else
                    ' Recording the key marks it as matched, so the pruning pass keeps its row.
                    m_ScripCodesDummy.Add(m_ScripCodes(index))
                    ' The broadcast cache key joins the three fields without separators or
                    ' trimming. When no entry exists, bcd stays a fresh BcastData and the rate
                    ' columns get its default values.
                    If alBCastdata1.ContainsKey(DR(i)("ScripCode") & DR(i)(cEXCH) & DR(i)("ExchType")) Then
                        bcd = CType(alBCastdata1(DR(i)("ScripCode") & DR(i)(cEXCH) & DR(i)("ExchType")), BcastData)
                    End If

                    Dim gridRow As Row = Grid.Rows(index + 1)
                    gridRow(cTOKEN) = CLng(DR(i)("ScripCode"))
                    ' ExchType P rows leave category blank, build symbol and scrip name from
                    ' symbol plus expiry, and take the series from Series1.
                    If DR(i)("ExchType") = "P" Then
                        gridRow(cCATEGORY) = ""
                    Else
                        gridRow(cCATEGORY) = DR(i)("WireCat")
                    End If
                    gridRow(cEXCH) = DR(i)(cEXCH)
                    gridRow(cEXCHTYPE) = DR(i)("ExchType")
                    ' ExchType U rows display four decimals; all other types display two.
                    If DR(i)("ExchType") = "U" Then
                        gridRow.Format = "#0.0000"
                    Else
                        gridRow.Format = "#0.00"
                    End If
                    gridRow(cINSTRUMENT) = Trim(CStr(DR(i)("Instrument")))
                    If DR(i)("ExchType") = "P" Then
                        gridRow(cExpiry) = DR(i)(cExpiry)
                        gridRow(cSYMBOL) = Trim(DR(i)(cSYMBOL)) & " " & DR(i)(cExpiry)
                        gridRow(cSCRIPNAME) = Trim(DR(i)(cSYMBOL)) & " " & DR(i)(cExpiry)
                        gridRow(cSERIES) = DR(i)("Series1")
                    Else

                        ' For the exchange, type and expiry combinations tested here, symbol is
                        ' only the first word of Name and no expiry is written. Otherwise the full
                        ' name is used, and for the listed types the expiry is converted from
                        ' seconds since 1980 and shown as ddMMMyyyy, or left blank.
                        If ((DR(i)(cEXCH) = "M" And DR(i)(cExpiry) = -315532800) Or (DR(i)(cEXCH) = "N" And (DR(i)("Exchtype") = "U" Or DR(i)("ExchType") = "X") And DR(i)(cExpiry) = -1)) Then
                            gridRow(cSYMBOL) = Split(Trim(CStr(DR(i)("Name"))), " ")(0)
                        Else
                            gridRow(cSYMBOL) = Trim(CStr(DR(i)("Name")))
                            If DR(i)("ExchType") = "D" Or DR(i)(cEXCH) = "M" Or ((DR(i)(cEXCH) = "N" And DR(i)("ExchType") = "U") Or DR(i)("ExchType") = "X") Then
                                gridRow(cExpiry) = Format(MyFunc.SecondsFrom1980ToDt(DR(i)("expiry")), "ddMMMyyyy")
                            Else
                                gridRow(cExpiry) = ""
                            End If

                        End If
                        gridRow(cSCRIPNAME) = Trim(CStr(DR(i)("FullName")))
                        gridRow(cLotSize) = CInt(DR(i)("mktlot"))
                        gridRow(cSERIES) = DR(i)(cSERIES)
                    End If
                    ' The chart icon alternates by grid row parity. rowOdd picks image 4 for even
                    ' rows and rowEven picks it for odd rows; otherwise image 5 is used.
                    ' ResetMarketGrid applies the same rule.
                    If (index + 1) Mod 2 = 0 Then
                        If rowOdd = True Then
                            gridRow(cChart) = Me.ImageList2.Images(4)
                        Else
                            gridRow(cChart) = Me.ImageList2.Images(5)
                        End If
                    Else
                        If rowEven Then
                            gridRow(cChart) = Me.ImageList2.Images(4)
                        Else
                            gridRow(cChart) = Me.ImageList2.Images(5)
                        End If
                    End If
                    ' Time, open interest, premium and the open-interest extremes are zeroed or
                    ' blanked; only the cached broadcast fields carry real values.
                    gridRow(cPRCLOSE) = bcd.Close
                    gridRow(cLASTRATE) = bcd.LastRate
                    gridRow(cOpenInterest) = 0
                    gridRow(cLASTQTY) = bcd.LastQty
                    gridRow(cTIME) = ""
                    gridRow(cTOTQTY) = bcd.TotalQty
                    gridRow(cWAVGRATE) = bcd.AvgRate
                    gridRow(cOPEN) = bcd.Open
                    gridRow(cHIGH) = bcd.High
                    gridRow(cLOW) = bcd.Low
                    gridRow(cBIDRATE) = bcd.BidRate
                    gridRow(cBIDQTY) = bcd.BidQty
                    gridRow(cOFFRATE) = bcd.OffRate
                    gridRow(cOFFQTY) = bcd.OffQty
                    gridRow(cTotalBidQty) = bcd.TotalBidQty
                    gridRow(cTotalOffQty) = bcd.TotalOffQty
                    gridRow(cPremium) = 0

                    ' Percent change is only computed for a positive close. For example, close 200
                    ' and last 210 give 10 / 200 * 100 = 5; a zero close shows 0 instead of
                    ' dividing by zero.
                    If bcd.Close > 0 Then
                        Dim tot As Double = bcd.LastRate - bcd.Close
                        gridRow(cPCHG) = tot / bcd.Close * 100
                    Else
                        gridRow(cPCHG) = 0.0
                    End If
                    gridRow(cCHANGE) = bcd.LastRate - bcd.Close

                    gridRow(cHIGHOPENINTEREST) = 0
                    gridRow(cLOWOPENINTEREST) = 0

                    gridRow = Nothing
                    ' The thread sleeps one millisecond per populated row, yielding between rows.
                    Thread.Sleep(1)
                End If
            Next
            ' The loop walks backwards so that removing list position i and grid row i+1 does not
            ' shift entries it has not yet visited. Keys with no matching DataRow in this call are
            ' removed from both the list and the grid.
            For i = m_ScripCodes1.Count - 1 To 0 Step -1
                If m_ScripCodesDummy.IndexOf(m_ScripCodes1(i)) < 0 Then
                    m_ScripCodes1.RemoveAt(i)
                    Grid.Rows.Remove(i + 1)
                End If
            Next
            Grid.Refresh()
            Grid.AutoSizeRows()
            ' Rows recorded in m_ScripCodesDelIndex are appended at the end of the grid instead of
            ' being placed by list position. They are filled like the main loop, except that there
            ' is no ExchType P branch, the symbol and expiry tests do not mention ExchType X,
            ' category is always WireCat, and value and price unit are also set.
            For i = 0 To m_ScripCodesDelIndex.Count - 1
                Grid.Rows.Add()
                Grid.Refresh()
                ' After Add, the new row is the last row of the grid.
                Dim newRow As Row = Grid.Rows(Grid.Rows.Count - 1)
                Dim bcd As New BcastData
                If alBCastdata1.ContainsKey(DR(m_ScripCodesDelIndex(i))("ScripCode") & DR(m_ScripCodesDelIndex(i))(cEXCH) & DR(m_ScripCodesDelIndex(i))("ExchType")) Then
                    bcd = CType(alBCastdata1(DR(m_ScripCodesDelIndex(i))("ScripCode") & DR(m_ScripCodesDelIndex(i))(cEXCH) & DR(m_ScripCodesDelIndex(i))("ExchType")), BcastData)
                End If

                newRow(cTOKEN) = CLng(DR(m_ScripCodesDelIndex(i))("ScripCode"))
                newRow(cINSTRUMENT) = Trim(CStr(DR(m_ScripCodesDelIndex(i))("Instrument")))
                If ((DR(m_ScripCodesDelIndex(i))(cEXCH) = "M" And DR(m_ScripCodesDelIndex(i))(cExpiry) = -315532800) Or (DR(m_ScripCodesDelIndex(i))(cEXCH) = "N" And DR(m_ScripCodesDelIndex(i))("Exchtype") = "U" And DR(m_ScripCodesDelIndex(i))(cExpiry) = -1)) Then
                    newRow(cSYMBOL) = Split(Trim(CStr(DR(m_ScripCodesDelIndex(i))("Name"))), " ")(0)
                Else
                    newRow(cSYMBOL) = Trim(CStr(DR(m_ScripCodesDelIndex(i))("Name")))
                    If DR(m_ScripCodesDelIndex(i))("ExchType") = "D" Or DR(m_ScripCodesDelIndex(i))(cEXCH) = "M" Or (DR(m_ScripCodesDelIndex(i))(cEXCH) = "N" And DR(m_ScripCodesDelIndex(i))("ExchType") = "U") Then
                        newRow(cExpiry) = Format(MyFunc.SecondsFrom1980ToDt(DR(m_ScripCodesDelIndex(i))("expiry")), "ddMMMyyyy")
                    Else
                        newRow(cExpiry) = ""
                    End If

                End If
                newRow(cSCRIPNAME) = Trim(CStr(DR(m_ScripCodesDelIndex(i))("FullName")))
                newRow(cCATEGORY) = DR(m_ScripCodesDelIndex(i))("WireCat")
                newRow(cEXCH) = DR(m_ScripCodesDelIndex(i))(cEXCH)
                newRow(cEXCHTYPE) = DR(m_ScripCodesDelIndex(i))("ExchType")
                If DR(m_ScripCodesDelIndex(i))("ExchType") = "U" Then
                    newRow.Format = "#0.0000"
                Else
                    newRow.Format = "#0.00"
                End If

                newRow(cSERIES) = DR(m_ScripCodesDelIndex(i))(cSERIES)
                newRow(cLotSize) = CInt(DR(m_ScripCodesDelIndex(i))("mktlot"))
                newRow(cPRCLOSE) = bcd.Close
                newRow(cOpenInterest) = 0.0
                newRow(cLASTRATE) = bcd.LastRate
                newRow(cLASTQTY) = bcd.LastQty
                newRow(cTIME) = ""
                newRow(cTOTQTY) = bcd.TotalQty
                newRow(cWAVGRATE) = CDbl(bcd.AvgRate)
                newRow(cOPEN) = bcd.Open
                newRow(cHIGH) = bcd.High
                newRow(cLOW) = bcd.Low
                newRow(cBIDRATE) = CDbl(bcd.BidRate)
                newRow(cBIDQTY) = bcd.BidQty
                newRow(cOFFRATE) = CDbl(bcd.OffRate)
                newRow(cOFFQTY) = bcd.OffQty
                newRow(cTotalBidQty) = bcd.TotalBidQty
                newRow(cTotalOffQty) = bcd.TotalOffQty
                newRow(cPremium) = 0.0
                If bcd.Close > 0 Then
                    Dim dChange As Double = bcd.LastRate - bcd.Close
                    newRow(cPCHG) = dChange / bcd.Close * 100
                Else
                    newRow(cPCHG) = 0.0
                End If
                newRow(cCHANGE) = bcd.LastRate - bcd.Close
                newRow(cVALUE) = 0.0
                newRow(cHIGHOPENINTEREST) = 0
                newRow(cLOWOPENINTEREST) = 0
                newRow(cPRICEUNIT) = Trim(CStr(DR(m_ScripCodesDelIndex(i))("Units")))
                newRow = Nothing
            Next
            ' The header text is refreshed for the current group once the grid has been rebuilt.
            MyHeaderText(mGroupName)

        Catch ex As IndexOutOfRangeException
            'Do Nothing 
        Catch ex As ArgumentException
            ' An ArgumentException is logged and reported to the user as a corrupt scrip master.
            ' An IndexOutOfRangeException is swallowed with nothing logged, which leaves the grid
            ' as far as it got.
            ErrorLog(ex.StackTrace, ex.ToString())
            MsgBox("Your scrip master is corrupt. Please do a full download of the scripmaster", MsgBoxStyle.Exclamation, "Trade Station")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try

    End Sub

    '#################################################################################################################################
    '#######################################################################################################################

    Public Sub ResetMarketGrid()

        ' When called from a non-UI thread, the method re-runs itself synchronously on the UI
        ' thread through the uUpdateMarketWatch delegate, because grid cells must be changed
        ' there.
        If Me.InvokeRequired Then
            Dim d As New uUpdateMarketWatch(AddressOf ResetMarketGrid)
            Me.Invoke(d)
        Else

            With Me
                Dim index As Integer
                ' The loop starts at 1 to skip the header row, and re-applies the parity-based
                ' chart icon so it matches the current rowOdd and rowEven values.
                For index = 1 To .Grid.Rows.Count - 1
                    Dim dr As Row = .Grid.Rows(index)
                    If index Mod 2 = 0 Then
                        If .rowOdd = True Then
                            dr(cChart) = Me.ImageList2.Images(4)
                        Else
                            dr(cChart) = Me.ImageList2.Images(5)
                        End If
                    Else
                        If .rowEven Then
                            dr(cChart) = Me.ImageList2.Images(4)
                        Else
                            dr(cChart) = Me.ImageList2.Images(5)
                        End If
                    End If
                    dr = Nothing
                Next
                ' Refresh runs before AutoSizeRows, the same order FillGridFromDS1 uses.
                .Grid.Refresh()
                .Grid.AutoSizeRows()
            End With
        End If
    End Sub

    '##########################################################################################################################
    Public Sub RequestForRate(ByVal DR() As DataRow, ByVal isFoScrip As Boolean)
        ' Each request uses a fixed 100-slot detail array, so the marshalled message length below
        ' is the same for every batch whatever NoOfScrips holds.
        Dim stScripDetailReq As Custom.ScripDetailRequest
        stScripDetailReq.ScripMktDetails = New Custom.IndividualScripDetailsReq(99) {}
        Dim index As Integer
        Dim ii As Short
        Dim BuildStr() As Byte

        Try
            ' VSAT connections take a separate request path and return here, before any header or
            ' batch work.
            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                RequestForRate_VSAT(DR, isFoScrip)
                Exit Sub
            End If
            With stScripDetailReq
                .MsgHeader.MsgCd = Custom.MessageCodes.ScripDetailRequest
                ' MsgLen is the marshalled size of the whole structure, including all 100 slots,
                ' not just the filled ones.
                .MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(stScripDetailReq)
            End With


            ' When isFoScrip is set, the rows are stored in m_DR and AddPremiumScrip runs before
            ' the empty check below, so it runs even when DR is empty.
            If isFoScrip = True Then
                m_DR = DR
                AddPremiumScrip(True)
            End If


            If DR.GetUpperBound(0) < 0 Then Exit Sub
            ii = 0
            For index = 0 To DR.GetUpperBound(0)
                ' Only scrips whose exchange and type pass RightsForBCast are requested; rows that
                ' fail take no slot and do not count toward a batch.
                If modWindows.RightsForBCast(CChar(DR(index)(cEXCH)), CChar(DR(index)("ExchType"))) = True Then
                    ' Slots 0 to 98 fill without sending. The scrip that lands in slot 99 fills
                    ' the 100-entry array and sends the batch with DownloadComplete 0, or 1 when
                    ' no permitted scrips follow. For
                    ' example, 250 permitted scrips go out as two batches of 100 with flag 0, then
                    ' a final batch of 50 with flag 1.
                    If ii < 99 Then

                        stScripDetailReq.ScripMktDetails(ii).Token = CUInt(DR(index)("ScripCode"))
                        stScripDetailReq.ScripMktDetails(ii).Exch = CByte(Asc(DR(index)(cEXCH)))
                        stScripDetailReq.ScripMktDetails(ii).ExchType = CByte(Asc(DR(index)("ExchType")))

                        ii += 1
                    Else
                        stScripDetailReq.ScripMktDetails(ii).Token = CUInt(DR(index)("ScripCode"))
                        stScripDetailReq.ScripMktDetails(ii).Exch = CByte(Asc(DR(index)(cEXCH)))
                        stScripDetailReq.ScripMktDetails(ii).ExchType = CByte(Asc(DR(index)("ExchType")))
                        ii += 1

                        stScripDetailReq.NoOfScrips = ii
                        If HasMoreBCastScrips(DR, index + 1) Then
                            stScripDetailReq.DownloadComplete = 0
                        Else
                            stScripDetailReq.DownloadComplete = 1
                        End If

                        ' Each full batch is serialised, recorded through AddRequestedScripCode,
                        ' and then sent.
                        BuildStr = MyFunc.BuildByteArr(BuildStr, stScripDetailReq)

                        AddRequestedScripCode(stScripDetailReq)

                        If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                            WebSerMethod.UDP_BroadCast_Scrip(BuildStr, 1)
                        Else
                            TCPWraper.SendDataToServer(BuildStr, "RequestForRate MarketWatch")
                        End If

                        ' ReDim without Preserve creates a fresh zeroed 100-slot array, so a
                        ' shorter final batch carries default entries after its NoOfScrips filled
                        ' slots.
                        ReDim stScripDetailReq.ScripMktDetails(99)

                        ii = 0
                    End If
                End If
            Next
            ' Nothing more is sent when no permitted scrips remain after the last full batch. That
            ' covers a count that is an exact multiple of 100, and the case where no scrips are
            ' permitted. In the first case the last full batch already carried DownloadComplete 1.
            If ii = 0 Then Exit Sub
            ' The final partial batch always marks the download complete.
            stScripDetailReq.NoOfScrips = ii
            stScripDetailReq.DownloadComplete = 1
            BuildStr = MyFunc.BuildByteArr(BuildStr, stScripDetailReq)
            AddRequestedScripCode(stScripDetailReq)

            If GlobalParam.stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                WebSerMethod.UDP_BroadCast_Scrip(BuildStr, 1)
            Else
                TCPWraper.SendDataToServer(BuildStr, "RequestForRate MarketWatch1")
            End If

            ii = 0

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try


    End Sub

    ''' <summary>
    ''' Returns True when any row from start to the end of DR passes RightsForBCast. A start past
    ''' the last index skips the loop and returns False, which is how the batch holding the last
    ''' permitted scrip gets DownloadComplete 1.
    ''' </summary>
    Friend Shared Function HasMoreBCastScrips(ByVal DR() As DataRow, ByVal start As Integer) As Boolean
        For k As Integer = start To DR.GetUpperBound(0)
            If modWindows.RightsForBCast(CChar(DR(k)(cEXCH)), CChar(DR(k)("ExchType"))) = True Then Return True
        Next
        Return False
    End Function

End Class
