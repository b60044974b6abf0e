' Shows one client's surveillance picture. A lookup by client code fills a ClsClient from several
' wserWire calls (start-of-day profile, limit status, real-time cash trades, F&O positions,
' undelivered scrips), and ShowClientInformation paints it onto the info, cash, F&O, undelivered
' and BOD-versus-real-time grids. Each fetched client is kept in ClientsClsCollection at the same
' index as its code in ClientsCollection, which also feeds the code box's autocomplete, so a
' repeat lookup reuses the object and refetches only the cash trades. Contact and brokerage
' details are fetched when their tabs are opened, after DiaSingle has checked the password set
' through UserPass, and are stored on the cached object. LoadGridInfo must run before anything is
' shown, because it lays out the headers and row labels that the show methods write beside.
Option Explicit On
Imports Surveillance.CalculateData
Imports Microsoft.Win32
Imports System
Imports C1.Win.C1FlexGrid
Public Class frmWire
    ''' <summary>
    ''' Last real-time cash dataset fetched. It is kept at form level and overwritten by both
    ''' btnShow_Click and ShowRealTimeData.
    ''' </summary>
    Private DsTradesRT As DataSet
    Private DsScripRT As DataSet
    ''' <summary>
    ''' Reads and writes the shared gEmpId that every wserWire call on this form passes. Setting it
    ''' also overwrites gEmpName with the same value.
    ''' </summary>
    Public Property UserID() As String
        Get
            Return gEmpId
        End Get
        Set(ByVal Value As String)
            gEmpId = Value
            gEmpName = gEmpId
        End Set
    End Property
    ''' <summary>
    ''' Stores the password in the shared gPass that DiaSingle compares against before the contact
    ''' and brokerage tabs open. While it is empty, the dialog answers No and those tabs report the
    ''' facility as not available.
    ''' </summary>
    Public Property UserPass() As String
        Get
            Return gPass
        End Get
        Set(ByVal Value As String)
            gPass = Value
        End Set
    End Property

    ''' <summary>
    ''' Lays out the grids first, then binds the code box's autocomplete to ClientsCollection.
    ''' btnShow_Click appends every newly fetched code to that same list, so earlier lookups appear
    ''' as suggestions.
    ''' </summary>
    Private Sub frmWire_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadGridInfo()
            txtClientCode.AutoCompleteSource = AutoCompleteSource.CustomSource
            txtClientCode.AutoCompleteCustomSource = ClientsCollection
            txtClientCode.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the empty layout: the label column of GridInfo, the headers and widths of the cash,
    ''' F&amp;O and undelivered grids, and the BOD / Real Time frame of GridRealTime. It runs again
    ''' whenever a code proves invalid, which blanks the display. ShowClientInformation writes by
    ''' the row and column positions fixed here.
    ''' </summary>
    Private Sub LoadGridInfo()
        Try
            Dim objBoldFont As New Font("Verdhana", "7", FontStyle.Bold, GraphicsUnit.Point)
            Dim objFont As New Font("Verdhana", "7", FontStyle.Bold, GraphicsUnit.Point)
            Dim objAquaBack, objBoldStyle, objAquaBold As CellStyle
            ' Named styles go into GridInfo's style collection. styAquaBold marks the identity
            ' rows 0 to 3, and styAqua marks the figure rows below them.
            objAquaBack = GridInfo.Styles.Add("styAqua")
            objBoldStyle = GridInfo.Styles.Add("styBold")
            objAquaBold = GridInfo.Styles.Add("styAquaBold")
            objAquaBack.BackColor = Color.LightSkyBlue
            objBoldStyle.Font = objBoldFont
            objAquaBold.Font = objFont
            objAquaBold.BackColor = Color.LightSkyBlue

            With GridInfo
                .Clear()
                .Refresh()
                ' Sixteen rows, with labels in column 0 and values in column 1. Row 12 gets no
                ' label here and ShowClientInformation writes nothing there either, so it shows as
                ' a gap.
                .Rows.Count = 16
                .Rows.Frozen = 0
                .Cols(0).Item(0) = "BRANCH"
                .SetCellStyle(0, 0, objAquaBold)
                .Cols(0).Item(1) = "POA"
                .SetCellStyle(1, 0, objAquaBold)
                .Cols(0).Item(2) = "PAN No."
                .SetCellStyle(2, 0, objAquaBold)
                .Cols(0).Item(3) = "OpenDt"
                .SetCellStyle(3, 0, objAquaBold)
                .Cols(0).Item(4) = "NBFC Debit"
                .SetCellStyle(4, 0, objAquaBack)
                .Cols(0).Item(5) = "Combined"
                .SetCellStyle(5, 0, objAquaBack)
                .Cols(0).Item(6) = "Undlv"
                .SetCellStyle(6, 0, objAquaBack)
                .Cols(0).Item(7) = "ND Dr."
                .SetCellStyle(7, 0, objAquaBack)
                .Cols(0).Item(8) = "MtoM Cr/Dr"
                .SetCellStyle(8, 0, objAquaBack)
                .Cols(0).Item(9) = "UNCL CHQ"
                .SetCellStyle(9, 0, objAquaBack)
                .Cols(0).Item(10) = "SPAN"
                .SetCellStyle(10, 0, objAquaBack)
                .Cols(0).Item(11) = "VAR Cvr %"
                .SetCellStyle(11, 0, objAquaBack)
                .Cols(0).Item(13) = "Category"
                .SetCellStyle(13, 0, objAquaBack)
                .Cols(0).Item(14) = "Rank"
                .SetCellStyle(14, 0, objAquaBack)
                .Cols(0).Item(15) = "Mapped In"
                .SetCellStyle(15, 0, objAquaBack)
            End With


            With GridCash
                .Clear()
                .Refresh()
                ' Fourteen columns. Columns 0 to 6 hold the start-of-day holding and 7 to 13 hold
                ' today's trades and mark-to-market, the split that ShowClientInformation colours
                ' differently.
                .Cols.Count = 14
                .Rows(0).Item(0) = "SNo"
                .SetCellStyle(0, 0, objBoldStyle)
                .Rows(0).Item(1) = "SCRIP NAME"
                .SetCellStyle(0, 1, objBoldStyle)
                .Rows(0).Item(2) = "TOT QTY"
                .SetCellStyle(0, 2, objBoldStyle)
                .Rows(0).Item(3) = "CLS PRICE"
                .SetCellStyle(0, 3, objBoldStyle)
                .Rows(0).Item(4) = "TOT VALUE"
                .SetCellStyle(0, 4, objBoldStyle)
                .Rows(0).Item(5) = "HC%"
                .SetCellStyle(0, 5, objBoldStyle)
                .Rows(0).Item(6) = "ADJ VAL"
                .SetCellStyle(0, 6, objBoldStyle)
                .Rows(0).Item(7) = "Buy Qty"
                .SetCellStyle(0, 7, objBoldStyle)
                .Rows(0).Item(8) = "BuyAvg"
                .SetCellStyle(0, 8, objBoldStyle)
                .Rows(0).Item(9) = "Sell Qty"
                .SetCellStyle(0, 9, objBoldStyle)
                .Rows(0).Item(10) = "SellAvg"
                .SetCellStyle(0, 10, objBoldStyle)
                .Rows(0).Item(11) = "Rth Qty"
                .SetCellStyle(0, 11, objBoldStyle)
                .Rows(0).Item(12) = "MktPrice"
                .SetCellStyle(0, 12, objBoldStyle)
                .Rows(0).Item(13) = "MtmPL"
                .SetCellStyle(0, 13, objBoldStyle)

                .Cols(0).Width = 30
                .Cols(1).Width = 110
                .Cols(2).Width = 50
                .Cols(3).Width = 50
                .Cols(4).Width = 60
                .Cols(5).Width = 30
                .Cols(6).Width = 50
                .Cols(7).Width = 50
                .Cols(8).Width = 50
                .Cols(9).Width = 50
                .Cols(10).Width = 50
                .Cols(11).Width = 50
                .Cols(12).Width = 50
                .Cols(13).Width = 60
            End With

            With GridRealTime
                .Clear()
                .Refresh()
                ' Three columns by eleven rows: row labels in column 0, start-of-day figures in
                ' column 1 and recomputed figures in column 2. Rows 1 to 10 must keep this order,
                ' because ShowClientInformation fills them by index and GridRealTime_MouseMove
                ' explains them by the same index.
                .Cols.Count = 3
                .Rows.Count = 11
                .Rows(0).Item(0) = ""
                .SetCellStyle(0, 0, objBoldStyle)
                .Rows(0).Item(1) = "BOD"
                .SetCellStyle(0, 1, objBoldStyle)
                .Rows(0).Item(2) = "Real Time"
                .SetCellStyle(0, 2, objBoldStyle)
                .Cols(0).Width = 100
                .Cols(1).Width = 100
                .Cols(2).Width = 100

                .Cols(0).Item(1) = "ALB"
                .Cols(0).Item(2) = "GHV"
                .Cols(0).Item(3) = "AGHV"
                .Cols(0).Item(4) = "ZHV"
                .Cols(0).Item(5) = "AHV"
                .Cols(0).Item(6) = "THV"
                .Cols(0).Item(7) = "GHVC"
                .Cols(0).Item(8) = "AGHVC"
                .Cols(0).Item(9) = "AHVC"
                .Cols(0).Item(10) = "NETWORTH"
            End With

            With GridFNO
                .Clear()
                .Refresh()
                ' Thirteen columns matching the cells ShowClientInformation fills for each
                ' position. PRICE receives the strike price and CLS PRICE the last price.
                .Cols.Count = 13
                .Rows(0).Item(0) = "SNo"
                .SetCellStyle(0, 0, objBoldStyle)
                .Rows(0).Item(1) = "SYMBOL"
                .SetCellStyle(0, 1, objBoldStyle)
                .Rows(0).Item(2) = "TYP"
                .SetCellStyle(0, 2, objBoldStyle)
                .Rows(0).Item(3) = "EXPDATE"
                .SetCellStyle(0, 3, objBoldStyle)
                .Rows(0).Item(4) = "PRICE"
                .SetCellStyle(0, 4, objBoldStyle)
                .Rows(0).Item(5) = "BUY"
                .SetCellStyle(0, 5, objBoldStyle)
                .Rows(0).Item(6) = "SELL"
                .SetCellStyle(0, 6, objBoldStyle)
                .Rows(0).Item(7) = "NET"
                .SetCellStyle(0, 7, objBoldStyle)
                .Rows(0).Item(8) = "AVG PRICE"
                .SetCellStyle(0, 8, objBoldStyle)
                .Rows(0).Item(9) = "CLS PRICE"
                .SetCellStyle(0, 9, objBoldStyle)
                .Rows(0).Item(10) = "VALUE"
                .SetCellStyle(0, 10, objBoldStyle)
                .Rows(0).Item(11) = "% MARGIN"
                .SetCellStyle(0, 11, objBoldStyle)
                .Rows(0).Item(12) = "SPAN"
                .SetCellStyle(0, 12, objBoldStyle)

                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 40
                .Cols(3).Width = 50
                .Cols(4).Width = 50
                .Cols(5).Width = 30
                .Cols(6).Width = 30
                .Cols(7).Width = 30
                .Cols(8).Width = 60
                .Cols(9).Width = 60
                .Cols(10).Width = 50
                .Cols(11).Width = 60
                .Cols(12).Width = 50
            End With

            With GridUndlv
                .Clear()
                .Refresh()
                ' Eight columns. ShowClientInformation fills them through Cols(c).Item(row), which
                ' addresses the same cells as Rows(row).Item(c).
                .Cols.Count = 8
                .Rows(0).Item(0) = "SNo"
                .SetCellStyle(0, 0, objBoldStyle)
                .Rows(0).Item(1) = "SCRIP NAME"
                .SetCellStyle(0, 1, objBoldStyle)
                .Rows(0).Item(2) = "UNDLV QTY"
                .SetCellStyle(0, 2, objBoldStyle)
                .Rows(0).Item(3) = "EXP QTY "
                .SetCellStyle(0, 3, objBoldStyle)
                .Rows(0).Item(4) = "UNADJ UNDLV QTY"
                .SetCellStyle(0, 4, objBoldStyle)
                .Rows(0).Item(5) = "CLS PRICE"
                .SetCellStyle(0, 5, objBoldStyle)
                .Rows(0).Item(6) = "VALUE"
                .SetCellStyle(0, 6, objBoldStyle)
                .Rows(0).Item(7) = "UNADJ UNDLV VAL"
                .SetCellStyle(0, 7, objBoldStyle)

                .Cols(0).Width = 30
                .Cols(1).Width = 100
                .Cols(2).Width = 75
                .Cols(3).Width = 75
                .Cols(4).Width = 75
                .Cols(5).Width = 60
                .Cols(6).Width = 60
                .Cols(7).Width = 75
            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the typed code. A code already fetched this session is shown from
    ''' ClientsClsCollection, and only its cash trades are fetched again. Otherwise the code is
    ''' validated, and the start-of-day row, limits, cash trades, F&amp;O positions and undelivered
    ''' scrips are fetched into a new ClsClient, which is cached and shown. Title and cursor are
    ''' reset on every exit, including failures.
    ''' </summary>
    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Try
            ' The title doubles as a progress sign, and every exit path below rewrites it.
            Text = "WIRE:- Details For : WAIT......"

            Me.Cursor = Cursors.WaitCursor
            Dim i, iRetVal As Integer
            ' ClientsCollection and ClientsClsCollection are filled together, so the index found
            ' for the code also locates its ClsClient in the second list.
            i = ClientsCollection.IndexOf(Trim(txtClientCode.Text.Trim))
            If i >= 0 Then
                Dim objTempClient As ClsClient
                objTempClient = CType(ClientsClsCollection.Item(i), ClsClient)
                ' The cached figures are painted first. ShowRealTimeData then fetches the cash
                ' trades again and repaints, while the F&O and undelivered lists keep what the
                ' first fetch gave them.
                ShowClientInformation(objTempClient)
                Text = "WIRE:- Details For : " & txtClientCode.Text.Trim.ToUpper
                Me.Cursor = Cursors.Arrow
                txtClientCode.SelectAll()
                ShowRealTimeData(objTempClient)
                Exit Sub
            End If
            Dim bValid As Boolean
            ' The server decides validity from the employee ID and the code. On False, every grid
            ' is put back to its bare layout and the request, contact and brokerage grids are
            ' cleared before the message.
            bValid = wserWire.WIRECheckValidClient(gEmpId, txtClientCode.Text.Trim)

            If bValid = False Then
                LoadGridInfo()
                GridRequest.Clear()
                GridConact.Clear()
                GridBrokInfo.Clear()
                MsgBox("Invalid ClientCode ........")
                Text = "WIRE:- Invalid ClientCode "
                Me.Cursor = Cursors.Arrow
                txtClientCode.SelectAll()
                Exit Sub
            End If

            Dim Ds As DataSet
            ' Only the first row of the first table is used. A missing dataset and an empty table
            ' both end with 'No records found', and no ClsClient is cached in either case.
            Ds = DecompressDataSet(wserWire.WireBOD(gEmpId, txtClientCode.Text.Trim), iRetVal)
            If Ds Is Nothing Then
                MsgBox("No records found", vbCritical)
                Text = "WIRE:- Details For : " & txtClientCode.Text.Trim.ToUpper
                Me.Cursor = Cursors.Arrow
                txtClientCode.SelectAll()
                Exit Sub

            End If


            If Ds.Tables(0).Rows.Count <= 0 Then
                MsgBox("No records found", vbCritical)
                Text = "WIRE:- Details For : " & txtClientCode.Text.Trim.ToUpper
                Me.Cursor = Cursors.Arrow
                txtClientCode.SelectAll()
                Exit Sub
            End If
            ' Fields are copied by column name with CType, so a DBNull or a missing column raises
            ' an error that ends in the catch below, before anything is cached.
            Dim objClient As New ClsClient

            With Ds.Tables(0).Rows(0)
                objClient.ClientCode = CType(.Item("LOGINID"), String)
                objClient.GroupDesc = CType(.Item("BR_NAME"), String)
                objClient.Branch = CType(.Item("BRANCH"), String)
                objClient.POA = CType(.Item("POA"), String)
                objClient.OpenDT = CType(.Item("BR_OPENDT"), String)
                objClient.PAN = CType(.Item("CM_PANNO"), String)
                objClient.NBFCDebit = CType(.Item("NBFCDEBIT"), Double)
                objClient.CombinedDebit = CType(.Item("ALB"), Double)
                objClient.Undlv = CType(.Item("UNDELIVERED"), Double)
                objClient.ND = CType(.Item("ND"), Double)
                objClient.M2M = CType(.Item("MTOM"), Double)
                objClient.ALB = CType(.Item("ALB"), Double)
                objClient.UnclChq = CType(.Item("UNCLRCHQ"), Double)
                objClient.UnclChqDT = CType(.Item("UnclearChqDt"), String)
                objClient.AGHV = CType(.Item("BR_GHV"), Double)
                objClient.AHV = CType(.Item("AHV"), Double)
                objClient.ZHV = CType(.Item("BR_ZHV"), Double)
                ' Networth is the BR_GHV, ALB and SPAN columns added together before conversion,
                ' e.g. 500000 + (-120000) + 30000 = 410000.
                objClient.Networth = CType(.Item("BR_GHV") + .Item("ALB") + .Item("SPAN"), Double)
                objClient.Span = CType(.Item("SPAN"), Double)
                objClient.AGHVCvrPer = CType(.Item("GHVC"), Double)
                objClient.AHVCvrPer = CType(.Item("AHVC"), Double)
                ' VarCvrPer is not read from the row. It starts at 0, and that is what GridInfo's
                ' 'VAR Cvr %' row shows.
                objClient.VarCvrPer = 0
                objClient.Product = CType(.Item("MappedIn"), String)
                objClient.Category = CType(.Item("Client_GC"), String)
            End With
            ' Both caches get the new entry here, before limits and holdings are fetched.
            ' ClsClient is a class, so the lists filled below land on the same object the cache
            ' holds.
            ClientsCollection.Add(Trim(CType(Ds.Tables(0).Rows(0).Item("loginid"), String)))
            ClientsClsCollection.Add(objClient)

            Dim strlmt, Arr() As String
            ' The limit status is three '|'-separated parts: cash limit, F&O limit and rank. E.g.
            ' 'a|b|c' gives UBound 2. Any other part count leaves all three fields empty.
            strlmt = wserWire.WIRELmtStat(gEmpId, txtClientCode.Text.Trim)
            Arr = Split(strlmt, "|")
            If UBound(Arr) = 2 Then
                objClient.CashTrdLimit = CType(Arr(0).Trim(), String)
                objClient.FNOTrdLimit = CType(Arr(1).Trim(), String)
                objClient.Rank = CType(Arr(2).Trim(), String)
            End If

            ' Cash rows come from the real-time call, keyed by the code alone without the employee
            ' ID. A missing dataset or an empty table leaves CashScripts empty.
            DsTradesRT = DecompressDataSet(wserWire.WIRERealTime(txtClientCode.Text.Trim), iRetVal)
            If Not DsTradesRT Is Nothing Then
                If DsTradesRT.Tables(0).Rows.Count > 0 Then
                    For i = 0 To DsTradesRT.Tables(0).Rows.Count - 1
                        Dim oCash As New ClsCashHold

                        oCash.ScripName = CType(DsTradesRT.Tables(0).Rows(i).Item("ScripName"), String)
                        oCash.WireCat = CType(DsTradesRT.Tables(0).Rows(i).Item("wirecat"), String)
                        oCash.TotalQty = CType(DsTradesRT.Tables(0).Rows(i).Item("BoDQty"), Double)
                        oCash.ClosingPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("PreviousClose"), Double)
                        oCash.TotalValue = CType(DsTradesRT.Tables(0).Rows(i).Item("TotalVal"), Double)
                        ' The haircut arrives as a fraction and is kept as a percentage, e.g. 0.35
                        ' becomes 35. The row colouring in ShowClientInformation tests these
                        ' percentages.
                        oCash.HairCut = CType(DsTradesRT.Tables(0).Rows(i).Item("Wi_HairCutVal") * 100, Double)
                        oCash.AdjVal = CType(DsTradesRT.Tables(0).Rows(i).Item("ADJVal"), Double)
                        oCash.BuyQty = CType(DsTradesRT.Tables(0).Rows(i).Item("buyqty"), Double)
                        oCash.BuyAvgPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("BAP"), Double)
                        oCash.SellQty = CType(DsTradesRT.Tables(0).Rows(i).Item("sellqty"), Double)
                        oCash.SellAvgPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("SAP"), Double)
                        oCash.MktPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("LASTRATE"), Double)
                        ' Real-time quantity is start-of-day quantity plus today's buys minus
                        ' today's sells, e.g. 100 + 20 - 10 = 110.
                        oCash.RealTimeQty = CType(DsTradesRT.Tables(0).Rows(i).Item("BoDQty") + DsTradesRT.Tables(0).Rows(i).Item("buyqty") - DsTradesRT.Tables(0).Rows(i).Item("sELLqty"), Double)
                        Dim dblMtMPL As Double
                        ' Mark-to-market P/L has three cases. With no last rate it is 0. When buys
                        ' cover sells, the net real-time holding is valued at market less its
                        ' cost, taking start-of-day shares at close and net buys at the buy
                        ' average: BOD 100, close 50, buy 20 at 55, sell 10, market 60 gives
                        ' 110*60 - (10*55 + 100*50) = 1050.
                        If DsTradesRT.Tables(0).Rows(i).Item("LASTRATE") = 0 Then
                            dblMtMPL = 0
                        ElseIf (oCash.BuyQty >= oCash.SellQty) Then
                            dblMtMPL = ((oCash.TotalQty + oCash.BuyQty - oCash.SellQty) * oCash.MktPrice) - ((((oCash.BuyQty - oCash.SellQty) * oCash.BuyAvgPrice) + (oCash.TotalQty * oCash.ClosingPrice)))
                        Else
                            ' Sells exceed buys but stay within the holding: the remaining
                            ' start-of-day shares gain market minus close, e.g. BOD 100, buy 10,
                            ' sell 30, close 50, market 60 gives (100 - 20) * 10 = 800.
                            If oCash.SellQty <= (oCash.BuyQty + oCash.TotalQty) Then
                                dblMtMPL = ((oCash.TotalQty - (oCash.SellQty - oCash.BuyQty)) * (oCash.MktPrice - oCash.ClosingPrice))
                            Else
                                ' Sells exceed buys plus holding: only the excess counts, at sell
                                ' average minus close, e.g. BOD 10, buy 0, sell 30 at 52, close 50
                                ' gives 20 * 2 = 40. The market price plays no part in this case.
                                dblMtMPL = ((oCash.SellQty - oCash.BuyQty - oCash.TotalQty) * (oCash.SellAvgPrice - oCash.ClosingPrice))
                            End If
                        End If
                        oCash.M2MPL = dblMtMPL
                        objClient.CashScripts.Add(oCash)
                    Next
                End If
            End If

            Dim FnoDs As DataSet
            ' Each F&O row becomes one ClsFNOHold. As with the other lists, a missing dataset or
            ' an empty table just leaves the list empty.
            FnoDs = DecompressDataSet(wserWire.WireHoldingFNO(gEmpId, txtClientCode.Text.Trim), iRetVal)
            If Not FnoDs Is Nothing Then
                If FnoDs.Tables(0).Rows.Count > 0 Then
                    Dim i2 As Integer
                    For i2 = 0 To FnoDs.Tables(0).Rows.Count - 1
                        Dim oFNO As New ClsFNOHold

                        oFNO.Symbol = CType(FnoDs.Tables(0).Rows(i2).Item("fo_symbol"), String)
                        oFNO.Buy = CType(FnoDs.Tables(0).Rows(i2).Item("fo_buy"), Double)
                        oFNO.Sell = CType(FnoDs.Tables(0).Rows(i2).Item("fo_sell"), Double)
                        oFNO.Net = CType(FnoDs.Tables(0).Rows(i2).Item("fo_net"), Double)
                        oFNO.AvgRate = CType(FnoDs.Tables(0).Rows(i2).Item("fo_avgrate"), Double)
                        oFNO.LastPrice = CType(FnoDs.Tables(0).Rows(i2).Item("ms_lastprice"), Double)
                        oFNO.ProductCd = CType(FnoDs.Tables(0).Rows(i2).Item("fo_productcd"), String)
                        oFNO.Margin = CType(FnoDs.Tables(0).Rows(i2).Item("margin"), Double)
                        oFNO.StrikePrice = CType(FnoDs.Tables(0).Rows(i2).Item("fo_strikeprice"), Double)
                        oFNO.ExpiryDate = CType(FnoDs.Tables(0).Rows(i2).Item("fo_expirydt"), String)
                        oFNO.CallPut = CType(FnoDs.Tables(0).Rows(i2).Item("fo_callput"), String)
                        objClient.FNOScripts.Add(oFNO)
                    Next
                End If
            End If

            Dim UndlvDs As DataSet
            ' Each undelivered row becomes one ClsUndlv under the same rule: no dataset or no rows
            ' means an empty list.
            UndlvDs = DecompressDataSet(wserWire.WireUndlv(gEmpId, txtClientCode.Text.Trim), iRetVal)
            If Not UndlvDs Is Nothing Then
                If UndlvDs.Tables(0).Rows.Count > 0 Then
                    For i3 As Integer = 0 To UndlvDs.Tables(0).Rows.Count - 1
                        Dim objUndlv As New ClsUndlv
                        objUndlv.ScripName = CType(UndlvDs.Tables(0).Rows(i3).Item("Br_ScripName"), String)
                        objUndlv.UndlvQty = CType(UndlvDs.Tables(0).Rows(i3).Item("br_undlvqty"), Double)
                        objUndlv.ExpQty = CType(UndlvDs.Tables(0).Rows(i3).Item("br_Edqty"), Double)
                        objUndlv.UnAdjUndlvQty = CType(UndlvDs.Tables(0).Rows(i3).Item("UnAdjUndlvQty"), Double)
                        objUndlv.ClosingPrice = CType(UndlvDs.Tables(0).Rows(i3).Item("br_rate"), Double)

                        objUndlv.Value = CType(UndlvDs.Tables(0).Rows(i3).Item("value"), Double)
                        objUndlv.UnAdjValue = CType(UndlvDs.Tables(0).Rows(i3).Item("AdjVal"), Double)
                        objClient.UndlvScripts.Add(objUndlv)
                    Next
                End If
            End If
            ' The client is painted only after every fetch has succeeded. A failure anywhere above
            ' goes to the catch, which restores title and cursor and leaves the grids showing
            ' whatever they showed before.
            ShowClientInformation(objClient)
            Text = "WIRE:- Details For : " & txtClientCode.Text.Trim.ToUpper
            Me.Cursor = Cursors.Arrow
            txtClientCode.SelectAll()
        Catch ex As Exception
            Text = "WIRE:- Details For : " & txtClientCode.Text.Trim.ToUpper
            Me.Cursor = Cursors.Arrow
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one ClsClient into all display grids and derives the summary figures along the way.
    ''' The cash loop accumulates the category totals and the CalculateData sums that GridRealTime
    ''' shows afterwards, so the cash section must run before the real-time section. The method
    ''' reads only from p_clsClient and makes no server calls.
    ''' </summary>
    Private Sub ShowClientInformation(ByVal p_clsClient As ClsClient)
        Try
            ' Brings the first tab forward, so every redisplay lands on it.
            TabCtrlHOLD.SelectTab(0)
            Dim objBoldFont As New Font("Verdhana", "7", FontStyle.Bold, GraphicsUnit.Point)
            Dim objWhiteBack, objBlackBack, objRedBack, objBlackBackNew, objBoldStyle, objRedBold, objRealTimeBack As CellStyle
            ' Styles are added by name on each call. objWhiteBack is the red-on-white warning
            ' style, and objBlackBack the normal black one.
            objWhiteBack = GridInfo.Styles.Add("styWhite")
            objBlackBack = GridInfo.Styles.Add("styBlack")
            objRedBack = GridInfo.Styles.Add("styRedNew")
            objBlackBackNew = GridInfo.Styles.Add("styBlackNew")
            objBoldStyle = GridInfo.Styles.Add("styBold")
            objRedBold = GridInfo.Styles.Add("styRedBold")
            objRealTimeBack = GridInfo.Styles.Add("styRealTimeBack")

            objWhiteBack.ForeColor = Color.Red
            objWhiteBack.BackColor = Color.White

            objBlackBack.ForeColor = Color.Black
            objWhiteBack.BackColor = Color.White

            objRedBack.ForeColor = Color.Red
            objBlackBackNew.ForeColor = Color.Black
            objBoldStyle.Font = objBoldFont
            objRedBold.Font = objBoldFont
            objRedBold.ForeColor = Color.Red

            objRealTimeBack.BackColor = Color.LightSkyBlue


            With GridInfo
                .Cols(1).Item(0) = p_clsClient.Branch
                .Cols(1).Item(1) = p_clsClient.POA
                ' Only whether a PAN exists is shown, never the number itself. Empty text gives a
                ' red 'No PAN'.
                If p_clsClient.PAN = "" Then
                    .Cols(1).Item(2) = "No PAN"
                    .SetCellStyle(2, 1, objWhiteBack)
                Else
                    .Cols(1).Item(2) = "PAN Available"
                    .SetCellStyle(2, 1, objBlackBack)
                End If
                .Cols(1).Item(3) = p_clsClient.OpenDT
                .Cols(1).Item(4) = FormatNumber(p_clsClient.NBFCDebit, 0, TriState.False, TriState.True)
                .Cols(1).Item(5) = FormatNumber(p_clsClient.CombinedDebit, 0, TriState.False, TriState.True)
                .Cols(1).Item(6) = FormatNumber(p_clsClient.Undlv, 0, TriState.False, TriState.True)
                .Cols(1).Item(7) = FormatNumber(p_clsClient.ND, 0, TriState.False, TriState.True)
                .Cols(1).Item(8) = FormatNumber(p_clsClient.M2M, 0, TriState.False, TriState.True)

                ' A non-empty cheque date whose third character is not '/' is read as yyyyMMdd and
                ' rearranged to dd/MM/yyyy from characters 7-8, 5-6 and 1-4. A date more than 5
                ' days before now shows the amount red on white, while a recent date or one that
                ' fails to parse shows it black. An empty or already slashed date shows the
                ' formatted amount in black.
                If p_clsClient.UnclChqDT.Trim() <> "" And Mid(p_clsClient.UnclChqDT.Trim(), 3, 1) <> "/" Then
                    Dim sUnclChqDate As String = Mid(p_clsClient.UnclChqDT.Trim(), 7, 2) + "/" + Mid(p_clsClient.UnclChqDT.Trim(), 5, 2) + "/" + Mid(p_clsClient.UnclChqDT.Trim(), 1, 4)
                    Try
                        If DateDiff(DateInterval.Day, DateTime.ParseExact(sUnclChqDate, "dd/MM/yyyy", Globalization.CultureInfo.InvariantCulture), Now) > 5 Then
                            .Cols(1).Item(9) = p_clsClient.UnclChq
                            .SetCellStyle(9, 1, objWhiteBack)
                        Else
                            .Cols(1).Item(9) = p_clsClient.UnclChq
                            .SetCellStyle(9, 1, objBlackBack)
                        End If
                    Catch
                        .Cols(1).Item(9) = p_clsClient.UnclChq
                        .SetCellStyle(9, 1, objBlackBack)
                    End Try
                Else
                    .Cols(1).Item(9) = FormatNumber(p_clsClient.UnclChq, 0, TriState.False, TriState.True)
                    .SetCellStyle(9, 1, objBlackBack)
                End If

                .Cols(1).Item(10) = FormatNumber(p_clsClient.Span, 0, TriState.False, TriState.True)
                .Cols(1).Item(11) = p_clsClient.VarCvrPer
                .Cols(1).Item(13) = p_clsClient.Category.Trim
                .Cols(1).Item(14) = p_clsClient.Rank
                .Cols(1).Item(15) = p_clsClient.Product
            End With
            lbCashLmtStatus.Text = "CASH :-" & p_clsClient.CashTrdLimit
            lbFNOLmtStatus.Text = "FAO :-" & p_clsClient.FNOTrdLimit

            ' Running totals over the cash scrips. Each starts at 0, so an empty list gives zeros.
            ' dblZGHV and dblUNCLCHQ feed the BOD column, and the CalculateData sums feed the
            ' real-time column.
            Dim dblZGHV, dblALB, dblAGHV, dblGHV, dblAHV, dblTHV, dblZHV, dblUNCLCHQ, dblSpan, dblSellVal, dblBuyVal As Double
            dblZGHV = 0
            dblUNCLCHQ = 0
            dblALB = 0
            dblGHV = 0
            dblTHV = 0
            dblAHV = 0
            dblAGHV = 0
            dblZHV = 0
            dblBuyVal = 0
            dblSellVal = 0
            dblSpan = 0
            Dim i As Integer
            Dim objHVCalc As New CalculateData
            ' Cash Here

            With GridCash
                .Cols.Count = 14
                ' Dropping to the header row first discards the previous client's rows, so the
                ' rows recreated for this client start empty. The extra row at index Count + 1 is
                ' the total row.
                .Rows.Count = 1
                .Rows.Count = p_clsClient.CashScripts.Count + 2
                Dim dblTotalM2MPL As Double
                dblTotalM2MPL = 0

                For i = 1 To p_clsClient.CashScripts.Count
                    Dim objStyle As CellStyle
                    ' Haircuts of exactly 25, 35 or 50 percent after CInt rounding show in black,
                    ' and any other value in red, e.g. 40 is red.
                    If CInt(p_clsClient.CashScripts.Item(i - 1).HairCut) = 25 Or CInt(p_clsClient.CashScripts.Item(i - 1).HairCut) = 35 Or CInt(p_clsClient.CashScripts.Item(i - 1).HairCut) = 50 Then
                        objStyle = objBlackBackNew
                    Else
                        objStyle = objRedBack
                    End If

                    .Rows.Item(i).Item(0) = i
                    .Rows.Item(i).Item(1) = p_clsClient.CashScripts(i - 1).ScripName
                    .Rows.Item(i).Item(2) = p_clsClient.CashScripts(i - 1).TotalQty
                    .Rows.Item(i).Item(3) = Format(CType(p_clsClient.CashScripts(i - 1).ClosingPrice, Double), "######0.00")
                    .Rows.Item(i).Item(4) = FormatNumber(p_clsClient.CashScripts(i - 1).TotalValue, 0, TriState.False, TriState.True)
                    .Rows.Item(i).Item(5) = p_clsClient.CashScripts(i - 1).HairCut
                    .Rows.Item(i).Item(6) = FormatNumber(p_clsClient.CashScripts(i - 1).AdjVal, 0, TriState.False, TriState.True)
                    .SetCellStyle(i, 0, objStyle)
                    .SetCellStyle(i, 1, objStyle)
                    .SetCellStyle(i, 2, objStyle)
                    .SetCellStyle(i, 3, objStyle)
                    .SetCellStyle(i, 4, objStyle)
                    .SetCellStyle(i, 5, objStyle)
                    .SetCellStyle(i, 6, objStyle)

                    ' Only categories A to E add their start-of-day value to dblZGHV. The total
                    ' cell then adds the client's ZHV, e.g. 300000 across A to E plus a ZHV of
                    ' 50000 shows 350000.
                    If p_clsClient.CashScripts(i - 1).WireCat = "A" Or p_clsClient.CashScripts(i - 1).WireCat = "B" Or p_clsClient.CashScripts(i - 1).WireCat = "C" Or p_clsClient.CashScripts(i - 1).WireCat = "D" Or p_clsClient.CashScripts(i - 1).WireCat = "E" Then
                        dblZGHV += p_clsClient.CashScripts(i - 1).TotalValue
                    End If
                    ' dblUNCLCHQ sums each scrip's adjusted value here. It becomes the ADJ VAL
                    ' total and the BOD figure in the AHV row.
                    dblUNCLCHQ += p_clsClient.CashScripts(i - 1).AdjVal
                    .Rows.Item(i).Item(7) = p_clsClient.CashScripts(i - 1).BuyQty
                    .Rows.Item(i).Item(8) = Format(CType(p_clsClient.CashScripts(i - 1).BuyAvgPrice, Double), "######0.00")
                    .Rows.Item(i).Item(9) = p_clsClient.CashScripts(i - 1).SellQty
                    .Rows.Item(i).Item(10) = Format(CType(p_clsClient.CashScripts(i - 1).SellAvgPrice, Double), "######0.00")
                    .Rows.Item(i).Item(11) = p_clsClient.CashScripts(i - 1).RealTimeQty
                    .Rows.Item(i).Item(12) = Format(CType(p_clsClient.CashScripts(i - 1).MktPrice, Double), "######0.00")
                    .Rows.Item(i).Item(13) = Format(CType(p_clsClient.CashScripts(i - 1).M2MPL, Double), "######0.00")
                    dblTotalM2MPL = dblTotalM2MPL + p_clsClient.CashScripts(i - 1).M2MPL
                    .SetCellStyle(i, 7, objRealTimeBack)
                    .SetCellStyle(i, 8, objRealTimeBack)
                    .SetCellStyle(i, 9, objRealTimeBack)
                    .SetCellStyle(i, 10, objRealTimeBack)
                    .SetCellStyle(i, 11, objRealTimeBack)
                    .SetCellStyle(i, 12, objRealTimeBack)
                    .SetCellStyle(i, 13, objRealTimeBack)

                    ' Today's buy and sell values are quantity times average price, e.g. 20 at 55
                    ' adds 1100. They end up in lbBuyVal and lbSellVal.
                    dblBuyVal += p_clsClient.CashScripts(i - 1).BuyQty * p_clsClient.CashScripts(i - 1).BuyAvgPrice
                    dblSellVal += p_clsClient.CashScripts(i - 1).SellQty * p_clsClient.CashScripts(i - 1).SellAvgPrice
                    ' Each CalculateData result is summed scrip by scrip from the scrip's trades
                    ' and segment code 'C'. Every one except ALB also gets the start-of-day
                    ' quantity and market price, GHV, AGHV, ZHV and AHV also get the category, and
                    ' AHV also gets the haircut percentage.
                    dblALB += objHVCalc.CalcRTALB(p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, "C")
                    dblGHV += objHVCalc.CalcRtGHV(p_clsClient.CashScripts(i - 1).TotalQty, p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, p_clsClient.CashScripts(i - 1).MktPrice, "C", p_clsClient.CashScripts.Item(i - 1).WireCat)
                    dblAGHV += objHVCalc.CalcRtAGHV(p_clsClient.CashScripts(i - 1).TotalQty, p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, p_clsClient.CashScripts(i - 1).MktPrice, "C", p_clsClient.CashScripts.Item(i - 1).WireCat)
                    dblZHV += objHVCalc.CalcRtZHV(p_clsClient.CashScripts(i - 1).TotalQty, p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, p_clsClient.CashScripts(i - 1).MktPrice, "C", p_clsClient.CashScripts.Item(i - 1).WireCat)
                    dblTHV += objHVCalc.CalcRtTHV(p_clsClient.CashScripts(i - 1).TotalQty, p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, p_clsClient.CashScripts(i - 1).MktPrice, "C")
                    dblAHV += objHVCalc.CalcRtAHV(p_clsClient.CashScripts(i - 1).TotalQty, p_clsClient.CashScripts(i - 1).BuyQty, p_clsClient.CashScripts(i - 1).BuyAvgPrice, p_clsClient.CashScripts(i - 1).SellQty, p_clsClient.CashScripts(i - 1).SellAvgPrice, p_clsClient.CashScripts(i - 1).MktPrice, "C", p_clsClient.CashScripts.Item(i - 1).WireCat, p_clsClient.CashScripts.Item(i - 1).HairCut)
                Next

                ' The total row puts 'Total' under CLS PRICE, and its TOT VALUE, ADJ VAL and MtmPL
                ' cells carry the sums computed above.
                .SetCellStyle(p_clsClient.CashScripts.Count + 1, 3, objBoldStyle)
                .SetCellStyle(p_clsClient.CashScripts.Count + 1, 4, objBoldStyle)
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(0) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(1) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(2) = ""

                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(5) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(7) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(8) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(9) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(10) = ""
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(3) = "Total"
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(4) = FormatNumber(p_clsClient.ZHV + dblZGHV, 0, TriState.False, TriState.True)
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(6) = FormatNumber(dblUNCLCHQ, 0, TriState.False, TriState.True)
                .Rows.Item(p_clsClient.CashScripts.Count + 1).Item(13) = FormatNumber(dblTotalM2MPL, 0, TriState.False, TriState.True)
            End With

            ' F&O 
            With GridFNO
                .Cols.Count = 13
                .Rows.Count = 1
                ' Same reset as the cash grid: the header row alone, then one row per position
                ' plus a total row.
                .Rows.Count = p_clsClient.FNOScripts.Count + 2
                Dim dblM2MPL As Double
                dblM2MPL = 0
                For i = 1 To p_clsClient.FNOScripts.Count
                    .Rows.Item(i).Item(0) = i
                    .Rows.Item(i).Item(1) = p_clsClient.FNOScripts(i - 1).Symbol
                    .Rows.Item(i).Item(2) = p_clsClient.FNOScripts(i - 1).CallPut
                    .Rows.Item(i).Item(3) = p_clsClient.FNOScripts(i - 1).ExpiryDate
                    .Rows.Item(i).Item(4) = p_clsClient.FNOScripts(i - 1).StrikePrice
                    .Rows.Item(i).Item(5) = p_clsClient.FNOScripts(i - 1).Buy
                    .Rows.Item(i).Item(6) = p_clsClient.FNOScripts(i - 1).Sell
                    .Rows.Item(i).Item(7) = p_clsClient.FNOScripts(i - 1).Net
                    .Rows.Item(i).Item(8) = Format(CType(p_clsClient.FNOScripts(i - 1).AvgRate, Double), "######0.00")
                    .Rows.Item(i).Item(9) = Format(CType(p_clsClient.FNOScripts(i - 1).LastPrice, Double), "######0.00")
                    ' Position value is net quantity times last price, e.g. net -50 at 120 gives
                    ' -6000. The same product is summed for the VALUE total.
                    .Rows.Item(i).Item(10) = FormatNumber(p_clsClient.FNOScripts(i - 1).Net * p_clsClient.FNOScripts(i - 1).LastPrice, 0, TriState.False, TriState.True)
                    .Rows.Item(i).Item(11) = p_clsClient.FNOScripts(i - 1).Margin
                    .Rows.Item(i).Item(12) = 0

                    dblM2MPL = dblM2MPL + (p_clsClient.FNOScripts(i - 1).Net * p_clsClient.FNOScripts(i - 1).LastPrice)

                Next
                .SetCellStyle(p_clsClient.FNOScripts.Count + 1, 1, objBoldStyle)
                .SetCellStyle(p_clsClient.FNOScripts.Count + 1, 10, objBoldStyle)
                .Rows.Item(p_clsClient.FNOScripts.Count + 1).Item(1) = "Total"
                ' Columns 2 to 9 of the total row are blanked. 'Total' sits in column 1 and the
                ' sum in column 10.
                For i = 2 To 9
                    .Rows.Item(p_clsClient.FNOScripts.Count + 1).Item(i) = ""
                Next
                .Rows.Item(p_clsClient.FNOScripts.Count + 1).Item(10) = FormatNumber(dblM2MPL, 0, TriState.False, TriState.True)
            End With

            ' Undlv
            With GridUndlv
                .Cols.Count = 8
                .Rows.Count = 1
                .Rows.Count = p_clsClient.UndlvScripts.Count + 2
                Dim dblUndlvVal, dblUnAdjUndlvVal As Double
                dblUndlvVal = 0
                dblUnAdjUndlvVal = 0
                ' Rows are written column-first with Cols(c).Item(row). Value and UnAdjValue are
                ' both summed for the total row.
                For i = 1 To p_clsClient.UndlvScripts.Count
                    .Cols.Item(0).Item(i) = i
                    .Cols.Item(1).Item(i) = p_clsClient.UndlvScripts(i - 1).ScripName
                    .Cols.Item(2).Item(i) = p_clsClient.UndlvScripts(i - 1).UndlvQty
                    .Cols.Item(3).Item(i) = p_clsClient.UndlvScripts(i - 1).ExpQty
                    .Cols.Item(4).Item(i) = 0
                    .Cols.Item(5).Item(i) = Format(CType(p_clsClient.UndlvScripts(i - 1).ClosingPrice, Double), "######0.00")
                    .Cols.Item(6).Item(i) = FormatNumber(p_clsClient.UndlvScripts(i - 1).Value, 0, TriState.False, TriState.True)
                    .Cols.Item(7).Item(i) = FormatNumber(p_clsClient.UndlvScripts(i - 1).UnAdjValue, 0, TriState.False, TriState.True)
                    dblUndlvVal = dblUndlvVal + p_clsClient.UndlvScripts(i - 1).Value
                    dblUnAdjUndlvVal = dblUnAdjUndlvVal + p_clsClient.UndlvScripts(i - 1).UnAdjValue
                Next

                .SetCellStyle(p_clsClient.UndlvScripts.Count + 1, 1, objBoldStyle)
                .SetCellStyle(p_clsClient.UndlvScripts.Count + 1, 6, objBoldStyle)
                .SetCellStyle(p_clsClient.UndlvScripts.Count + 1, 7, objBoldStyle)

                .Cols.Item(1).Item(p_clsClient.UndlvScripts.Count + 1) = "Total"
                .Cols.Item(2).Item(p_clsClient.UndlvScripts.Count + 1) = ""
                .Cols.Item(3).Item(p_clsClient.UndlvScripts.Count + 1) = ""
                .Cols.Item(4).Item(p_clsClient.UndlvScripts.Count + 1) = ""
                .Cols.Item(5).Item(p_clsClient.UndlvScripts.Count + 1) = ""
                .Cols.Item(6).Item(p_clsClient.UndlvScripts.Count + 1) = FormatNumber(dblUndlvVal, 0, TriState.False, TriState.True)
                .Cols.Item(7).Item(p_clsClient.UndlvScripts.Count + 1) = FormatNumber(dblUnAdjUndlvVal, 0, TriState.False, TriState.True)
            End With
            ' Realtime
            With GridRealTime
                .Cols.Count = 3
                .Rows.Count = 11

                Dim dblMtMPL As Double
                Dim dblTotalMtMPL As Double
                dblTotalMtMPL = 0
                dblMtMPL = 0

                ' Column 1 is the start-of-day view: the client's ALB, dblZGHV as GHV, AGHV and
                ' ZHV from the profile, dblUNCLCHQ in the AHV row, and ZHV + dblZGHV as THV.
                .Cols(1).Item(1) = FormatNumber(p_clsClient.ALB, 2, TriState.False, TriState.True)
                .Cols.Item(1).Item(2) = FormatNumber(dblZGHV, 2, TriState.False, TriState.True)
                .Cols.Item(1).Item(3) = FormatNumber(p_clsClient.AGHV, 2, TriState.False, TriState.True)
                .Cols.Item(1).Item(4) = FormatNumber(p_clsClient.ZHV, 2, TriState.False, TriState.True)
                .Cols.Item(1).Item(5) = FormatNumber(dblUNCLCHQ, 2, TriState.False, TriState.True)
                .Cols.Item(1).Item(6) = FormatNumber(p_clsClient.ZHV + dblZGHV, 2, TriState.False, TriState.True)
                ' A positive ALB is a credit, and all three cover rows then just say CREDIT.
                ' Otherwise cover is (base + ALB) / base * 100, e.g. base 100000 and ALB -20000
                ' give 80.00. A zero base shows 0 instead.
                If p_clsClient.ALB > 0 Then
                    .Cols.Item(1).Item(7) = "CREDIT"
                    .Cols.Item(1).Item(8) = "CREDIT"
                    .Cols.Item(1).Item(9) = "CREDIT"
                Else
                    .Cols.Item(1).Item(7) = FormatNumber(IIf(dblZGHV = 0, 0, ((dblZGHV + p_clsClient.ALB) / dblZGHV) * 100), 2, TriState.False, TriState.True)
                    .Cols.Item(1).Item(8) = FormatNumber(IIf(p_clsClient.AGHV = 0, 0, ((p_clsClient.AGHV + p_clsClient.ALB) / p_clsClient.AGHV) * 100), 2, TriState.False, TriState.True)
                    .Cols.Item(1).Item(9) = FormatNumber(IIf(dblUNCLCHQ = 0, 0, ((dblUNCLCHQ + p_clsClient.ALB) / dblUNCLCHQ) * 100), 2, TriState.False, TriState.True)
                End If
                .Cols.Item(1).Item(10) = FormatNumber(p_clsClient.Networth, 2, TriState.False, TriState.True)

                ' The real-time ALB is the start-of-day ALB plus the per-scrip CalcRTALB sum. This
                ' value, not the BOD ALB, decides CREDIT in column 2.
                dblALB += p_clsClient.ALB
                .Cols.Item(2).Item(1) = FormatNumber(dblALB, 2, TriState.False, TriState.True)
                .Cols.Item(2).Item(2) = FormatNumber(dblGHV, 2, TriState.False, TriState.True)
                .Cols.Item(2).Item(3) = FormatNumber(dblAGHV, 2, TriState.False, TriState.True)
                .Cols.Item(2).Item(4) = FormatNumber(dblZHV, 2, TriState.False, TriState.True)
                .Cols.Item(2).Item(5) = FormatNumber(dblAHV, 2, TriState.False, TriState.True)
                .Cols.Item(2).Item(6) = FormatNumber(dblTHV, 2, TriState.False, TriState.True)
                If dblALB > 0 Then
                    .Cols.Item(2).Item(7) = "CREDIT"
                    .Cols.Item(2).Item(8) = "CREDIT"
                    .Cols.Item(2).Item(9) = "CREDIT"
                Else
                    .Cols.Item(2).Item(7) = FormatNumber(IIf(dblGHV = 0, 0, ((dblGHV + dblALB) / dblGHV) * 100), 2, TriState.False, TriState.True)
                    .Cols.Item(2).Item(8) = FormatNumber(IIf(dblAGHV = 0, 0, ((dblAGHV + dblALB) / dblAGHV) * 100), 2, TriState.False, TriState.True)
                    .Cols.Item(2).Item(9) = FormatNumber(IIf(dblAHV = 0, 0, ((dblAHV + dblALB) / dblAHV) * 100), 2, TriState.False, TriState.True)
                End If
                ' Real-time networth is real-time GHV plus real-time ALB plus the profile's SPAN.
                .Cols.Item(2).Item(10) = FormatNumber(dblGHV + dblALB + p_clsClient.Span, 2, TriState.False, TriState.True)
                lbBuyVal.Text = "Buy Value for Today: " & FormatNumber(dblBuyVal, 2, TriState.False, TriState.True)
                lbSellVal.Text = "Sell Value for Today: " & FormatNumber(dblSellVal, 2, TriState.False, TriState.True)
            End With

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the client-details web page for this employee. The ID is wrapped between fixed markers
    ''' together with a '|' and the current hour stamp, Base64-encoded by Encode64 and passed as the
    ''' Userid query value, so the value changes every hour.
    ''' </summary>
    Private Sub lnkLbWire_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkLbWire.LinkClicked
        Try

            Dim strToEncode As String = "<TOKEN_PREFIX>" & gEmpId & "|" & System.DateTime.Now.ToString("yyyy-MM-dd-HH") & "<TOKEN_SUFFIX>"
            ' The address starts with a space, which separates it from the program path that
            ' OpenSeparateWebPage prepends. On the Process.Start path the address is trimmed
            ' instead.
            OpenSeparateWebPage(" http://wireinfo.example/wireinfo/DefaultClient_details.aspx?Userid=" & Encode64(strToEncode))
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens sURL in the program registered for html files. It reads the default value of
    ''' HKEY_CLASSES_ROOT\htmlfile\shell\open\command and takes the quoted program path at its
    ''' start.
    ''' </summary>
    Private Sub OpenSeparateWebPage(ByVal sURL As String)
        Try
            Dim strIntExpLoc As String
            Dim objRegKey As RegistryKey
            Dim sKey As String
            sKey = "htmlfile\shell\open\command"
            strIntExpLoc = sKey.Substring(0, 1)
            ' The key is opened read-only.
            objRegKey = Registry.ClassesRoot.OpenSubKey(sKey, False)
            ' With no browser registered for html files, the address goes to the system's own
            ' handler, as the terminal opens its other outside pages.
            If objRegKey Is Nothing Then
                Process.Start(sURL.Trim)
                Exit Sub
            End If
            strIntExpLoc = CType(objRegKey.GetValue(Nothing, Nothing), String)
            objRegKey.Close()
            ' Takes the command to begin with a quoted path, e.g. "C:\Apps\browser.exe" %1:
            ' dropping the first character and cutting at the next quote leaves
            ' C:\Apps\browser.exe. With no second quote, IndexOf returns -1, Substring throws and
            ' the message box shows the error.
            strIntExpLoc = strIntExpLoc.Substring(1, strIntExpLoc.Length - 1)
            strIntExpLoc = strIntExpLoc.Substring(0, strIntExpLoc.IndexOf(""""))
            ' Program path and space-led address run as one command line, with the browser window
            ' getting focus.
            Shell(strIntExpLoc & sURL, AppWinStyle.NormalFocus)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Base64-encodes Text with the standard alphabet, one character per byte via Asc. Each group
    ''' of three characters becomes a 24-bit number, which is split into four 6-bit indices into the
    ''' alphabet. The function returns Object, and on empty text nothing is appended, so it returns
    ''' Nothing.
    ''' </summary>
    Public Function Encode64(ByVal Text As String)
        Dim ThreeBytes, ch

        For ch = 1 To (Len(Text) \ 3) * 3 Step 3
            ' Three characters make one number, e.g. 'Man' = 77*65536 + 97*256 + 110 = 5071214.
            ' Its 6-bit groups 19, 22, 5 and 46 pick 'TWFu'.
            ThreeBytes = Asc(Mid$(Text, ch, 1)) * 256 * 256 + Asc(Mid$(Text, ch + 1, 1)) * 256 + Asc(Mid$(Text, ch + 2, 1))
            Encode64 = Encode64 & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ThreeBytes \ (2 ^ 18) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &H3F000) \ (2 ^ 12) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &HFC0) \ (2 ^ 6) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &H3F) + 1, 1)
        Next
        ' After the loop, ch points at the first leftover character. One leftover yields two
        ' output characters and two leftovers yield three. No '=' padding is appended, so the
        ' result length is not always a multiple of four.
        Select Case Len(Text) Mod 3
            Case 1
                ThreeBytes = Asc(Mid$(Text, ch, 1)) * 256 * 256
                Encode64 = Encode64 & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ThreeBytes \ (2 ^ 18) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &H3F000) \ (2 ^ 12) + 1, 1)
            Case 2
                ThreeBytes = Asc(Mid$(Text, ch, 1)) * 256 * 256 + Asc(Mid$(Text, ch + 1, 1)) * 256
                Encode64 = Encode64 & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", ThreeBytes \ (2 ^ 18) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &H3F000) \ (2 ^ 12) + 1, 1) & Mid$("ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/", (ThreeBytes And &HFC0) \ (2 ^ 6) + 1, 1)
        End Select
    End Function

    ''' <summary>
    ''' Fills GridRequest from a request string with three separator levels: '|||' between records,
    ''' '||' between lines of a record and '|' between the cells of a line. Each line adds a grid
    ''' row; the first line of a record is styled bold aqua and the second plain aqua. An empty
    ''' string returns before the grid is touched.
    ''' </summary>
    Private Sub PopulateRequests(ByVal pReqStr As String)
        Try
            Dim strArr1(), strArr2(), strArr3() As String
            Dim objBoldFont As New Font("Verdhana", "7", FontStyle.Bold, GraphicsUnit.Point)
            Dim objFont As New Font("Verdhana", "7", FontStyle.Bold, GraphicsUnit.Point)
            Dim objAquaBack, objBoldStyle, objAquaBold As CellStyle
            Dim iCounter, iMainCounter, jCounter As Integer
            objAquaBack = GridInfo.Styles.Add("styAqua")
            objBoldStyle = GridInfo.Styles.Add("styBold")
            objAquaBold = GridInfo.Styles.Add("styAquaBold")
            objAquaBack.BackColor = Color.Aqua
            objBoldStyle.Font = objBoldFont
            objAquaBold.Font = objFont
            objAquaBold.BackColor = Color.Aqua

            If pReqStr = "" Then
                Exit Sub
            End If

            With GridRequest
                .Clear()
                .Rows.Count = 2
                .Cols.Count = 10
                .Rows.Fixed = 1
                .Cols(0).Width = 100
                .Cols(1).Width = 35
                .Cols(2).Width = 150
                .Cols(3).Width = 100
                .Cols(4).Width = 100
                .Cols(5).Width = 100
                .Cols(6).Width = 100
                .Cols(7).Width = 100


            End With

            'Split For RowWise Records
            strArr1 = Split(pReqStr, "|||")

            ' The first and last '|||' segments are skipped: 'x|||b||c|d|||y' splits into three
            ' parts, so only 'b||c|d' is read. With fewer than three segments nothing is added.
            For iMainCounter = 1 To UBound(strArr1) - 1

                'Split For Col Wise Records
                strArr2 = Split(strArr1(iMainCounter), "||")

                For iCounter = 0 To UBound(strArr2)

                    ' Each line grows the grid by one row before writing at Count - 3, so writes
                    ' lag two rows behind the count. Starting from 2 rows, the first line goes to
                    ' row 0 (the fixed row) and the next to row 1, leaving two empty rows at the
                    ' end.
                    GridRequest.Rows.Count = GridRequest.Rows.Count + 1
                    strArr3 = Split(strArr2(iCounter), "|")
                    If UBound(strArr3) = 0 Then
                        GridRequest.Rows.Item(GridRequest.Rows.Count - 3).Item(0) = strArr3(0)
                    End If

                    If iCounter = 0 Then
                        With GridRequest
                            .SetCellStyle(GridRequest.Rows.Count - 3, 0, objAquaBold)
                        End With
                    End If

                    If iCounter = 1 Then
                        With GridRequest
                            For jCounter = 0 To UBound(strArr3)
                                ' The styling covers only the cells the line actually has, e.g.
                                ' 'c|d' colours columns 0 and 1.
                                .SetCellStyle(GridRequest.Rows.Count - 3, jCounter, objAquaBack)
                            Next
                        End With
                    End If
                    'Fill values of that Particular column record in the Grid
                    For jCounter = 0 To UBound(strArr3)
                        GridRequest.Rows.Item(GridRequest.Rows.Count - 3).Item(jCounter) = strArr3(jCounter)
                    Next
                Next
            Next

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lays out GridConact afresh and writes the ten contact fields. It fetches nothing; the tab
    ''' handler fills p_clsClient first.
    ''' </summary>
    Private Sub ShowClientContactInformation(ByVal p_clsClient As ClsClient)
        Try
            With GridConact
                .Clear()
                .Refresh()
                .Cols.Count = 2
                .Rows.Count = 10
                .Cols.Item(0).Width = 150
                .Cols.Item(1).Width = 400
                .Cols.Item(1).TextAlign = TextAlignEnum.LeftCenter
                .Rows.Item(0).Item(0) = "Name"
                .Rows.Item(1).Item(0) = "Add1"
                .Rows.Item(2).Item(0) = "Add2"
                .Rows.Item(3).Item(0) = "Add3"
                .Rows.Item(4).Item(0) = "Tel1"
                .Rows.Item(5).Item(0) = "Tel2"
                .Rows.Item(6).Item(0) = "Fax"
                .Rows.Item(7).Item(0) = "Mobile"
                .Rows.Item(8).Item(0) = "Email"
                .Rows.Item(9).Item(0) = "DpDetails"
                .Rows.Item(0).Item(1) = p_clsClient.Name
                .Rows.Item(1).Item(1) = p_clsClient.Add1
                .Rows.Item(2).Item(1) = p_clsClient.Add2
                .Rows.Item(3).Item(1) = p_clsClient.Add3
                .Rows.Item(4).Item(1) = p_clsClient.Tel1
                .Rows.Item(5).Item(1) = p_clsClient.Tel2
                .Rows.Item(6).Item(1) = p_clsClient.Fax
                .Rows.Item(7).Item(1) = p_clsClient.Mobile
                .Rows.Item(8).Item(1) = p_clsClient.Email
                .Rows.Item(9).Item(1) = p_clsClient.DpDetails
            End With

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Lays out GridBrokInfo afresh and writes the twelve charge and brokerage rates already stored
    ''' on p_clsClient.
    ''' </summary>
    Private Sub ShowClientBrokrageInformation(ByVal p_clsClient As ClsClient)
        Try
            With GridBrokInfo
                .Clear()
                .Refresh()
                .Cols.Count = 2
                .Rows.Count = 12
                .Cols.Item(0).Width = 200
                .Cols.Item(1).Width = 150
                .Rows.Item(0).Item(0) = "InterSettelement Charges"
                .Rows.Item(1).Item(0) = "Funding Charges"
                .Rows.Item(2).Item(0) = "Bse_Trd"
                .Rows.Item(3).Item(0) = "Bse_Dlv"
                .Rows.Item(4).Item(0) = "Bse_Trd_Min"
                .Rows.Item(5).Item(0) = "Bse_Dlv_Min"
                .Rows.Item(6).Item(0) = "Nse_Trd"
                .Rows.Item(7).Item(0) = "Nse_Dlv"
                .Rows.Item(8).Item(0) = "Nse_Trd_Min"
                .Rows.Item(9).Item(0) = "Nse_Dlv_Min"
                .Rows.Item(10).Item(0) = "FaoBrkg_IFBuy"
                .Rows.Item(11).Item(0) = "FaoBrkg_IFSell"
                .Rows.Item(0).Item(1) = p_clsClient.InterSettChrg
                .Rows.Item(1).Item(1) = p_clsClient.FundChrg
                .Rows.Item(2).Item(1) = p_clsClient.BSE_Trd
                .Rows.Item(3).Item(1) = p_clsClient.BSE_Dlv
                .Rows.Item(4).Item(1) = p_clsClient.BSE_Trd_Min
                .Rows.Item(5).Item(1) = p_clsClient.BSE_Dlv_Min
                .Rows.Item(6).Item(1) = p_clsClient.NSE_Trd
                .Rows.Item(7).Item(1) = p_clsClient.NSE_Dlv
                .Rows.Item(8).Item(1) = p_clsClient.NSE_Trd_Min
                .Rows.Item(9).Item(1) = p_clsClient.NSE_Dlv_Min
                .Rows.Item(10).Item(1) = p_clsClient.FAOBRKG_Buy
                .Rows.Item(11).Item(1) = p_clsClient.FAOBRKG_Sell

            End With
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try



    End Sub

    ''' <summary>
    ''' Fetches today's cash trades again for the code in the text box, rebuilds CashScripts and
    ''' repaints everything. If the call returns no dataset or no rows, the previous cash list is
    ''' kept rather than cleared.
    ''' </summary>
    Private Sub ShowRealTimeData(ByVal p_clsClient As ClsClient)
        Try
            Dim iRetVal As Integer
            DsTradesRT = DecompressDataSet(wserWire.WIRERealTime(txtClientCode.Text.Trim), iRetVal)
            If Not DsTradesRT Is Nothing Then
                If DsTradesRT.Tables(0).Rows.Count > 0 Then
                    p_clsClient.CashScripts.Clear()
                    For i As Integer = 0 To DsTradesRT.Tables(0).Rows.Count - 1
                        Dim oCash As New ClsCashHold

                        oCash.ScripName = CType(DsTradesRT.Tables(0).Rows(i).Item("ScripName"), String)
                        oCash.WireCat = CType(DsTradesRT.Tables(0).Rows(i).Item("wirecat"), String)
                        oCash.TotalQty = CType(DsTradesRT.Tables(0).Rows(i).Item("BoDQty"), Double)
                        oCash.ClosingPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("PreviousClose"), Double)
                        oCash.TotalValue = CType(DsTradesRT.Tables(0).Rows(i).Item("TotalVal"), Double)
                        oCash.HairCut = CType(DsTradesRT.Tables(0).Rows(i).Item("Wi_HairCutVal") * 100, Double)
                        oCash.AdjVal = CType(DsTradesRT.Tables(0).Rows(i).Item("ADJVal"), Double)
                        oCash.BuyQty = CType(DsTradesRT.Tables(0).Rows(i).Item("buyqty"), Double)
                        oCash.BuyAvgPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("BAP"), Double)
                        oCash.SellQty = CType(DsTradesRT.Tables(0).Rows(i).Item("sellqty"), Double)
                        oCash.SellAvgPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("SAP"), Double)
                        oCash.MktPrice = CType(DsTradesRT.Tables(0).Rows(i).Item("LASTRATE"), Double)
                        oCash.RealTimeQty = CType(DsTradesRT.Tables(0).Rows(i).Item("BoDQty") + DsTradesRT.Tables(0).Rows(i).Item("buyqty") - DsTradesRT.Tables(0).Rows(i).Item("sELLqty"), Double)
                        Dim dblMtMPL As Double
                        ' Same three-case mark-to-market rule as in btnShow_Click. The two copies
                        ' must agree for cached and fresh lookups to show the same P/L.
                        If DsTradesRT.Tables(0).Rows(i).Item("LASTRATE") = 0 Then
                            dblMtMPL = 0
                        ElseIf (oCash.BuyQty >= oCash.SellQty) Then
                            dblMtMPL = ((oCash.TotalQty + oCash.BuyQty - oCash.SellQty) * oCash.MktPrice) - ((((oCash.BuyQty - oCash.SellQty) * oCash.BuyAvgPrice) + (oCash.TotalQty * oCash.ClosingPrice)))
                        Else
                            If oCash.SellQty <= (oCash.BuyQty + oCash.TotalQty) Then
                                dblMtMPL = ((oCash.TotalQty - (oCash.SellQty - oCash.BuyQty)) * (oCash.MktPrice - oCash.ClosingPrice))
                            Else
                                dblMtMPL = ((oCash.SellQty - oCash.BuyQty - oCash.TotalQty) * (oCash.SellAvgPrice - oCash.ClosingPrice))
                            End If
                        End If
                        oCash.M2MPL = dblMtMPL
                        p_clsClient.CashScripts.Add(oCash)
                    Next

                End If
            End If
            ' Repaints even when nothing new arrived, so the cached figures stay on screen.
            ShowClientInformation(p_clsClient)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Explains the row labels in column 0 of GridRealTime, whose rows match the labels set in
    ''' LoadGridInfo. Anywhere else the tip becomes empty.
    ''' </summary>
    Private Sub GridRealTime_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GridRealTime.MouseMove
        Dim sToolTip As String
        sToolTip = ""
        If GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 1 Then
            sToolTip = "Adjusted Ledger Balance"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 2 Then
            sToolTip = "Gross Holding Value: Includes A, B, C , D & E category scrips"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 3 Then
            sToolTip = "Adjusted Gross Holding Value: Includes A, B , C & E category scrips"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 4 Then
            sToolTip = "Z Category Holding Value"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 5 Then
            sToolTip = "Adjusted Holding Value: Haircut applied to A, B, C , D & E category scrips"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 6 Then
            sToolTip = "Total Holding Value: Includes all scrips"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 7 Then
            sToolTip = "GHV Cover%"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 8 Then
            sToolTip = "AGHV Cover%"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 9 Then
            sToolTip = "AHV Cover%"
        ElseIf GridRealTime.MouseCol = 0 And GridRealTime.MouseRow = 10 Then
            sToolTip = "Networth: ALB + GHV"
        End If

        ' The tip is replaced only when it changes, so moving within one cell does not reset it on
        ' every mouse event.
        If sToolTip <> ToolTip1.GetToolTip(GridRealTime) Then
            ToolTip1.SetToolTip(GridRealTime, sToolTip)
        End If
    End Sub

    ''' <summary>
    ''' Loads a tab's data when the tab is opened. Requests are fetched again on each visit after a
    ''' validity check. Brokerage and contact details need the password dialog first; they then come
    ''' from the cached ClsClient or, while its fields are still empty, from the server, and are
    ''' stored on it for later visits.
    ''' </summary>
    Private Sub TabCtrlHOLD_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabCtrlHOLD.SelectedIndexChanged
        If TabCtrlHOLD.SelectedTab.Name.ToUpper = "TabPgRequests".ToUpper Then
            ' The grid is cleared before the check, so an invalid code leaves no earlier requests
            ' showing.
            GridRequest.Clear()
            Try
                Dim bValid As Boolean
                bValid = wserWire.WIRECheckValidClient(gEmpId, txtClientCode.Text.Trim)
                If bValid = False Then
                    LoadGridInfo()
                    MsgBox("Invalid ClientCode ........")
                    Text = "WIRE:- Invalid ClientCode "
                    Me.Cursor = Cursors.Arrow
                    txtClientCode.SelectAll()
                    Exit Sub
                End If
                ' The reply string goes straight to PopulateRequests, which returns early on an
                ' empty one.
                PopulateRequests(wserWire.WIREGetAllRequests(gEmpId, txtClientCode.Text.Trim))
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        ElseIf TabCtrlHOLD.SelectedTab.Name.ToUpper = "tabpgBrokInfo".ToUpper Then
            GridBrokInfo.Clear()
            Try
                ' The password box is emptied so an earlier entry is not submitted again.
                ObjDiaSingle.txtPass.Text = ""
                ' DiaSingle answers No when no password is set, Cancel for a wrong one and Retry
                ' when the user backs out. Cancel and Retry both return to the first tab.
                Select Case ObjDiaSingle.ShowDialog()
                    Case Windows.Forms.DialogResult.No
                        MsgBox("This facility is not available.", MsgBoxStyle.Information)
                        Exit Sub
                    Case Windows.Forms.DialogResult.Cancel
                        MsgBox("Invalid password.Please use your TT login password.", MsgBoxStyle.Information)
                        TabCtrlHOLD.SelectTab(0)
                        Exit Sub
                    Case Windows.Forms.DialogResult.Retry
                        TabCtrlHOLD.SelectTab(0)
                        Exit Sub
                    Case Else
                        'The password enetred by the user was correct.
                        Dim i As Integer
                        ' Details are shown only for a client already fetched with Show. For a
                        ' code not in the cache, nothing happens.
                        i = ClientsCollection.IndexOf(Trim(txtClientCode.Text.Trim))
                        If i >= 0 Then
                            Dim objTempClient As ClsClient
                            objTempClient = CType(ClientsClsCollection.Item(i), ClsClient)
                            ' A non-zero InterSettChrg counts as already fetched, so a client
                            ' whose charge really is 0 is fetched again on every visit.
                            If objTempClient.InterSettChrg <> 0 Then
                                ShowClientBrokrageInformation(objTempClient)
                            Else
                                Dim bValid As Boolean
                                bValid = wserWire.WIRECheckValidClient(gEmpId, txtClientCode.Text.Trim)
                                If bValid = False Then
                                    LoadGridInfo()
                                    MsgBox("Invalid ClientCode ........")
                                    Text = "WIRE:- Invalid ClientCode "
                                    Me.Cursor = Cursors.Arrow
                                    txtClientCode.SelectAll()
                                    Exit Sub
                                End If

                                Dim stroutput As String
                                stroutput = wserWire.WIREBrokerageInfo(gEmpId, txtClientCode.Text.Trim)

                                Dim arr() As String
                                arr = stroutput.Split("|")
                                ' Fields 2 to 13 of the '|'-separated reply fill the twelve rates;
                                ' fields 0 and 1 are not used. A reply with no '|' leaves the grid
                                ' empty, and a shorter one raises an error that lands in the
                                ' catch.
                                If UBound(arr) > 0 Then
                                    objTempClient.InterSettChrg = CType(arr(2), Double)
                                    objTempClient.FundChrg = CType(arr(3), Double)
                                    objTempClient.BSE_Trd = CType(arr(4), Double)
                                    objTempClient.BSE_Dlv = CType(arr(5), Double)
                                    objTempClient.BSE_Trd_Min = CType(arr(6), Double)
                                    objTempClient.BSE_Dlv_Min = CType(arr(7), Double)
                                    objTempClient.NSE_Trd = CType(arr(8), Double)
                                    objTempClient.NSE_Dlv = CType(arr(9), Double)
                                    objTempClient.NSE_Trd_Min = CType(arr(10), Double)
                                    objTempClient.NSE_Dlv_Min = CType(arr(11), Double)
                                    objTempClient.FAOBRKG_Buy = CType(arr(12), Double)
                                    objTempClient.FAOBRKG_Sell = CType(arr(13), Double)

                                    ShowClientBrokrageInformation(objTempClient)
                                End If
                            End If
                        End If
                End Select

            Catch ex As Exception
                MsgBox(ex.ToString)
                Exit Sub
            End Try

        ElseIf TabCtrlHOLD.SelectedTab.Name.ToUpper = "TabPgContactInfo".ToUpper Then
            GridConact.Clear()
            Try
                ObjDiaSingle.txtPass.Text = ""
                Select Case ObjDiaSingle.ShowDialog()
                    Case Windows.Forms.DialogResult.No
                        MsgBox("This facility is not available.", MsgBoxStyle.Information)
                        Exit Sub
                    Case Windows.Forms.DialogResult.Cancel
                        MsgBox("Invalid password.Please use your TT login password.", MsgBoxStyle.Information)
                        TabCtrlHOLD.SelectTab(0)
                        Exit Sub
                    Case Windows.Forms.DialogResult.Retry
                        TabCtrlHOLD.SelectTab(0)
                        Exit Sub
                    Case Else
                        Dim i As Integer
                        i = ClientsCollection.IndexOf(Trim(txtClientCode.Text.Trim))
                        If i >= 0 Then
                            Dim objTempClient As ClsClient
                            objTempClient = CType(ClientsClsCollection.Item(i), ClsClient)
                            ' A non-empty Name counts as already fetched.
                            If objTempClient.Name <> "" Then
                                ShowClientContactInformation(objTempClient)
                            Else
                                Dim bValid As Boolean
                                bValid = wserWire.WIRECheckValidClient(gEmpId, txtClientCode.Text.Trim)
                                If bValid = False Then
                                    LoadGridInfo()
                                    MsgBox("Invalid ClientCode ........")
                                    Text = "WIRE:- Invalid ClientCode "
                                    Me.Cursor = Cursors.Arrow
                                    txtClientCode.SelectAll()
                                    Exit Sub
                                End If

                                Dim stroutput As String
                                stroutput = wserWire.WIREContactInfo(gEmpId, txtClientCode.Text.Trim)
                                Dim arr() As String
                                arr = stroutput.Split("|")
                                ' Fields 2 to 14 are used. Name joins fields 2 and 3 with no
                                ' separator, Tel1 joins 7 and 8 with '-', and DpDetails joins 13
                                ' and 14 with '-'.
                                If UBound(arr) > 0 Then
                                    objTempClient.Name = CType(arr(2) + arr(3), String)
                                    objTempClient.Add1 = CType(arr(4), String)
                                    objTempClient.Add2 = CType(arr(5), String)
                                    objTempClient.Add3 = CType(arr(6), String)
                                    objTempClient.Tel1 = CType(arr(7) & "-" & arr(8), String)
                                    objTempClient.Tel2 = CType(arr(9), String)
                                    objTempClient.Fax = CType(arr(10), String)
                                    objTempClient.Mobile = CType(arr(11), String)
                                    objTempClient.Email = CType(arr(12), String)
                                    objTempClient.DpDetails = CType(arr(13) & "-" & arr(14), String)

                                    ShowClientContactInformation(objTempClient)
                                End If
                            End If
                        End If
                End Select
            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try

        End If
    End Sub

End Class
