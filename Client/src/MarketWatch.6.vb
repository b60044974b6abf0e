' Fills and maintains the MarketWatch grid from scrip-master DataRows and cached broadcast quotes.
' It keeps m_ScripCodes1 in step with the grid, so that list index i holds the token of grid row
' i+1, with row 0 as the header. FillGridFromDS writes a contiguous block of rows, and
' FillGridFromDS1 reconciles the grid against a comma-separated token list by updating, deleting
' and appending rows. ReBindArray rebuilds the token list from the grid's token column.
' OpenOrderWindow1 and the option-chain menu read the selected row to open an order window or a
' new market watch. Quote fields come from alBCastdata, at the position where the
' ScripCode+Exch+ExchType key is found in alBCastScripCodes.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports System.Threading
Imports Functions.MyFunc

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the order window for the selected row. OrderType 0 takes the offer rate and any other
    ''' value takes the bid rate. When the chosen rate is zero or negative, the previous close is
    ''' used instead.
    ''' </summary>
    Public Sub OpenOrderWindow1(ByVal OrderType As Short)
        Dim lToken As Int64
        Dim dRate As Double = 0
        ' Returns without any message when the user is not logged in.
        If AppLoginStatus = False Then Exit Sub
        Try
            Dim obj As Object = Grid.Rows(Grid.Selection.r1)(cTOKEN)
            ' A row with an empty token cell, such as a blank row, has nothing to order, so it is
            ' ignored.
            If obj Is Nothing Then Exit Sub
            ' Option Strict Off lets the trimmed cell text convert to Int64 implicitly.
            ' Non-numeric text throws and ends up in the log.
            lToken = Trim(Grid.Rows(Grid.Selection.r1)(cTOKEN))
            If OrderType = 0 Then
                dRate = Grid.Rows(Grid.Selection.r1)(cOFFRATE)
            Else
                dRate = Grid.Rows(Grid.Selection.r1)(cBIDRATE)
            End If
            ' Example: with offer 0 and close 101.5, a buy (OrderType 0) opens at 101.5.
            If dRate <= 0 Then dRate = Grid.Rows(Grid.Selection.r1)(cPRCLOSE)
            OrderWindowForOdin(OrderType, lToken, False, dRate, 0, "D", False)
        Catch ex As Exception
            ' Failures, including bad cell conversions, are only logged, and the user sees
            ' nothing.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an option-chain watch for a cash ("C") row. It finds scrip-master rows whose NAME
    ''' starts with the selected symbol and that have ExchType D and Exch N, then opens them in a
    ''' new MDI child MarketWatch.
    ''' </summary>
    Private Sub mnuOptionChain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOptionChain.Click
        Try
            Dim filterRows() As DataRow
            Dim filter As String = ""
            ' Row 0 is the header, so only data rows qualify.
            If Grid.Selection.r1 > 0 Then
                Dim oToken As Object = Grid.Rows(Grid.Selection.r1)(cTOKEN)
                If oToken Is Nothing Then Exit Sub
                If Grid.Rows(Grid.Selection.r1)(cEXCHTYPE) = "C" Then
                    ' Single quotes are doubled so that a symbol containing an apostrophe does not
                    ' break the DataTable.Select expression. Appending "" turns a Nothing cell
                    ' into an empty string.
                    filter = "NAME LIKE '" & Replace(Grid.Rows(Grid.Selection.r1)(cSYMBOL) & "", "'", "''") & "%'"
                    filter = filter & " AND ExchType='D' AND Exch='N'"
                    filterRows = g_DSScripMaster.Tables(0).Select(filter)
                    ' Select returns an empty array when nothing matches, with an upper bound of
                    ' -1, so no window is opened.
                    If (filterRows.GetUpperBound(0) >= 0) Then
                        Dim frmMarketWatch As MarketWatch = New MarketWatch()
                        frmMarketWatch.MdiParent = frmMDI
                        frmMarketWatch.Show()
                        ' Sizes the grid to the header plus one row per match. For example, 3
                        ' matches give an upper bound of 2, so the grid gets 4 rows.
                        ' FillGridFromDS then uses RowExist 0 and InEnd True to write rows 1..3
                        ' without inserting, and -1 leaves the current row unchanged.
                        frmMarketWatch.Grid.Rows.Count = filterRows.GetUpperBound(0) + 2
                        frmMarketWatch.FillGridFromDS(filterRows, 0, True, -1)
                        ' The same matched rows are handed to RequestForRate.
                        frmMarketWatch.RequestForRate(filterRows, True)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Rebuilds m_ScripCodes1 from the grid. List index i-1 gets the token of row i, or "-1" for
    ''' rows with no token. Both the grid and the list stay locked while the list is empty or partly
    ''' rebuilt.
    ''' </summary>
    Sub ReBindArray()
        Try
            SyncLock Me.Grid
                Dim obj As Object
                SyncLock m_ScripCodes1
                    m_ScripCodes1.Clear()
                    For iCount As Integer = 1 To Grid.Rows.Count - 1
                        obj = Grid.Rows(iCount)(cTOKEN)
                        If obj Is Nothing Then
                            m_ScripCodes1.Add("-1")
                        Else
                            ' CStr(CLng(...)) stores plain integer text, the same form
                            ' FillGridFromDS inserts and FillGridFromDS1 searches for with
                            ' IndexOf.
                            m_ScripCodes1.Add(CStr(CLng(Grid.Rows(iCount)(cTOKEN))))
                        End If
                    Next
                End SyncLock
            End SyncLock
            ' The title count excludes the header row.
            Me.Text = "Market Watch :: " & mGroupName & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes DR(0..N-1) into grid rows RowExist+1..RowExist+N. With InEnd False, each row is
    ''' inserted, pushing existing rows down. With InEnd True, rows the caller already sized are
    ''' overwritten. Each token is also inserted into m_ScripCodes1 at RowExist+lCount to keep list
    ''' index equal to row-1. lScripExistedonlocation picks the row to select afterwards, and a
    ''' negative value leaves the selection alone.
    ''' </summary>
    Sub FillGridFromDS(ByVal DR() As DataRow, ByVal RowExist As Int64, ByVal InEnd As Boolean, ByVal lScripExistedonlocation As Long)
        Dim lCount As Integer = 0
        Try
            Dim iIndex As Integer
            Dim udtBcastData As BcastData
            Dim dPerChange As Double

            If DR.GetUpperBound(0) >= 0 Then
                For lCount = 0 To DR.GetUpperBound(0)
                    udtBcastData = New BcastData
                    ''******add ScripCode*****
                    m_ScripCodes1.Insert(CInt(RowExist + lCount), CStr(CLng(DR(lCount)("ScripCode"))))
                    ' The lookup key is plain concatenation: ScripCode 500 with Exch "N" and
                    ' ExchType "C" gives "500NC". If the key is not found, the freshly created
                    ' BcastData is kept.
                    iIndex = alBCastScripCodes.IndexOf(DR(lCount)("ScripCode") & DR(lCount)(cEXCH) & DR(lCount)("ExchType"))
                    ''******Insert Row and Fill data
                    If iIndex >= 0 Then udtBcastData = CType(alBCastdata.Item(iIndex), BcastData)
                    If InEnd = False Then Grid.Rows.Insert(CInt(RowExist + (lCount + 1)))
                    With Grid.Rows(CInt(RowExist + (lCount + 1)))
                        .Item(cTOKEN) = CLng(DR(lCount)("ScripCode"))
                        .Item(cCATEGORY) = DR(lCount)("WireCat")
                        .Item(cEXCH) = DR(lCount)(cEXCH)
                        .Item(cEXCHTYPE) = DR(lCount)("ExchType")
                        .Item(cINSTRUMENT) = Trim(DR(lCount)("Instrument"))
                        ' For Exch "M" rows whose expiry column equals -315532800, only the first
                        ' space-separated word of Name becomes the symbol, and the expiry cell is
                        ' not written. Otherwise the full trimmed name is used. Expiry is
                        ' formatted for ExchType "D" or Exch "M" rows and is blank for all others.
                        If (DR(lCount)(cEXCH) = "M") And DR(lCount)(cExpiry) = -315532800 Then
                            .Item(cSYMBOL) = Split(Trim(DR(lCount)("Name")), " ")(0)
                        Else
                            .Item(cSYMBOL) = Trim(DR(lCount)("Name"))
                            If (DR(lCount)("ExchType") = "D") Or (DR(lCount)(cEXCH) = "M") Then
                                .Item(cExpiry) = Format(SecondsFrom1980ToDt(DR(lCount)("expiry")), "ddMMMyyyy")
                            Else
                                .Item(cExpiry) = ""
                            End If
                        End If
                        .Item(cLotSize) = CInt(DR(lCount)("mktlot"))
                        .Item(cSCRIPNAME) = Trim(DR(lCount)("FullName"))
                        .Item(cSERIES) = DR(lCount)(cSERIES)
                        .Item(cPRCLOSE) = udtBcastData.Close
                        .Item(cLASTRATE) = udtBcastData.LastRate
                        .Item(cOpenInterest) = 0
                        .Item(cLASTQTY) = udtBcastData.LastQty
                        .Item(cTIME) = ""
                        .Item(cTOTQTY) = udtBcastData.TotalQty
                        .Item(cWAVGRATE) = udtBcastData.AvgRate
                        .Item(cOPEN) = udtBcastData.Open
                        .Item(cHIGH) = udtBcastData.High
                        .Item(cLOW) = udtBcastData.Low
                        .Item(cBIDRATE) = udtBcastData.BidRate
                        .Item(cBIDQTY) = udtBcastData.BidQty
                        .Item(cOFFRATE) = udtBcastData.OffRate
                        .Item(cOFFQTY) = udtBcastData.OffQty
                        .Item(cTotalBidQty) = udtBcastData.TotalBidQty
                        .Item(cTotalOffQty) = udtBcastData.TotalOffQty
                        .Item(cPremium) = 0.0#
                        ' Percent change is (LastRate - Close) / Close * 100. For example, close
                        ' 200 and last 210 give 5. A close of zero or less gives 0, which avoids
                        ' dividing by zero.
                        If udtBcastData.Close > 0 Then
                            dPerChange = (udtBcastData.LastRate - udtBcastData.Close)
                            .Item(cPCHG) = (dPerChange / udtBcastData.Close) * 100
                        Else
                            .Item(cPCHG) = 0.0#
                        End If
                        ' Absolute change is written even when Close is zero.
                        .Item(cCHANGE) = CDbl(udtBcastData.LastRate - udtBcastData.Close)
                        .Item(cHIGHOPENINTEREST) = 0
                        .Item(cLOWOPENINTEREST) = 0
                        .Item(cPRICEUNIT) = Trim(DR(lCount)("Units"))
                    End With
                    ' Yields the thread for at least a millisecond per row, so large fills take
                    ' visibly longer.
                    Threading.Thread.Sleep(1)
                Next
                Me.Text = "Market Watch :: " & mGroupName & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
            End If
            ' After a completed loop, lCount equals N. A location at or after RowExist has been
            ' pushed down by the block: RowExist 5, N 3 and location 7 select row 11. A location
            ' before RowExist selects location+1. When DR is empty, lCount stays 0.
            If lScripExistedonlocation >= RowExist Then
                Grid.Row = lScripExistedonlocation + lCount + 1
            ElseIf lScripExistedonlocation >= 0 Then
                Grid.Row = lScripExistedonlocation + 1
            End If
        Catch ex1 As IndexOutOfRangeException
            ErrorLog(ex1.StackTrace, ex1.ToString)
        Catch ex As ArgumentException
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Your scrip master is corrupt. Please do a full download of the scripmaster")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reconciles the grid with sScripCodes, a comma-separated token list in which "-1" marks rows
    ''' to keep untouched. First the list replaces m_ScripCodes1 and the grid is resized to match.
    ''' Then every DR whose token is in the list overwrites its row. Next, rows that were neither
    ''' updated nor placeholders are deleted. Last, DR rows recorded in alRowsIndex are appended. DR
    ''' tokens that are absent from the list are skipped.
    ''' </summary>
    Sub FillGridFromDS1(ByVal DR() As DataRow, ByVal sScripCodes As String)
        Dim lCount As Integer = 0
        Dim iind As Integer = -1
        Dim iind1 As Integer = -1
        Try
            Dim alAddedScripsIndex As New ArrayList
            Dim alDeletedScripsIndex As New ArrayList
            Dim alRowsIndex As New ArrayList
            Dim alScripCodesIndex As New ArrayList
            Dim iCount As Integer
            '*********Getting The Array List of All ScripCodes
            If DR.GetUpperBound(0) >= 0 Then
                ' Nothing runs when DR is empty, so the grid and list stay as they were.
                alDeletedScripsIndex.AddRange(Split(sScripCodes, ","))
                ' m_ScripCodes1 now refers to the same ArrayList as alDeletedScripsIndex, so the
                ' RemoveAt calls in the deletion pass shrink both.
                m_ScripCodes1 = alDeletedScripsIndex
                '***Used to UpDate the Rows
                iCount = m_ScripCodes1.IndexOf("-1")
                Do While iCount >= 0
                    alAddedScripsIndex.Add(iCount + 1)
                    iCount = alDeletedScripsIndex.IndexOf("-1", iCount + 1)
                Loop
                '******Finally Setting the rows to the Array size [ +1 for Header Row]  
                Grid.Rows.Count = m_ScripCodes1.Count + 1
                Dim udtBcastData As BcastData
                '*****First only updating Rows
                For lCount = 0 To DR.GetUpperBound(0)
                    udtBcastData = New BcastData
                    ' Lookup uses CStr(CInt(...)), so list entries must be plain integer text. A
                    ' token outside Int32 range throws, and the general handler ends the method.
                    iind = alDeletedScripsIndex.IndexOf(CStr(CInt(DR(lCount)("ScripCode"))))
                    If iind >= 0 Then
                        ' A matched position beyond the last grid row is queued in alRowsIndex for
                        ' appending instead of being written.
                        If iind + 1 >= Grid.Rows.Count Then
                            alRowsIndex.Add(lCount)
                            Continue For
                        End If
                        iind1 = alBCastScripCodes.IndexOf(DR(lCount)("ScripCode") & DR(lCount)(cEXCH) & DR(lCount)("ExchType"))
                        If iind1 >= 0 Then udtBcastData = CType(alBCastdata.Item(iind1), BcastData)
                        ' Each updated row number is recorded once and later drives the deletion
                        ' pass.
                        If alScripCodesIndex.IndexOf(iind + 1) < 0 Then alScripCodesIndex.Add(iind + 1)
                        With Grid.Rows(iind + 1)
                            .Item(cTOKEN) = CLng(DR(lCount)("ScripCode"))
                            .Item(cCATEGORY) = DR(lCount)("WireCat")
                            .Item(cEXCH) = DR(lCount)(cEXCH)
                            .Item(cEXCHTYPE) = DR(lCount)("ExchType")
                            .Item(cINSTRUMENT) = Trim(DR(lCount)("Instrument"))
                            If (DR(lCount)(cEXCH) = "M") And DR(lCount)(cExpiry) = -315532800 Then
                                .Item(cSYMBOL) = Split(Trim(DR(lCount)("Name")), " ")(0)
                            Else
                                .Item(cSYMBOL) = Trim(DR(lCount)("Name"))
                                If (DR(lCount)("ExchType") = "D") Or (DR(lCount)(cEXCH) = "M") Then
                                    .Item(cExpiry) = Format(SecondsFrom1980ToDt(DR(lCount)("expiry")), "ddMMMyyyy")
                                Else
                                    .Item(cExpiry) = ""
                                End If
                            End If
                            .Item(cSCRIPNAME) = Trim(DR(lCount)("FullName"))
                            .Item(cLotSize) = CInt(DR(lCount)("mktlot"))
                            .Item(cSERIES) = DR(lCount)(cSERIES)
                            .Item(cPRCLOSE) = udtBcastData.Close
                            .Item(cLASTRATE) = udtBcastData.LastRate
                            .Item(cOpenInterest) = 0
                            .Item(cLASTQTY) = udtBcastData.LastQty
                            .Item(cTIME) = ""
                            .Item(cTOTQTY) = udtBcastData.TotalQty
                            .Item(cWAVGRATE) = udtBcastData.AvgRate
                            .Item(cOPEN) = udtBcastData.Open
                            .Item(cHIGH) = udtBcastData.High
                            .Item(cLOW) = udtBcastData.Low
                            .Item(cBIDRATE) = udtBcastData.BidRate
                            .Item(cBIDQTY) = udtBcastData.BidQty
                            .Item(cOFFRATE) = udtBcastData.OffRate
                            .Item(cOFFQTY) = udtBcastData.OffQty
                            .Item(cTotalBidQty) = udtBcastData.TotalBidQty
                            .Item(cTotalOffQty) = udtBcastData.TotalOffQty
                            .Item(cPremium) = 0
                            Dim dPerChange As Double
                            If udtBcastData.Close > 0 Then
                                dPerChange = (udtBcastData.LastRate - udtBcastData.Close)
                                .Item(cPCHG) = (dPerChange / udtBcastData.Close) * 100
                            Else
                                .Item(cPCHG) = 0.0#
                            End If
                            .Item(cCHANGE) = CDbl(udtBcastData.LastRate - udtBcastData.Close)
                            .Item(cHIGHOPENINTEREST) = 0
                            .Item(cLOWOPENINTEREST) = 0
                            .Item(cPRICEUNIT) = Trim(DR(lCount)("Units"))
                        End With
                        Threading.Thread.Sleep(1)
                    End If
                Next
                '*******Forming The Array List After updating ROws 
                '*******Deletion Scrips
                alScripCodesIndex.Sort()
                ' Walks the original positions against the sorted updated rows. When original row
                ' iCount+1 is not the next updated row, it is removed unless it is a placeholder,
                ' and lCount is stepped back so the same updated row is compared again. Example:
                ' list "500,-1,700,800" with DR holding 500 and 800 gives updated rows {1,4} and
                ' placeholder 2. Row 2 is kept, row 3 (700) is removed, and row 4 matches. Rows
                ' after the last updated row are never examined.
                iCount = 0
                Dim iDeletecount As Integer = 0
                For lCount = 0 To alScripCodesIndex.Count - 1
                    If (iCount + 1) <> alScripCodesIndex.Item(lCount) Then
                        If alAddedScripsIndex.IndexOf(iCount + 1) < 0 Then
                            ' Earlier removals have shifted later rows up, so iDeletecount is
                            ' subtracted. The list index is one less than the grid row.
                            Grid.Rows.Remove(iCount + 1 - iDeletecount)
                            m_ScripCodes1.RemoveAt(iCount - iDeletecount)
                            lCount = lCount - 1
                            iDeletecount = iDeletecount + 1
                        Else
                            lCount = lCount - 1
                        End If
                    End If
                    iCount = iCount + 1
                Next
                '*******Insertion Scrips
                Dim udtBCastData1 As BcastData
                ' Appends the queued DR rows at the end of the grid. Their quotes are looked up
                ' with the same concatenated key.
                For lCount = 0 To alRowsIndex.Count - 1
                    Grid.Rows.Add()
                    With Grid.Rows(Grid.Rows.Count - 1)
                        udtBCastData1 = New BcastData
                        iind1 = alBCastScripCodes.IndexOf(DR(CInt(alRowsIndex.Item(lCount)))("ScripCode") & DR(CInt(alRowsIndex.Item(lCount)))(cEXCH) & DR(CInt(alRowsIndex.Item(lCount)))("ExchType"))
                        If iind1 >= 0 Then udtBCastData1 = CType(alBCastdata.Item(iind1), BcastData)
                        .Item(cTOKEN) = CLng(DR(CInt(alRowsIndex.Item(lCount)))("ScripCode"))
                        .Item(cINSTRUMENT) = Trim(DR(CInt(alRowsIndex.Item(lCount)))("Instrument"))
                        If (DR(CInt(alRowsIndex.Item(lCount)))(cEXCH) = "M") And DR(CInt(alRowsIndex.Item(lCount)))(cExpiry) = -315532800 Then
                            .Item(cSYMBOL) = Split(Trim(DR(CInt(alRowsIndex.Item(lCount)))("Name")), " ")(0)
                        Else
                            .Item(cSYMBOL) = Trim(DR(CInt(alRowsIndex.Item(lCount)))("Name"))
                            If (DR(CInt(alRowsIndex.Item(lCount)))("ExchType") = "D") Or (DR(CInt(alRowsIndex.Item(lCount)))(cEXCH) = "M") Then
                                .Item(cExpiry) = Format(SecondsFrom1980ToDt(DR(CInt(alRowsIndex.Item(lCount)))("expiry")), "ddMMMyyyy")
                            Else
                                .Item(cExpiry) = ""
                            End If
                        End If
                        .Item(cSCRIPNAME) = Trim(DR(CInt(alRowsIndex.Item(lCount)))("FullName"))
                        .Item(cCATEGORY) = DR(CInt(alRowsIndex.Item(lCount)))("WireCat")
                        .Item(cEXCH) = DR(CInt(alRowsIndex.Item(lCount)))(cEXCH)
                        .Item(cEXCHTYPE) = DR(CInt(alRowsIndex.Item(lCount)))("ExchType")
                        .Item(cSERIES) = DR(CInt(alRowsIndex.Item(lCount)))(cSERIES)
                        .Item(cLotSize) = CInt(DR(CInt(alRowsIndex.Item(lCount)))("mktlot"))
                        .Item(cPRCLOSE) = udtBCastData1.Close
                        .Item(cOpenInterest) = 0.0#
                        .Item(cLASTRATE) = udtBCastData1.LastRate
                        ' The explicit CLng and CDbl conversions give the appended cells fixed
                        ' numeric types.
                        .Item(cLASTQTY) = CLng(udtBCastData1.LastQty)
                        .Item(cTIME) = ""
                        .Item(cTOTQTY) = CLng(udtBCastData1.TotalQty)
                        .Item(cWAVGRATE) = CDbl(udtBCastData1.AvgRate)
                        .Item(cOPEN) = udtBCastData1.Open
                        .Item(cHIGH) = udtBCastData1.High
                        .Item(cLOW) = udtBCastData1.Low
                        .Item(cBIDRATE) = CDbl(udtBCastData1.BidRate)
                        .Item(cBIDQTY) = CLng(udtBCastData1.BidQty)
                        .Item(cOFFRATE) = CDbl(udtBCastData1.OffRate)
                        .Item(cOFFQTY) = CLng(udtBCastData1.OffQty)
                        .Item(cTotalBidQty) = udtBCastData1.TotalBidQty
                        .Item(cTotalOffQty) = udtBCastData1.TotalOffQty
                        .Item(cPremium) = 0.0#
                        Dim dPerChange As Double
                        If udtBCastData1.Close > 0 Then
                            dPerChange = (udtBCastData1.LastRate - udtBCastData1.Close)
                            .Item(cPCHG) = (dPerChange / udtBCastData1.Close) * 100
                        Else
                            .Item(cPCHG) = 0.0#
                        End If
                        .Item(cCHANGE) = CDbl(udtBCastData1.LastRate - udtBCastData1.Close)
                        ' Of the three fill paths, only this one initialises cVALUE.
                        .Item(cVALUE) = 0.0#
                        .Item(cHIGHOPENINTEREST) = 0
                        .Item(cLOWOPENINTEREST) = 0
                        .Item(cPRICEUNIT) = Trim(DR(CInt(alRowsIndex.Item(lCount)))("Units"))
                    End With
                Next
                ' The title shows the final data-row count after updates, deletions and appends.
                Me.Text = "Market Watch :: " & mGroupName & " :: [" & Grid.Rows.Count - 1 & " Scrips]"
            End If
        Catch ex1 As IndexOutOfRangeException
            ErrorLog(ex1.StackTrace, ex1.ToString)
        Catch ex As ArgumentException
            ' A missing DataRow column raises ArgumentException, which is reported as a corrupt
            ' scrip master. Index errors are only logged.
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Your scrip master is corrupt. Please do a full download of the scripmaster")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
