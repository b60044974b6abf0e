''' <summary>
''' The spread order window: places, modifies or cancels a calendar spread (buy one leg and sell
''' the other at a price difference). The legs of a new spread are the spread symbol's two
''' nearest futures; those of an existing order come from its spread order details.
''' </summary>
Public Class frmSpreadOrder

    ''' <summary>
    ''' RequestType is 0 to place, 1 to modify and 2 to cancel. It indexes the submit caption and
    ''' decides which fields can be edited, so a value outside 0 to 2 throws in SetOrder.
    ''' </summary>
    Public RequestType As Short
    Public ScripCode As Long
    Public Exch As String = "N"
    Public ExchOrderID As Long
    Public TradedQty As Integer
    Public ExchOrderTime As Integer
    Public BrokerOrderID As Long

    Public Sub New()
        InitializeComponent()
        cmbSide.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' 0 = buy the near leg and sell the far one, 1 = the other way round.
    ''' </summary>
    Public Property OrderType() As Short
        Get
            Return cmbSide.SelectedIndex
        End Get
        Set(ByVal value As Short)
            ' Any nonzero side maps to index 1, so the combo only ever holds 0 or 1.
            cmbSide.SelectedIndex = IIf(value = 0, 0, 1)
        End Set
    End Property

    ''' <summary>
    ''' SetOrder must run before the form is shown. GetLegs and btnSubmit_Click read the fields it
    ''' stores, not the arguments.
    ''' </summary>
    Public Sub SetOrder(ByVal p_RequestType As Short, ByVal p_Side As Short, ByVal p_ScripCode As Long, ByVal p_Exch As String, ByVal p_ClientCode As String, ByVal p_Qty As Long, ByVal p_PriceDiff As Double, ByVal p_ExchOrderID As Long, ByVal p_TradedQty As Integer, ByVal p_ExchOrderTime As Integer, ByVal p_BrokerOrderID As Long)
        RequestType = p_RequestType : ScripCode = p_ScripCode : Exch = p_Exch : ExchOrderID = p_ExchOrderID
        TradedQty = p_TradedQty : ExchOrderTime = p_ExchOrderTime : BrokerOrderID = p_BrokerOrderID
        OrderType = p_Side
        txtClientCode.Text = p_ClientCode
        ' The client code can be edited only when placing a new order, and not by a Client-role
        ' user.
        txtClientCode.Enabled = (RequestType = 0 And GlobalParam.UserRole <> UserRole.Client)
        ' A negative quantity is raised to 0, and btnSubmit_Click then refuses it until the user
        ' enters a positive one.
        nudQty.Value = Math.Max(0, p_Qty)
        txtPriceDiff.Text = Format(p_PriceDiff, "#0.00")
        cmbSide.Enabled = (RequestType = 0)
        nudQty.Enabled = (RequestType <> 2)
        txtPriceDiff.Enabled = (RequestType <> 2)
        btnSubmit.Text = New String() {"Place", "Modify", "Cancel"}(RequestType)
        lblScrip.Text = SpreadSymbol() & "  (" & ScripCode & ")"
    End Sub

    Private Function SpreadRow() As DataRow
        Dim rows() As DataRow = GetDataRow(g_DSSpreadScripMaster, "ScripCode='" & ScripCode & "'")
        Return IIf(rows.Length > 0, rows(0), Nothing)
    End Function

    Private Function SpreadSymbol() As String
        Dim dr As DataRow = SpreadRow()
        Return IIf(dr Is Nothing, "", Trim(CStr(dr("Symbol"))) & " " & Trim(CStr(dr("Expiry"))))
    End Function

    ''' <summary>
    ''' The two legs: token, side (B/S), total, pending and traded quantity each.
    ''' </summary>
    Private Function GetLegs() As Object()()
        ' Modify and cancel reuse the legs recorded for BrokerOrderID, ordered by Leg. Fewer than
        ' two rows return Nothing, which btnSubmit_Click reports.
        If RequestType > 0 Then
            Dim drLegs() As DataRow = GetDataRow(g_DSSpreadOrderDetails, "BrokerOrderId='" & BrokerOrderID & "'", "Leg")
            If drLegs.Length < 2 Then Return Nothing
            Return New Object()() {LegOf(drLegs(0)), LegOf(drLegs(1))}
        End If
        Dim dr As DataRow = SpreadRow()
        If dr Is Nothing Then Return Nothing
        ' A new spread's legs are the same exchange's type D, CpType XX scrips whose name begins
        ' with the spread symbol and a space, expiring today or later, sorted by expiry.
        ' Apostrophes are doubled so the symbol cannot break the filter.
        Dim drFut() As DataRow = GetDataRow(g_DSScripMaster, "Exch='" & Exch & "' AND ExchType='D' AND CpType='XX' AND [Name] LIKE '" & Replace(Trim(CStr(dr("Symbol"))), "'", "''") & " %' AND Expiry>=" & Functions.MyFunc.SecondsFrom01011980(GetDate.Date), "Expiry")
        If drFut.Length < 2 Then Return Nothing
        ' Side 0 buys the near leg and sells the far one, and side 1 does the opposite.
        Dim sNear As String = IIf(OrderType = 0, "B", "S"), sFar As String = IIf(OrderType = 0, "S", "B")
        Return New Object()() {New Object() {CLng(drFut(0)("ScripCode")), sNear, CLng(nudQty.Value), CLng(nudQty.Value), 0}, New Object() {CLng(drFut(1)("ScripCode")), sFar, CLng(nudQty.Value), CLng(nudQty.Value), 0}}
    End Function

    Private Function LegOf(ByVal drLeg As DataRow) As Object()
        ' Traded is Qty minus PendingQty. For example, Qty 10 with 4 pending gives 6 traded. A new
        ' quantity of 15 then leaves 9 pending, and a new quantity of 5 gives 0 rather than -1.
        Dim lTraded As Long = CLng(drLeg("Qty")) - CLng(drLeg("PendingQty"))
        Return New Object() {CLng(drLeg("ScripCode")), CStr(drLeg("BuySell")), CLng(nudQty.Value), Math.Max(0, CLng(nudQty.Value) - lTraded), lTraded}
    End Function

    Private Sub btnSubmit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSubmit.Click
        Try
            Dim dPriceDiff As Double = Functions.MyFunc.TextToDouble(txtPriceDiff.Text)
            If Trim(txtClientCode.Text) = "" Or nudQty.Value <= 0 Then
                MsgBox("Client code and quantity are required", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            If CheckClient(Trim(txtClientCode.Text), "", True) = False Then Exit Sub
            Dim legs()() As Object = GetLegs()
            If legs Is Nothing Then
                MsgBox("The legs of this spread are not in the scrip master", MsgBoxStyle.Information, "Trade Station")
                Exit Sub
            End If
            Dim dr As DataRow = SpreadRow()
            ' The counter is bumped before use, so each submit gets a new local ID. The unique ID
            ' joins the request code, the time to hundredths of a second and that counter.
            GlobalParam.MxLocalOrderID += 1
            Dim sUniqueOrderID As String = g_OrderRequestCode.Trim & Format(GetDate(), "ddHHmmssff") & GlobalParam.MxLocalOrderID
            Dim oSender As New OrderSender
            oSender.CreateAndSendSpreadOrder(Trim(txtClientCode.Text), g_OrderRequestCode, sUniqueOrderID, Exch, IIf(dr Is Nothing, "P", CStr(dr("ExchType"))), ScripCode, ExchOrderID, dPriceDiff, chkIOC.Checked, RequestType, False, GlobalParam.MxLocalOrderID, SpreadSymbol(),
                                             legs(0)(0), legs(0)(1), legs(0)(2), legs(0)(3), legs(0)(4), legs(1)(0), legs(1)(1), legs(1)(2), legs(1)(3), legs(1)(4))
            ' The form closes only when sending raised no exception. After an error it stays open
            ' with the entered values.
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
