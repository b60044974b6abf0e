' Shapes the wait-sign labels on the net position and holding tabs, opens a browser window with a
' client's external DP holding report, and switches the holdings tab between its two grids. The
' two paint handlers run the same steps, each with its own static flag. The bitmap is first filled
' with a key colour and the wait image is drawn over it. Pixels still in the key colour are cut
' out of the label's region, so the label takes the outline of the image. The exchange selector
' sets which grid, labels and button are shown, then calls UpdateCurrentValueOfHolding.
Option Strict Off
Option Explicit On
Imports C1.Win.C1FlexGrid
Imports System.Drawing.Drawing2D
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid kinds with fixed integer values; the values skip 4 and 5.
    ''' </summary>
    Public Enum GridType As Integer
        OrderGrid = 0
        TradeGrid = 1
        NetPositionGrid = 2
        Exercise = 3
        HoldingGrid = 6
        HoldingGridComm = 7
        PLSummary = 8
    End Enum

    ''' <summary>
    ''' Stages in showing and closing the wait signs, one Close value per report kind.
    ''' </summary>
    Public Enum WaitSignCloseStatus As Integer
        Start = 0
        CloseForOrder = 1
        CloseForTrade = 2
        CloseForNetPosition = 3
        StartForHolding = 4
        CloseForHolding = 5
    End Enum

    ''' <summary>
    ''' Delegate signatures for closing a wait sign, enabling order and trade, updating a rate and
    ''' updating margin info.
    ''' </summary>
    Private Delegate Sub cCloseWaitSign(ByVal Value As frmReport.WaitSignCloseStatus)
    Private Delegate Sub cEnableOrderTrade(ByVal status As Boolean)
    Private Delegate Function cUpdateCurrentRate(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char) As Boolean
    Private Delegate Sub cbUpdateMarginInfo(ByVal stRes As Custom.MarginInfoResponse)

    Private Sub lblNetPositionWait_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblNetPositionWait.Paint
        Try
            ' Static keeps its value across calls, so once it is set to 1 every later paint of
            ' this label exits here and the region is built once.
            Static sIsPainting As Integer
            If sIsPainting = 1 Then Exit Sub
            sIsPainting = 1
            Dim bmp As New Bitmap(lblNetPositionWait.Width, lblNetPositionWait.Height)
            Dim ig As Graphics = Graphics.FromImage(bmp)

            ' DeepPink is the key colour: a pixel the wait image does not paint over stays exactly
            ' this colour.
            ig.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))
            Using imgWait As Image = Bitmap.FromFile(System.Windows.Forms.Application.StartupPath + "\" + g_WaitSign)
                ig.DrawImage(imgWait, 0, 0)
            End Using

            Dim gp As New Drawing2D.GraphicsPath
            Dim iX As Short, iY As Short

            For iX = 0 To lblNetPositionWait.Width - 1
                For iY = 0 To lblNetPositionWait.Height - 1
                    ' The colours are compared as ARGB integers turned to strings, so only an
                    ' exact match with the key colour counts.
                    If bmp.GetPixel(iX, iY).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        ' Each key-coloured pixel adds a 1x1 rectangle, which is later removed
                        ' from the label's region.
                        gp.AddRectangle(New Rectangle(iX, iY, 1, 1))
                    End If
                Next iY
            Next iX
            ' The whole bitmap is then filled with ForeColor, so the shaped label shows as a solid
            ' ForeColor silhouette of the image.
            ig.FillRectangle(New SolidBrush(lblNetPositionWait.ForeColor), New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))

            e.Graphics.DrawImage(bmp, 0, 0)
            Dim rg As New Region(New Rectangle(0, 0, lblNetPositionWait.Width, lblNetPositionWait.Height))
            ' The region is the full label rectangle minus the key-coloured pixels, so clicks and
            ' drawing happen only inside the image's shape.
            rg.Exclude(gp)
            lblNetPositionWait.Region = rg
            bmp.Dispose()
            ig.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Sub lblHoldingWait_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblHoldingWait.Paint
        Try
            ' Separate from the net position handler's flag, so each label is shaped once, on its
            ' own.
            Static sIsPainting As Integer
            If sIsPainting = 1 Then Exit Sub
            sIsPainting = 1
            Dim bmp As New Bitmap(lblHoldingWait.Width, lblHoldingWait.Height)
            Dim ig As Graphics = Graphics.FromImage(bmp)

            ig.FillRectangle(New SolidBrush(Color.DeepPink), New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))
            Using imgWait As Image = Bitmap.FromFile(System.Windows.Forms.Application.StartupPath + "\" + g_WaitSign)
                ig.DrawImage(imgWait, 0, 0)
            End Using

            Dim gp As New Drawing2D.GraphicsPath
            Dim iX As Short, iY As Short

            For iX = 0 To lblHoldingWait.Width - 1
                For iY = 0 To lblHoldingWait.Height - 1
                    If bmp.GetPixel(iX, iY).ToArgb.ToString = Color.DeepPink.ToArgb.ToString Then
                        gp.AddRectangle(New Rectangle(iX, iY, 1, 1))
                    End If
                Next iY
            Next iX
            ig.FillRectangle(New SolidBrush(lblHoldingWait.ForeColor), New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))

            e.Graphics.DrawImage(bmp, 0, 0)
            Dim rg As New Region(New Rectangle(0, 0, lblHoldingWait.Width, lblHoldingWait.Height))
            rg.Exclude(gp)
            lblHoldingWait.Region = rg
            bmp.Dispose()
            ig.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
   
    Private Sub btnExternalHolding_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExternalHolding.Click
        Try
            Dim sBrokerCode As String
            Dim sEncClientCode As String
            Dim sDPInfo As String = ""
            Dim sDPCode As String

            ' Stops unless CheckClient accepts the client code.
            If Not CheckClient(quavotraClientCode.Text, True) Then Exit Sub
            sDPInfo = WebSerMethod.GetClientDPDetail(quavotraClientCode.Text)
            ' An empty or blank reply means the client has no DP detail, so nothing is opened.
            If sDPInfo.Trim = "" Then MsgBox("Client does not have external DP holding", , "Trader Termainl") : Exit Sub
            sEncClientCode = modWindows.Encode64(quavotraClientCode.Text)
            ' The DP detail is read as pipe-separated text: field 0 holds the broker code and
            ' field 1 holds the DP code.
            sBrokerCode = Split(sDPInfo, "|")(0)
            ' Codes longer than two characters are cut to three, so "ABCD" becomes "ABC", while
            ' "AB" stays as it is.
            If sBrokerCode.Length > 2 Then sBrokerCode = sBrokerCode.Substring(0, 3)
            sBrokerCode = modWindows.Encode64(sBrokerCode)
            sDPCode = Split(sDPInfo, "|")(1)
            sDPCode = modWindows.Encode64(sDPCode)

            ' One browser form is reused between clicks and created only when none exists yet.
            If ObjWeb Is Nothing Then ObjWeb = New frmwebBrowser
            ObjWeb.WebDisplay.Navigate("http://reports.example/frmholdingreport.aspx?CC=" & sEncClientCode & "&BN=" & sBrokerCode & "&DC=" & sDPCode)
            ObjWeb.MdiParent = frmMDI
            ObjWeb.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmbHoldingExch_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHoldingExch.SelectedIndexChanged
        Try
            ' Index 0 shows the grHoldings view and index 1 shows grHoldingsComm; both checks are
            ' false for any other index, so both grids are hidden.
            grHoldings.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            grHoldingsComm.Visible = IIf(cmbHoldingExch.SelectedIndex = 1, True, False)
            mlblCashLongHolding.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            mlblCashShortHolding.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            mlblDeriLongHolding.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            mlblDeriShortHolding.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            If (Not btnExternalHolding Is Nothing) Then btnExternalHolding.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            ' IIf evaluates both row counts, then shows the count of the grid that is visible.
            lblHoldTotRow.Text = "Tot Rows : " & IIf(cmbHoldingExch.SelectedIndex = 0, grHoldings.RowCount, grHoldingsComm.RowCount)
            Dim ObjControl As System.Windows.Forms.Label
            ' These labels are looked up by name in the tab; a label that is not found returns
            ' Nothing and is skipped.
            ObjControl = CType(tabHoldings.Controls.Item("lblCashLongHolding"), Label)
            If Not ObjControl Is Nothing Then ObjControl.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            ObjControl = CType(tabHoldings.Controls.Item("lblCashShortHolding"), Label)
            If Not ObjControl Is Nothing Then ObjControl.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            ObjControl = CType(tabHoldings.Controls.Item("lblDeriLongHolding"), Label)
            If Not ObjControl Is Nothing Then ObjControl.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            ObjControl = CType(tabHoldings.Controls.Item("lblDeriShortHolding"), Label)
            If Not ObjControl Is Nothing Then ObjControl.Visible = IIf(cmbHoldingExch.SelectedIndex = 0, True, False)
            ' Holding values are recomputed once visibility has been set for the chosen grid.
            UpdateCurrentValueOfHolding()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
