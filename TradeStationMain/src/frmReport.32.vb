' Builds and formats parts of the report form's holdings, orders and trades views.
' IntradayCommScripNotInHolding scans the client's trades on exchange M, type D, and appends a row
' to the commodity holdings grid for each such scrip the grid lacks that also has Delivery trades,
' computing bought, sold and quantity-to-sell figures from the trade and order datasets.
' ApplyNumericFormatOnOrderAndTrade picks number formats for the order and trade grids from a
' general setting. Four Paint handlers each shape a wait label to the silhouette of a shared image
' on first paint. The holdings combo switches which of three holdings grids and related labels
' show, and the external holding button opens a report in a reused browser form.
Imports C1.Win.C1FlexGrid
Imports Newtonsoft.Json
Imports System.Math
Imports System.Data.OleDb
Imports System.Net.Http
Imports System.Drawing.Drawing2D

Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

#Region "   Variables and Globals"

#End Region

#Region "   Control Variables"
    ''' <summary>
    ''' Scrips are first collected without duplicates, then each is checked against the grid and, if
    ''' absent, gets a new light blue row that is either filled or removed again. The quantity
    ''' counters are declared once outside the loop and reset after each scrip, because each is only
    ''' assigned when matching rows exist.
    ''' </summary>
    Public Sub IntradayCommScripNotInHolding()
        Try
            Dim vScripNotInHolding As New ArrayList
            Dim rowIndex As Integer
            Dim strFilter As String
            Dim lngBoughtQty As Long = 0
            Dim lngSoldQty As Long = 0
            Dim lngDayBuyQty As Long = 0
            Dim lngDaySalQty As Long = 0
            Dim lngQtyToSell As Long = 0
            Dim lngTotalQty As Long = 0
            Dim lngTotalBoughtQty As Long = 0
            Dim lngTotalSoldQty As Long = 0
            ' Trades are limited to the current client on exchange M with exchange type D; only
            ' these scrips can get new rows.
            strFilter = "ClientCode='" & g_ClientCode & "' AND (Exch='M' AND ExchType='D')"
            Dim drExchFiltered() As DataRow = GetDataRow(g_DSTradesEquity, strFilter, "")
            For i As Integer = 0 To drExchFiltered.GetUpperBound(0)
                ' ArrayList.IndexOf gives -1 when the code is absent, so each scrip code is added
                ' once however many trades it has.
                If vScripNotInHolding.IndexOf((CStr(drExchFiltered(i)("ScripCode")))) < 0 Then
                    vScripNotInHolding.Add((CStr(drExchFiltered(i)("ScripCode"))))
                End If
            Next
            If vScripNotInHolding.Count > 0 Then
                For i As Integer = 0 To vScripNotInHolding.Count - 1
                    ' Linear search of the grid's scrip code column; with Option Strict off the
                    ' cell value is compared loosely against the string code.
                    For rowIndex = 0 To grHoldingsComm.Rows.Count - 1
                        If (grHoldingsComm.Rows(rowIndex).Cells(m_ScripCode).Value = vScripNotInHolding(i)) Then Exit For
                    Next
                    ' A For loop that ends without Exit For leaves rowIndex equal to Rows.Count,
                    ' so this branch means the scrip has no row yet.
                    If rowIndex > grHoldingsComm.Rows.Count - 1 Then
                        Dim RowCount As Integer = grHoldingsComm.Rows.Add
                        ' Total quantity starts at 0 and is read back below into lngTotalQty, so
                        ' for these new rows the quantity-to-sell math always starts from zero.
                        grHoldingsComm.Rows(RowCount).Cells(m_TotalQty).Value = 0
                        grHoldingsComm.Rows(RowCount).DefaultCellStyle.BackColor = Color.LightBlue
                        ' This second filter has no exchange condition, so the name, exchange and
                        ' type written below come from the first Delivery trade returned for the
                        ' scrip, on whatever exchange it is.
                        strFilter = "ClientCode='" & g_ClientCode & "' AND ScripCode='" & vScripNotInHolding(i) & "' AND DelvIntra='Delivery'"
                        Dim drFiltered() As DataRow = GetDataRow(g_DSTradesEquity, strFilter, "")
                        If drFiltered.Length = 0 Then
                            ' Continue For jumps to the next scrip past the counter resets;
                            ' nothing has been assigned for this scrip yet, so the counters still
                            ' hold zeros.
                            grHoldingsComm.Rows.RemoveAt(RowCount)
                            Continue For
                        End If


                        grHoldingsComm.Rows(RowCount).Cells(m_ScripCode).Value = CLng(vScripNotInHolding(i))
                        ' drFiltered(0) needs at least one Delivery trade for the scrip. A scrip
                        ' with none has its new row removed above and is skipped.
                        grHoldingsComm.Rows(RowCount).Cells(m_Name).Value = drFiltered(0)("ScripName")
                        grHoldingsComm.Rows(RowCount).Cells(m_Exch).Value = drFiltered(0)(m_Exch)
                        grHoldingsComm.Rows(RowCount).Cells(m_ExchType).Value = drFiltered(0)("ExchType")
                        ' Registers the scrip with AddScripCodeInArr, passing only the first
                        ' character of the exchange and type fields via CChar.
                        AddScripCodeInArr(CLng(vScripNotInHolding(i)), CChar(drFiltered(0)(m_Exch)), CChar(drFiltered(0)("ExchType")))
                        ' CopyToDataTable throws on an empty row array; drFiltered is non-empty
                        ' here because of the check above. Rows with a BuySell other than B or S
                        ' count on neither side.
                        Dim drTradeBuy() As DataRow = drFiltered.CopyToDataTable.Select("BuySell = 'B'")
                        If drTradeBuy.Length > 0 Then lngDayBuyQty = drTradeBuy.Sum(Function(x As DataRow) CInt(x(m_Qty)))
                        Dim drTradeSell() As DataRow = drFiltered.CopyToDataTable.Select("BuySell = 'S'")
                        If drTradeSell.Length > 0 Then lngDaySalQty = drTradeSell.Sum(Function(x As DataRow) CInt(x(m_Qty)))
                        Dim dtOrder As DataTable
                        Try
                            ' Confirmed orders of this client and scrip on exchange M type D,
                            ' excluding settflag 795. CopyToDataTable throws when no row matches,
                            ' so the Catch turns the no-orders case into Nothing and both order
                            ' totals stay 0.
                            dtOrder = g_DSOrderHistory.Tables(0).AsEnumerable.Where(Function(Rw) Rw.Item("ClientCode") = g_ClientCode And CStr(Rw.Item("ScripCode")) = CStr(vScripNotInHolding(i)) And (Rw.Item("Exch") = "M" And Rw.Item("ExchType") = "D") And Rw.Item("Order") = "CONFIRM" And Rw.Item("settflag") <> "795").CopyToDataTable
                        Catch ex As Exception
                            dtOrder = Nothing
                        End Try
                        If Not dtOrder Is Nothing Then
                            If dtOrder.Rows.Count > 0 Then

                                Dim drOrder() As DataRow = dtOrder.Select("BuySell = 'B'")
                                ' For RequestType C the traded quantity counts, otherwise the
                                ' order quantity. Example: a buy order of 200 with RequestType C
                                ' and TradedQty 150 adds 150.
                                If drOrder.Length > 0 Then lngBoughtQty = drOrder.Sum(Function(x As DataRow) CInt(IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty))))
                                drOrder = dtOrder.Select("BuySell = 'S'")
                                If drOrder.Length > 0 Then lngSoldQty = drOrder.Sum(Function(x As DataRow) CInt(IIf(x("RequestType") = "C", x("TradedQty"), x(m_Qty))))
                            End If
                        End If
                        ' Order totals minus Delivery trade totals. Example: orders bought 150 and
                        ' Delivery buys 100 give lngTotalBoughtQty 50, shown as 100/150; orders
                        ' sold 40 and Delivery sells 40 give 0, shown as 40/40.
                        lngTotalBoughtQty = lngBoughtQty - lngDayBuyQty
                        lngTotalSoldQty = lngSoldQty - lngDaySalQty
                        grHoldingsComm.Rows(RowCount).Cells(m_BoughtQty).Value = lngDayBuyQty & "/" & lngDayBuyQty + lngTotalBoughtQty
                        grHoldingsComm.Rows(RowCount).Cells(m_SoldQty).Value = lngDaySalQty & "/" & lngDaySalQty + lngTotalSoldQty
                        lngTotalQty = CLng(grHoldingsComm.Rows(RowCount).Cells(m_TotalQty).Value)
                        ' With lngTotalQty at 0, type C gives day buys minus day sells, less
                        ' lngTotalSoldQty when that is positive; other types take the second inner
                        ' branch and add lngTotalBoughtQty. Continuing the example with type D: 0
                        ' + 100 - 40 + 50 = 110.
                        If drFiltered(0)("ExchType") = "C" Then
                            If lngTotalSoldQty > 0 Then
                                lngQtyToSell = lngTotalQty + lngDayBuyQty - lngDaySalQty - lngTotalSoldQty
                            Else
                                lngQtyToSell = lngTotalQty + lngDayBuyQty - lngDaySalQty
                            End If
                        Else
                            If lngTotalQty > 0 Then
                                lngQtyToSell = lngTotalQty + lngDayBuyQty - lngDaySalQty - lngTotalSoldQty
                            Else
                                lngQtyToSell = lngTotalQty + lngDayBuyQty - lngDaySalQty + lngTotalBoughtQty
                            End If
                        End If
                        grHoldingsComm.Rows(RowCount).Cells(m_QtyToSell).Value = lngQtyToSell
                        ' A positive quantity to sell colours the square-off cell dark red and a
                        ' negative one green; zero leaves its style unchanged. The example's 110
                        ' gives dark red.
                        If grHoldingsComm.Rows(RowCount).Cells(m_QtyToSell).Value > 0 Then
                            grHoldingsComm.Rows(RowCount).Cells(m_SquareOff).Style.BackColor = clrDARKRED
                        ElseIf grHoldingsComm.Rows(RowCount).Cells(m_QtyToSell).Value < 0 Then
                            grHoldingsComm.Rows(RowCount).Cells(m_SquareOff).Style.BackColor = Color.Green
                        End If
                        ' Value, rates and MTM start at 0 for the new row; nothing in this method
                        ' fills them later.
                        grHoldingsComm.Rows(RowCount).Cells(m_value).Value = 0
                        grHoldingsComm.Rows(RowCount).Cells(m_CurrRate).Value = 0
                        grHoldingsComm.Rows(RowCount).Cells(m_PrevRate).Value = 0
                        grHoldingsComm.Rows(RowCount).Cells(m_MtmPL4Hold).Value = 0
                    End If
                    ' Reset after every scrip, found in the grid or not, because the Sum
                    ' assignments above only run when rows match and would otherwise carry the
                    ' previous scrip's totals.
                    lngBoughtQty = 0
                    lngSoldQty = 0
                    lngDayBuyQty = 0
                    lngDaySalQty = 0
                    lngTotalBoughtQty = 0
                    lngTotalSoldQty = 0
                Next
                ' Label positions are updated once after all scrips, and only when the filtered
                ' trades held at least one scrip.
                LabelPosition(GridType.HoldingGridCurr)
            End If
        Catch ex As Exception
            ' An exception stops the remaining scrips; rows already added stay in the grid.
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds comma-separated column name lists for gridColorSetting; the report setting chooses
    ''' grouped formats, where 12345.5 shows as 12,345.50, or plain ones, where it shows as
    ''' 12345.50.
    ''' </summary>
    Public Sub ApplyNumericFormatOnOrderAndTrade()
        Try
            Dim strColumns As String
            strColumns = "Qty,Traded Qty,"
            ' m_PendingQty is appended after the trailing comma, making the first list three
            ' columns long.
            strColumns = strColumns & m_PendingQty
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, strColumns, "#,##0")
            Else
                gridColorSetting(grOrders, strColumns, "#0")
            End If
            strColumns = "Rate,Trigger Rate,AvgTraded Rate"
            If GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grOrders, strColumns, "#,##0.00")
            Else
                gridColorSetting(grOrders, strColumns, "#0.00")
            End If
            ' The trade grid gets the same choice for its quantity and rate columns only, with the
            ' setting tested the other way round.
            If Not GeneralSetting.FormatedColumnOfReport Then
                gridColorSetting(grTrades, m_Qty, "#0")
                gridColorSetting(grTrades, m_Rate, "#0.00")
            Else
                gridColorSetting(grTrades, m_Qty, "#,##0")
                gridColorSetting(grTrades, m_Rate, "#,##0.00")
            End If
            ' Both grids are refreshed so the new formats show at once.
            grOrders.Refresh()
            grTrades.Refresh()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Shapes the label like the wait image: the bitmap is filled with DeepPink, the image is drawn
    ''' over it, and each pixel still DeepPink goes into a path as a 1x1 rectangle. The label's
    ''' region then excludes that path, so only the image's own pixels remain visible, in the
    ''' label's ForeColor.
    ''' </summary>
    Private Sub lblOrderWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblOrderWait.Paint
        Try
            ' m_CheckWaitSine is a one-shot flag: once 1, later paints skip the per-pixel scan and
            ' keep the region built the first time.
            If m_CheckWaitSine = 1 Then Exit Sub
            m_CheckWaitSine = 1
            Dim myRegion As System.Drawing.Region
            Dim myGraphicsPath As New Drawing2D.GraphicsPath()
            Dim mybitmap As New Bitmap(lblOrderWait.Width, lblOrderWait.Height)
            Dim myGraphics = Graphics.FromImage(mybitmap)
            myGraphics.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            ' Using disposes the loaded image right after drawing and releases the file. If
            ' loading fails, the flag is already 1, so the shaping is not tried again.
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                myGraphics.DrawImage(imgWait, 0, 0)
            End Using
            Dim imgx As Short
            Dim imgy As Short
            ' GetPixel runs once per pixel, Width times Height calls; colours are matched by
            ' comparing their ARGB values as strings.
            For imgx = 0 To lblOrderWait.Width - 1
                For imgy = 0 To lblOrderWait.Height - 1
                    If mybitmap.GetPixel(imgx, imgy).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        myGraphicsPath.AddRectangle(New Rectangle(imgx, imgy, 1, 1))
                    End If
                Next
            Next
            ' After the scan the bitmap is overwritten with ForeColor, so the drawn image is a
            ' solid block that the region set below clips to the image's shape.
            myGraphics.FillRectangle(New SolidBrush(Me.lblOrderWait.ForeColor), New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            e.Graphics.DrawImage(mybitmap, 0, 0)
            myRegion = New Region(New Rectangle(0, 0, lblOrderWait.Width, lblOrderWait.Height))
            myRegion.Exclude(myGraphicsPath)
            lblOrderWait.Region = myRegion
            mybitmap.Dispose()
            myGraphics.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same shaping as lblOrderWait_Paint for the trade wait label, with its own flag
    ''' m_checkWaitSign, so each label is shaped once independently.
    ''' </summary>
    Private Sub lblTradeWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblTradeWait.Paint
        Try
            If m_checkWaitSign = 1 Then Exit Sub
            m_checkWaitSign = 1
            Dim myRegion As System.Drawing.Region
            Dim myGraphicsPath As New Drawing2D.GraphicsPath()
            Dim mybitmap As New Bitmap(lblTradeWait.Width, lblTradeWait.Height)
            Dim myGraphics = Graphics.FromImage(mybitmap)
            myGraphics.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                myGraphics.DrawImage(imgWait, 0, 0)
            End Using
            Dim imgx As Short
            Dim imgy As Short
            For imgx = 0 To lblTradeWait.Width - 1
                For imgy = 0 To lblTradeWait.Height - 1
                    If mybitmap.GetPixel(imgx, imgy).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        myGraphicsPath.AddRectangle(New Rectangle(imgx, imgy, 1, 1))
                    End If
                Next
            Next
            myGraphics.FillRectangle(New SolidBrush(Me.lblTradeWait.ForeColor), New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            e.Graphics.DrawImage(mybitmap, 0, 0)
            myRegion = New Region(New Rectangle(0, 0, lblTradeWait.Width, lblTradeWait.Height))
            myRegion.Exclude(myGraphicsPath)
            lblTradeWait.Region = myRegion
            mybitmap.Dispose()
            myGraphics.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same shaping for the net position wait label, with m_lblWaitSign as its one-shot flag.
    ''' </summary>
    Private Sub lblNetPositionWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblNetPositionWait.Paint
        Try
            If m_lblWaitSign = 1 Then Exit Sub
            m_lblWaitSign = 1
            Dim myRegion As System.Drawing.Region
            Dim myGraphicsPath As New Drawing2D.GraphicsPath()
            Dim mybitmap As New Bitmap(lblNetPositionWait.Width, lblNetPositionWait.Height)
            Dim myGraphics = Graphics.FromImage(mybitmap)
            myGraphics.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                myGraphics.DrawImage(imgWait, 0, 0)
            End Using
            Dim imgx As Short
            Dim imgy As Short
            For imgx = 0 To lblNetPositionWait.Width - 1
                For imgy = 0 To lblNetPositionWait.Height - 1
                    If mybitmap.GetPixel(imgx, imgy).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        myGraphicsPath.AddRectangle(New Rectangle(imgx, imgy, 1, 1))
                    End If
                Next
            Next
            myGraphics.FillRectangle(New SolidBrush(Me.lblNetPositionWait.ForeColor), New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))
            e.Graphics.DrawImage(mybitmap, 0, 0)
            myRegion = New Region(New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))
            myRegion.Exclude(myGraphicsPath)
            lblNetPositionWait.Region = myRegion
            mybitmap.Dispose()
            myGraphics.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same shaping for the holding wait label, with m_lblWaitSign1 as its one-shot flag.
    ''' </summary>
    Private Sub lblHoldingWait_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblHoldingWait.Paint
        Try
            If m_lblWaitSign1 = 1 Then Exit Sub
            m_lblWaitSign1 = 1
            Dim myRegion As System.Drawing.Region
            Dim myGraphicsPath As New Drawing2D.GraphicsPath()
            Dim mybitmap As New Bitmap(lblHoldingWait.Width, lblHoldingWait.Height)
            Dim myGraphics = Graphics.FromImage(mybitmap)
            myGraphics.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))
            Using imgWait As Image = Image.FromFile(Application.StartupPath & "\" & g_WaitSign)
                myGraphics.DrawImage(imgWait, 0, 0)
            End Using
            Dim imgx As Short
            Dim imgy As Short
            For imgx = 0 To lblHoldingWait.Width - 1
                For imgy = 0 To lblHoldingWait.Height - 1
                    If mybitmap.GetPixel(imgx, imgy).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        myGraphicsPath.AddRectangle(New Rectangle(imgx, imgy, 1, 1))
                    End If
                Next
            Next
            myGraphics.FillRectangle(New SolidBrush(Me.lblHoldingWait.ForeColor), New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))
            e.Graphics.DrawImage(mybitmap, 0, 0)
            myRegion = New Region(New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))
            myRegion.Exclude(myGraphicsPath)
            lblHoldingWait.Region = myRegion
            mybitmap.Dispose()
            myGraphics.Dispose()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

#Region "   Events of Controls"
    ''' <summary>
    ''' Checks the client, fetches its DP detail from the web service and opens a holding report in
    ''' a reused browser form, passing three Encode64 values as query parameters.
    ''' </summary>
    Private Sub btnExternalHolding_Click(sender As Object, e As EventArgs) Handles btnExternalHolding.Click
        Try
            Dim hashcc As String
            Dim hashbn As String
            Dim hashdc As String
            Dim ExternalHoldingdetail As String
            ExternalHoldingdetail = ""
            Dim strMsg As String = ""
            If CheckClient(quavotraClientCode.Text, strMsg, True) = False Then
                MsgBox(strMsg, MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            ExternalHoldingdetail = WebSerMethod.GetClientDPDetail(quavotraClientCode.Text)
            ' An empty reply and the exact text "You are not authorized" are shown to the user and
            ' stop here; any other reply is taken as pipe-separated data.
            If ExternalHoldingdetail.Trim() = "" Then
                MsgBox("Client does not have external DP holding", MsgBoxStyle.OkOnly, "Trade Station")
                Exit Sub
            ElseIf ExternalHoldingdetail.Trim() = "You are not authorized" Then
                MsgBox(ExternalHoldingdetail, MsgBoxStyle.OkOnly, "Trade Station")
                Exit Sub
            End If
            hashcc = Encode64(quavotraClientCode.Text)
            ' The first pipe field is cut to its first three characters when it is longer than
            ' two; ABCDE becomes ABC. A reply without a pipe makes the index 1 lookup below throw,
            ' and the Catch logs it.
            hashbn = Split(ExternalHoldingdetail, "|")(0)
            If hashbn.Length > 2 Then hashbn = hashbn.Substring(0, 3)
            hashbn = Encode64(hashbn)
            hashdc = Split(ExternalHoldingdetail, "|")(1)
            hashdc = Encode64(hashdc)
            ' The browser form is created and configured once; later clicks reuse ObjWeb and only
            ' navigate to the new address.
            If ObjWeb Is Nothing Then
                ObjWeb = New frmwebBrowser
                ObjWeb.lblClientCode.Visible = False
                ObjWeb.quavotraClientCode.Visible = False
                ObjWeb.btnShow.Visible = False
                ObjWeb.WebDisplay.Dock = DockStyle.Fill
            End If
            ObjWeb.WebDisplay.Navigate("https://reports.example/frmholdingreport.aspx?CC=" & hashcc & "&BN=" & hashbn & "&DC=" & hashdc)
            ' Shown as an MDI child of frmMDI, so it opens inside the main window.
            ObjWeb.MdiParent = frmMDI
            ObjWeb.Show()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' SelectedIndex 0 shows grHoldings, 1 grHoldingsComm and 2 grHoldingsNonPOA; each Visible
    ''' comes from a comparison, so exactly one grid shows for these indexes and none for any other.
    ''' </summary>
    Private Sub cmbHoldingExch_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbHoldingExch.SelectedIndexChanged
        Try
            grHoldings.Visible = (cmbHoldingExch.SelectedIndex = 0)
            grHoldingsComm.Visible = (cmbHoldingExch.SelectedIndex = 1)
            grHoldingsNonPOA.Visible = (cmbHoldingExch.SelectedIndex = 2)
            mlblCashLongHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            mlblCashShortHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            mlblDeriLongHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            mlblDeriShortHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            mlblCurrLongHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            mlblCurrShortHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            ' These controls are checked for Nothing before use; the external holding button and
            ' atbholding belong to view 0, the sell authorize button to view 2.
            If btnExternalHolding IsNot Nothing Then btnExternalHolding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            If atbholding IsNot Nothing Then atbholding.Visible = (cmbHoldingExch.SelectedIndex = 0)
            If btnSellAuthorize IsNot Nothing Then btnSellAuthorize.Visible = (cmbHoldingExch.SelectedIndex = 2)
            ' The row count label follows the visible grid; for an index outside 0 to 2 it keeps
            ' its previous text.
            If cmbHoldingExch.SelectedIndex = 0 Then
                lblHoldTotRow.Text = "Tot Rows : " & grHoldings.RowCount
            ElseIf cmbHoldingExch.SelectedIndex = 1 Then
                lblHoldTotRow.Text = "Tot Rows : " & grHoldingsComm.RowCount
            ElseIf cmbHoldingExch.SelectedIndex = 2 Then
                lblHoldTotRow.Text = "Tot Rows : " & grHoldingsNonPOA.RowCount
            End If
            ' Controls.Item looks up children of the holdings tab by name and yields Nothing when
            ' none matches, hence each check.
            Dim vCntrl As Label = Me.tabHoldings.Controls.Item("lbltotalholding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblCashLongHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblCashShortHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblDeriLongHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblDeriShortHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblCurrLongHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lblCurrShortHolding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            vCntrl = Me.tabHoldings.Controls.Item("lbltotalholding")
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 0)
            If vCntrl IsNot Nothing Then vCntrl.Visible = (cmbHoldingExch.SelectedIndex = 2)
            ' UpdateCurrentValueOfHolding runs after every switch, whichever grid is now visible.
            UpdateCurrentValueOfHolding()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

End Class
