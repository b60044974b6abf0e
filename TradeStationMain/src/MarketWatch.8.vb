' Keeps a market watch grid and the parallel key list m_ScripCodes1 in step, and turns a selected
' row into an order window or an option chain window. Each list entry is "token|exch|exchtype",
' and list index k describes grid row k+1, since row 0 of the grid holds no scrip. FillGridFromDS
' adds rows from scrip master DataRows, seeded with any cached broadcast values in alBCastdata1,
' and ReBindArray rebuilds the whole list from the grid. The option chain handler opens a new
' MarketWatch, fills it and only then calls RequestForRate for the same rows.
Imports System.Threading

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column keys, used to read and write grid cells by name.
    ''' </summary>
    Public Const cCATEGORY As String = "Category"
    Public Const cEXCHTYPE As String = "Exch Type"
    Public Const cSERIES As String = "Series"

    Public Const cBIDQTY As String = "Bid Qty"
    Public Const cBIDRATE As String = "Bid Rate"
    Public Const cOFFQTY As String = "Offer Qty"
    Public Const cOFFRATE As String = "Offer Rate"



    Public Const cINSTRUMENT As String = "Instrument Name"
    Public Const cSCRIPNAME As String = "Scrip Name"
    Public Const cHIGHOPENINTEREST As String = "High Open Interest"
    Public Const cLOWOPENINTEREST As String = "Low Open Interest"
    Public Const cPRICEUNIT As String = "Price Quatation Unit"

    ''' <summary>
    ''' Opens an order window for the selected row, and only while AppLoginStatus is True. OrderType
    ''' 0 takes the offer rate, any other value the bid rate. Exch type "U" rates are first
    ''' formatted to four decimals. Any error is logged, not raised.
    ''' </summary>
    Public Sub OpenOrderWindow1(ByVal OrderType As Int16)
        Dim lToken As Long
        Dim dPrice As Double = 0

        If AppLoginStatus = True Then
            Try

                ' Rows without a token hold no scrip, so no order window opens for them.
                If IsNothing(Grid.Rows(Grid.Selection.r1).Item(cTOKEN)) = True Then
                    Exit Sub
                End If

                lToken = Trim(Grid.Rows(Grid.Selection.r1).Item(cTOKEN))

                If OrderType = 0 Then

                    If Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) = "U" Then
                        dPrice = Format(Grid.Rows(Grid.Selection.r1).Item(cOFFRATE), "#,#0.0000")
                    Else
                        dPrice = Grid.Rows(Grid.Selection.r1).Item(cOFFRATE)
                    End If

                Else
                    If Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) = "U" Then
                        dPrice = Format(Grid.Rows(Grid.Selection.r1).Item(cBIDRATE), "#,#0.0000")
                    Else
                        dPrice = Grid.Rows(Grid.Selection.r1).Item(cBIDRATE)
                    End If
                End If

                ' A rate of zero or less, such as an empty side of the book, falls back to the
                ' previous close.
                If dPrice <= 0 Then
                    dPrice = Grid.Rows(Grid.Selection.r1).Item(cPRCLOSE)
                End If
                OrderWindowForOdin(OrderType, lToken, False, Grid.Rows(Grid.Selection.r1).Item(cEXCH), Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE), dPrice, 0, "D", False, False)

            Catch ex As Exception
                ErrorLog(ex.StackTrace, ex.ToString)
            End Try

        End If

    End Sub
    ''' <summary>
    ''' Only data rows (index above 0) with exch type "C" are handled. Matching rows from the scrip
    ''' master go into a new MDI child window.
    ''' </summary>
    Private Sub mnuOptionChain_Click(sender As Object, e As EventArgs) Handles mnuOptionChain.Click
        Dim strScriptlist As String = ""
        Dim drScripcodes() As System.Data.DataRow
        Try
            If Grid.Selection.r1 > 0 Then
                If IsNothing(Grid.Rows(Grid.Selection.r1).Item(cTOKEN)) = True Then
                    Exit Sub
                End If
                If Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE) = "C" Then
                    ' Builds a DataTable.Select filter for names that begin with the symbol and a
                    ' space. Symbol ABC gives "NAME LIKE 'ABC %' AND ExchType='D' AND Exch='N'".
                    strScriptlist = "NAME LIKE '" & Grid.Rows(Grid.Selection.r1).Item(cSYMBOL) & " %'"
                    strScriptlist = strScriptlist & " AND ExchType=" & "'" & "D" & "'" & " AND Exch=" & "'" & "N" & "'"

                    drScripcodes = g_DSScripMaster.Tables(0).Select(strScriptlist)


                    ' GetUpperBound is -1 on an empty result, so no window opens when nothing
                    ' matches.
                    If drScripcodes.GetUpperBound(0) >= 0 Then
                        Dim mdiW1 As New MarketWatch()
                        mdiW1.MdiParent = frmMDI
                        mdiW1.Show()

                        ' The count is matches plus the top row. Three matches give upper bound 2
                        ' and 4 rows, so FillGridFromDS runs with InEnd True and fills rows that
                        ' already exist.
                        mdiW1.Grid.Rows.Count = drScripcodes.GetUpperBound(0) + 2
                        mdiW1.FillGridFromDS(drScripcodes, 0, True, -1)
                        mdiW1.RequestForRate(drScripcodes, True)
                    End If
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears m_ScripCodes1 and rebuilds it from the grid's current rows, then refreshes the header
    ''' text.
    ''' </summary>
    Public Sub ReBindArray()
        Try

            ' Locks are taken grid first, then list, so other code taking both should keep that
            ' order.
            SyncLock Grid
                SyncLock m_ScripCodes1
                    m_ScripCodes1.Clear()

                    For I As Integer = 1 To Grid.Rows.Count - 1
                        If IsNothing(Grid.Rows(I).Item(cTOKEN)) = True Then
                            ' A placeholder is stored for rows with no token, so list index k
                            ' still matches grid row k+1.
                            m_ScripCodes1.Add("-1|Z|Z")
                        Else
                            m_ScripCodes1.Add(Grid.Rows(I).Item(cTOKEN) & "|" & Grid.Rows(I).Item(cEXCH) & "|" & Grid.Rows(I).Item(cEXCHTYPE))
                        End If
                    Next
                End SyncLock
            End SyncLock

            MyHeaderText(mGroupName)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one grid row per DataRow, starting at grid row RowExist+1. The matching key is
    ''' inserted at list index RowExist+I. With InEnd False a new grid row is inserted for each;
    ''' otherwise existing rows are overwritten. lScripExistedonlocation is a list index to reselect
    ''' afterwards, with -1 meaning none.
    ''' </summary>
    Public Sub FillGridFromDS(ByVal DR() As System.Data.DataRow, ByVal RowExist As Long, ByVal InEnd As Boolean, ByVal lScripExistedonlocation As Long)
        Dim I As Integer = 0

        Try

            If DR.GetUpperBound(0) >= 0 Then

                For I = 0 To DR.GetUpperBound(0)
                    ' A fresh BcastData for each row, so a scrip with no cached data starts from
                    ' defaults instead of the previous row's values.
                    Dim bcastdata As New BcastData
                    m_ScripCodes1.Insert(RowExist + I, DR(I)("ScripCode") & "|" & DR(I)(cEXCH) & "|" & DR(I)("ExchType"))

                    ' The cache key joins ScripCode, Exch and ExchType with no separator, unlike
                    ' the "|" form in m_ScripCodes1.
                    If alBCastdata1.ContainsKey(DR(I)("ScripCode") & DR(I)(cEXCH) & DR(I)("ExchType")) Then
                        bcastdata = alBCastdata1(DR(I)("ScripCode") & DR(I)(cEXCH) & DR(I)("ExchType"))
                    End If

                    If InEnd = False Then
                        Grid.Rows.Insert(RowExist + I + 1)
                    End If
                    With Grid.Rows(RowExist + I + 1)
                        .Item(cTOKEN) = CLng(DR(I)("ScripCode"))
                        .Item(cEXCH) = DR(I)(cEXCH)
                        .Item(cEXCHTYPE) = DR(I)("ExchType")
                        ' ExchType "P" rows keep expiry as stored, build symbol and scrip name as
                        ' symbol plus expiry, and take Series1. They also leave category and price
                        ' unit blank.
                        If DR(I)("ExchType") = "P" Then
                            .Item(cCATEGORY) = ""
                        Else
                            .Item(cCATEGORY) = DR(I)("WireCat")
                        End If
                        If DR(I)("ExchType") = "U" Then
                            .Format = "#0.0000"
                        Else
                            .Format = "#0.00"
                        End If

                        If (IsDBNull(DR(I)("Instrument"))) = True Then
                            .Item(cINSTRUMENT) = ""
                        Else
                            .Item(cINSTRUMENT) = Trim(DR(I)("Instrument"))
                        End If
                        If DR(I)("ExchType") = "P" Then
                            .Item(cExpiry) = DR(I)(cExpiry)
                            .Item(cSYMBOL) = Trim(DR(I)(cSYMBOL)) & " " & DR(I)(cExpiry)
                            .Item(cSCRIPNAME) = Trim(DR(I)(cSYMBOL)) & " " & DR(I)(cExpiry)
                            .Item(cSERIES) = DR(I)("Series1")
                        Else

                            ' For these exchange and expiry combinations the symbol is only the
                            ' first word of Name, and the expiry cell is left unset.
                            If (DR(I)(cEXCH) = "M" And DR(I)(cExpiry) = -315532800) Or ((DR(I)(cEXCH) = "N" And (DR(I)("Exchtype") = "U" Or DR(I)("ExchType") = "X")) And DR(I)(cExpiry) = -1) Then
                                .Item(cSYMBOL) = (Split(Trim(DR(I)("Name"))))(0)
                            Else
                                .Item(cSYMBOL) = Trim(DR(I)("Name"))

                                If (DR(I)("ExchType") = "D") Or (DR(I)(cEXCH) = "M") Or ((DR(I)(cEXCH) = "N") And (DR(I)("ExchType") = "U" Or DR(I)("ExchType") = "X")) Then
                                    ' A positive expiry is converted with SecondsFrom1980ToDt and
                                    ' shown as ddMMMyyyy. Otherwise the expiry is blank and the
                                    ' symbol is cut to the first word of Name.
                                    If DR(I)(cExpiry) > 0 Then
                                        .Item(cExpiry) = Format(Functions.MyFunc.SecondsFrom1980ToDt(DR(I)("expiry")), "ddMMMyyyy")
                                    Else
                                        .Item(cExpiry) = ""
                                        .Item(cSYMBOL) = (Split(Trim(DR(I)("Name"))))(0)
                                    End If
                                Else
                                    .Item(cExpiry) = ""
                                End If
                            End If
                            .Item(cLotSize) = CInt(DR(I)("mktlot"))
                            .Item(cSCRIPNAME) = Trim(DR(I)("FullName"))
                            .Item(cSERIES) = DR(I)(cSERIES)
                        End If
                        'Color Depend On Even And Odd
                        If (RowExist + I + 1) Mod 2 = 0 Then
                            If rowOdd = True Then
                                .Item(cChart) = ImageList2.Images(4)
                            Else
                                .Item(cChart) = ImageList2.Images(5)
                            End If
                        Else
                            If rowEven = True Then
                                .Item(cChart) = ImageList2.Images(4)
                            Else
                                .Item(cChart) = ImageList2.Images(5)
                            End If
                        End If

                        .Item(cPRCLOSE) = bcastdata.Close 'previous close
                        .Item(cLASTRATE) = bcastdata.LastRate 'last rate
                        .Item(cOpenInterest) = 0 'oi
                        .Item(cLASTQTY) = bcastdata.LastQty 'last qty
                        .Item(cTIME) = "" 'stamptime
                        .Item(cTOTQTY) = bcastdata.TotalQty
                        .Item(cWAVGRATE) = bcastdata.AvgRate   'atp
                        .Item(cOPEN) = bcastdata.Open   'open
                        .Item(cHIGH) = bcastdata.High   'high
                        .Item(cLOW) = bcastdata.Low  'low
                        .Item(cBIDRATE) = bcastdata.BidRate
                        .Item(cBIDQTY) = bcastdata.BidQty
                        .Item(cOFFRATE) = bcastdata.OffRate
                        .Item(cOFFQTY) = bcastdata.OffQty

                        .Item(cTotalBidQty) = bcastdata.TotalBidQty
                        .Item(cTotalOffQty) = bcastdata.TotalOffQty

                        .Item(cPremium) = 0.0 'premium

                        ' The guard avoids dividing by zero when no close is cached. Close 200 and
                        ' LastRate 210 give a change of 10 and 5 percent.
                        If bcastdata.Close > 0 Then
                            Dim dchange As Double = (bcastdata.LastRate - bcastdata.Close)
                            .Item(cPCHG) = CDbl((dchange / bcastdata.Close) * 100)
                        Else
                            .Item(cPCHG) = 0.0
                        End If

                        .Item(cCHANGE) = bcastdata.LastRate - bcastdata.Close

                        .Item(cHIGHOPENINTEREST) = 0
                        .Item(cLOWOPENINTEREST) = 0

                        If (DR(I)("ExchType") <> "P") Then
                            If IsDBNull(DR(I)("Units")) Then
                                .Item(cPRICEUNIT) = ""
                            Else
                                .Item(cPRICEUNIT) = Trim(DR(I)("Units"))
                            End If
                        Else
                            .Item(cPRICEUNIT) = ""
                        End If
                    End With
                    ' Pauses about a millisecond per row, so filling n rows takes at least n
                    ' milliseconds.
                    System.Threading.Thread.Sleep(1)
                Next
                MyHeaderText(mGroupName)
            End If

            If lScripExistedonlocation >= RowExist Then
                Grid.Row = lScripExistedonlocation + I + 1
            Else
                If lScripExistedonlocation >= 0 Then
                    Grid.Row = lScripExistedonlocation + 1
                End If
            End If

            Grid.AutoSizeRows()
            ' Hands the form to ResetMarketGrid on a thread pool thread, so this method returns
            ' without waiting for it.
            ThreadPool.QueueUserWorkItem(AddressOf ResetMarketGrid, New Object() {Me})
        Catch ex As IndexOutOfRangeException
            ErrorLog(ex.StackTrace, ex.ToString)

        Catch ex As ArgumentException
            ErrorLog(ex.StackTrace, ex.ToString)
            MsgBox("Your scrip master is corrupt. Please do a full download of the scrip master", MsgBoxStyle.Exclamation, "Trade Station")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
