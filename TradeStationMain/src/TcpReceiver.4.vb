' Turns exchange replies about orders into updates of the shared order book. Each handler follows
' the same path. It parses the raw bytes into a reply structure with BuildStru and checks the
' client with CheckClient. It then builds a filter string, looks up the matching order row in
' g_DSOrderHistory, and rewrites that row's status and fields. It commits with AcceptChanges while
' holding a SyncLock on the dataset, records the event with CreateOrderDetail, and finally reports
' through ShowMessage1 or ShowMessage2. Any exception is written to ErrorLog and not rethrown, so
' callers never see a failure from these handlers.
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices
Imports BudgetMap
Imports System.Data.SqlClient
Imports TradeAPI
Imports Functions
Imports System.Web
Imports Cynovik

Partial Public Class TcpReceiver


    ''' <summary>
    ''' Handles an exchange confirmation that arrives in the commodity layout, for a place, modify
    ''' or cancel, as chosen by OrderType. Place looks the row up by BrokerOrderId, and only while
    ''' its status is prepared or sent, then marks it OrdStatusConfByExch. Modify and cancel look
    ''' the row up by ExchOrderID and mark it "Modified" or OrdStatusCanceled. The updated row is
    ''' passed on to CreateOrderDetail and ShowMessage2.
    ''' </summary>
    Public Sub Handel_OrderPlaceExchConfCommodity(ByVal BytesRes() As Byte, OrderType As OrderChangeStatus, p_Source As ByteResSource)

        Dim StructLen As Integer
        Dim OrderEntryRequest As New OrderEntryRequestForCommodity
        Dim strCondition As String = ""
        Dim dr() As Data.DataRow

        Dim DBRowID As Long = 1
        Dim DisclosedQty As Long
        Try

            Dim OrdStatusConfByExch As String = Module1.OrdStatusConfByExch
            ' Int16 is enough to hold 10000. For example, a raw price of 123450 gives a Rate of
            ' 12.345 on exchange M with type U, and 1234.5 everywhere else.
            Dim ratioConverter As Int16 = 100 'divisor is 100, or 10000 for MCX scrips of exchange type U
            OrderEntryRequest = Functions.MyFunc.BuildStru(BytesRes, OrderEntryRequest.GetType)
            Dim strClientCode As String = OrderEntryRequest.ClientCode.Trim.ToUpper

            ' If the client check fails, the handler leaves at once, so no row is changed and no
            ' message is shown.
            If CheckClient(strClientCode, "", False) = False Then
                Exit Sub
            End If
            Dim strExch As String = Chr(OrderEntryRequest.Exch)
            Dim strextchType As String = Chr(OrderEntryRequest.ExchType)
            If strExch = "M" And strextchType = "U" Then
                ratioConverter = 10000
            End If
            Dim BrokerOrderID As Long = OrderEntryRequest.BrokerOrderID
            Dim ScripCode As Long = OrderEntryRequest.ScripCode
            Dim ExchOrderID As Long = OrderEntryRequest.ExchOrderNumber
            Dim EntryDateTime As Integer = OrderEntryRequest.EntryDateTime
            ' DBRowID holds the lot size returned by GetLotSize and is used below only as a
            ' divisor.
            DBRowID = GetLotSize(OrderEntryRequest.ScripCode, Chr(OrderEntryRequest.Exch), Chr(OrderEntryRequest.ExchType))
            Dim Rate As Double = OrderEntryRequest.Price / ratioConverter

            Dim TriggerRate As Double = OrderEntryRequest.TriggerPrice / ratioConverter
            Dim Qty As Long

            ' With Or, every scrip on exchange M and every scrip of type S is converted from
            ' volume to lots. The division yields a Double that is rounded on assignment to Long.
            ' For example, Volume 500 with lot size 100 gives Qty 5, and 250 gives 2.5, which
            ' rounds to 2. A lot size of 0 makes the conversion overflow, and the Catch then logs
            ' it.
            If Chr(OrderEntryRequest.Exch) = "M" Or Chr(OrderEntryRequest.ExchType) = "S" Then
                Qty = OrderEntryRequest.Volume / DBRowID
                If OrderEntryRequest.DisclosedVol > 0 Then
                    DisclosedQty = OrderEntryRequest.DisclosedVol / DBRowID
                End If
            Else
                Qty = OrderEntryRequest.Volume
                If OrderEntryRequest.DisclosedVol > 0 Then
                    DisclosedQty = OrderEntryRequest.DisclosedVol
                End If
            End If
            Dim MsgCode As Int64 = OrderEntryRequest.MsgHeader.MsgCd
            Dim TerminalID As Int64 = OrderEntryRequest.TerminalID

            Dim ScripName As String = OrderEntryRequest.Symbol
            Dim BuySell As Short = OrderEntryRequest.BuySell
            Dim IsAtMarket As Boolean = OrderEntryRequest.IsAtMarket
            Dim IsSL As Boolean = OrderEntryRequest.IsSL

            ' The filter starts from the trimmed, upper-cased client code. Each OrderType branch
            ' then adds the key and status test that identify the row.
            strCondition = "ClientCode='" & strClientCode & "'"

            If OrderType = OrderChangeStatus.Place Then

                OrdStatusConfByExch = Module1.OrdStatusConfByExch
                strCondition = strCondition & " AND BrokerOrderId='" & BrokerOrderID & "'" & _
                " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "')"

            ElseIf OrderType = OrderChangeStatus.Modify Then

                OrdStatusConfByExch = "Modified"
                strCondition = strCondition & " AND ExchOrderID='" & ExchOrderID & "'"

            ElseIf OrderType = OrderChangeStatus.Cancel Then
                OrdStatusConfByExch = OrdStatusCanceled
                strCondition = strCondition & " AND ExchOrderID='" & ExchOrderID & "'"
            End If

            ' Exch and ExchType are added for every OrderType, so a row on another segment with
            ' the same ids is never matched.
            strCondition = strCondition & " AND Exch='" & strExch & "' AND ExchType='" & strextchType & "'"
            strCondition = strCondition & " AND ScripCode='" & ScripCode & "'"

            ' GetDataRow returns an array of matches. Only the first element is edited, and an
            ' empty array takes the else path.
            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")

            If (dr.GetUpperBound(0) >= 0) Then

                dr(0).BeginEdit()
                dr(0)("Status") = OrdStatusConfByExch

                dr(0)("ExchOrderId") = ExchOrderID
                dr(0)("ExchOrderTime") = EntryDateTime
                dr(0)("Rate") = Rate
                dr(0)("Qty") = Qty
                dr(0)("DisclosedQty") = DisclosedQty
                ' WithSL is stored as the letter Y or N, not as a Boolean.
                dr(0)("WithSL") = If(OrderEntryRequest.IsSL = True, "Y", "N")
                dr(0)("SLTriggerRate") = TriggerRate

                dr(0)("TerminalID") = TerminalID
                ' The validity date is written only for GTD orders. For any other validity the
                ' row's earlier OrderValidityUpto stays as it was.
                If OrderEntryRequest.OrderValidty = Custom.OrderValidity.GTD Then
                    dr(0)("OrderValidityUpto") = OrderEntryRequest.GTDDate.ToString()
                End If
                dr(0).EndEdit()
                ' The lock is taken on the same dataset object that the other handlers lock, so
                ' only one commit to the shared table runs at a time.
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock
                ' DoEvents lets the UI process pending messages, such as grid refreshes, before
                ' the order detail is created.
                System.Windows.Forms.Application.DoEvents()
                ' The action label is derived from OrderType. Any value that is neither Place nor
                ' Modify is recorded as "Cancel".
                Module1.CreateOrderDetail(If(OrderType = OrderChangeStatus.Place, "Place", If(OrderType = OrderChangeStatus.Modify, "Modify", "Cancel")), dr(0), OrdStatusConfByExch, GetDate(), ConfirmationType.ExchConfirmation)

            Else
                ' When no row matches, a comma-separated summary of client, broker id, exchange
                ' id, time, rate, message code and terminal is handed to Add_ExchConfirmation,
                ' keyed by BrokerOrderID. For example, "C1,101,5001,0,12.5,2,7".
                Dim st As String = ""

                st = strClientCode & "," & BrokerOrderID & "," & ExchOrderID & "," & EntryDateTime & ","
                st = st & Rate & "," & MsgCode & "," & TerminalID
                modWindows.Add_ExchConfirmation(OrderEntryRequest.BrokerOrderID, st)
            End If


            ' ShowMessage2 receives the raw Volume, not the lot-converted Qty. Its flag argument
            ' is 0 for Place and 1 otherwise. dr is passed even when it is empty.
            ShowMessage2(strClientCode, CChar(strExch), MsgCode, ScripCode, ScripName, BuySell, OrderEntryRequest.Volume, IsAtMarket, Rate, IsSL, TriggerRate, BrokerOrderID, ExchOrderID, IIf(OrderChangeStatus.Place = OrderType, 0, 1), p_Source, CChar(strextchType), dr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Handles an exchange rejection of a new order. The row is found by BrokerOrderId while its
    ''' status is prepared, sent or frozen, and it is marked OrdStatusRejByExch. The exchange's
    ''' message text, trimmed, is kept in Reason.
    ''' </summary>
    Public Sub Handel_OrderPlaceExchReject(ByVal BytesRes() As Byte, p_Source As ByteResSource)

        Dim StructLen As Integer
        Dim objBrokerOrderConf As New BrokerOrderConfirmation
        Dim strCondition As String = ""

        Dim dr() As Data.DataRow
        Try
            objBrokerOrderConf = Functions.MyFunc.BuildStru(BytesRes, objBrokerOrderConf.GetType)

            If CheckClient(objBrokerOrderConf.ClientCode.Trim, "", False) = False Then
                Exit Sub
            End If

            ' Including the frozen status lets a rejection also close an order that was held
            ' before it was sent.
            strCondition = "ClientCode='" & objBrokerOrderConf.ClientCode & "' AND BrokerOrderId='" & objBrokerOrderConf.BrokerOrderID & "'" & _
            " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "'"
            strCondition = strCondition & " OR Status='" & OrdStatusFrozen & "')"
            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")

            If (dr.GetUpperBound(0) >= 0) Then
                dr(0).BeginEdit()
                dr(0)("Status") = OrdStatusRejByExch

                dr(0)("ExchOrderId") = objBrokerOrderConf.ExchOrderID
                dr(0)("ExchOrderTime") = objBrokerOrderConf.Time
                dr(0)("Reason") = objBrokerOrderConf.Msg.Trim()
                dr(0).EndEdit()
                ' Here the detail record is written from the edited row before the table's changes
                ' are accepted.
                Module1.CreateOrderDetail("Place", dr(0), OrdStatusRejByExch, GetDate(), ConfirmationType.ExchConfirmation)
                System.Windows.Forms.Application.DoEvents()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock

            End If
            ' A third argument of 0 is passed whether or not a row was found.
            ShowMessage1(objBrokerOrderConf, p_Source, 0)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Handles an exchange confirmation of a modification. The bytes are parsed first in the
    ''' general layout so that Exch and ExchType can be read. They are parsed again in the commodity
    ''' layout for exchange M unless the type is U. The return value is the marshalled size of the
    ''' general layout. It is 0 if the client check exits early.
    ''' </summary>
    Public Function Handel_OrderModifyExchConf(ByVal BytesRes() As Byte, p_Source As ByteResSource) As Integer

        Dim StructLen As Integer
        Dim OE_Structure As OrderEntryRequest
        Dim OE_StructureForCommodity As OrderEntryRequestForCommodity
        Dim strCondition As String = ""
        Dim dr() As Data.DataRow
        Dim strClientCode As String
        Dim BrokerOrderID As Long
        Dim Exch As String
        Dim ExchType As String
        Dim ScripCode As Long
        Dim ExchOrderID As Long
        Dim EntryDateTime As Integer
        Dim Rate As Double
        Dim MsgCode As Int64
        Dim TerminalID As ULong
        Dim ScripName As String
        Dim BuySell As Short
        Dim Qty As Long

        Dim IsAtMarket As Boolean
        Dim IsSL As Boolean
        Dim TriggerRate As Double

        Try
            OE_Structure = Functions.MyFunc.BuildStru(BytesRes, OE_Structure.GetType)
            ' In the commodity branch ExchType is fixed to "D" and prices are divided by 100,
            ' whatever byte the reply carries.
            If Chr(OE_Structure.Exch) = "M" And Chr(OE_Structure.OERemarks.ExchType) <> "U" Then

                OE_StructureForCommodity = Functions.MyFunc.BuildStru(BytesRes, OE_StructureForCommodity.GetType)

                strClientCode = OE_StructureForCommodity.ClientCode.Trim.ToUpper

                If CheckClient(strClientCode, "", False) = False Then
                    Exit Function
                End If

                BrokerOrderID = OE_StructureForCommodity.BrokerOrderID
                Exch = Chr(OE_StructureForCommodity.Exch)
                ExchType = "D"
                ScripCode = OE_StructureForCommodity.ScripCode
                ExchOrderID = OE_StructureForCommodity.ExchOrderNumber
                EntryDateTime = OE_StructureForCommodity.EntryDateTime
                Rate = OE_StructureForCommodity.Price / 100
                MsgCode = OE_StructureForCommodity.MsgHeader.MsgCd
                TerminalID = OE_StructureForCommodity.TerminalID
                ScripName = OE_StructureForCommodity.Symbol

                BuySell = OE_StructureForCommodity.BuySell
                Qty = OE_StructureForCommodity.Volume
                IsAtMarket = OE_StructureForCommodity.IsAtMarket

                IsSL = OE_StructureForCommodity.IsSL

                TriggerRate = OE_StructureForCommodity.TriggerPrice / 100

            Else

                strClientCode = OE_Structure.ClientCode.Trim.ToUpper

                If CheckClient(strClientCode, "", False) = False Then
                    Exit Function
                End If
                BrokerOrderID = OE_Structure.OERemarks.BrokerOrderID
                Exch = Chr(OE_Structure.Exch)
                ExchType = Chr(OE_Structure.OERemarks.ExchType)
                ScripCode = OE_Structure.OERemarks.ScripCode

                ExchOrderID = OE_Structure.ExchOrderNumber
                EntryDateTime = OE_Structure.EntryDateTime

                ' The price divisor depends on the segment. N with type U uses 10000000, other
                ' type U uses 10000, and everything else uses 100. For example, 12345000 becomes
                ' 1.2345, 1234.5 and 123450.
                If Chr(OE_Structure.OERemarks.ExchType) = "U" Then
                    If Chr(OE_Structure.Exch) = "N" Then

                        Rate = OE_Structure.Price / 10000000
                        TriggerRate = OE_Structure.TriggerPrice / 10000000
                    Else
                        Rate = OE_Structure.Price / 10000
                        TriggerRate = OE_Structure.TriggerPrice / 10000
                    End If
                Else
                    Rate = OE_Structure.Price / 100
                    TriggerRate = OE_Structure.TriggerPrice / 100
                End If


                MsgCode = OE_Structure.MsgHeader.MsgCd
                TerminalID = OE_Structure.OERemarks.TerminalID
                ScripName = OE_Structure.Symbol
                BuySell = OE_Structure.BuySell
                Qty = OE_Structure.Volume
                IsAtMarket = OE_Structure.AtMarket
                ' Stop-loss is read from Order_Flag_FNO for exchange N with type D, and from
                ' Order_Flag for every other segment.
                If Exch = "N" And ExchType = "D" Then
                    IsSL = OE_Structure.Order_Flag_FNO.SL
                Else
                    IsSL = OE_Structure.Order_Flag.SL
                End If

            End If

            ' The row is matched by client, ExchOrderId, Exch and ScripCode only. Neither ExchType
            ' nor the current status limits the match.
            strCondition = "ClientCode='" & strClientCode & "' AND ExchOrderId='" & ExchOrderID & "'"
            strCondition = strCondition & " AND Exch='" & Exch & "' "
            strCondition = strCondition & " AND ScripCode='" & ScripCode & "'"

            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")

            If (dr.GetUpperBound(0) >= 0) Then
                ' The symbol from the reply is replaced with the ScripName stored on the row, and
                ' that stored name is what ShowMessage2 displays.
                ScripName = dr(0)("ScripName")
                dr(0).BeginEdit()
                dr(0)("Status") = "Modified"

                dr(0)("ExchOrderId") = ExchOrderID
                dr(0)("ExchOrderTime") = EntryDateTime
                dr(0)("Rate") = Rate

                ' Only the commodity branch fills OE_StructureForCommodity, so the GTD check reads
                ' that layout's validity field.
                If OE_StructureForCommodity.OrderValidty = OrderValidity.GTD Then
                    dr(0)("OrderValidityUpto") = OE_StructureForCommodity.GTDDate.ToString()
                End If
                dr(0).EndEdit()

                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock

                System.Windows.Forms.Application.DoEvents()
                Module1.CreateOrderDetail("Modify", dr(0), "Modified", GetDate(), ConfirmationType.ExchConfirmation)
            End If
            ' The flag argument 1 marks the message as a modification rather than a placement.
            ShowMessage2(strClientCode, CChar(Exch), MsgCode, ScripCode, ScripName, BuySell, Qty, IsAtMarket, Rate, IsSL, TriggerRate, BrokerOrderID, ExchOrderID, 1, p_Source, ExchType, dr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        ' This runs after the Try block, so the size is returned even when an exception was
        ' logged.
        Return Runtime.InteropServices.Marshal.SizeOf(OE_Structure)
    End Function

    ''' <summary>
    ''' Handles an exchange rejection of a modification. The row is found by BrokerOrderId while its
    ''' status is prepared, sent or frozen. OrderRejectedby5P then applies the exchange message to
    ''' that row. The return value is the marshalled size of BrokerOrderConfirmation, or 0 if the
    ''' client check exits early.
    ''' </summary>
    Public Function Handel_OrderModifyExchReject(ByVal BytesRes() As Byte, p_Source As ByteResSource) As Integer
        Dim StructLen As Integer
        Dim objBrokerOrderConf As New BrokerOrderConfirmation
        Dim strCondition As String = ""

        Dim dr() As Data.DataRow
        Dim intConfMsgCode As Integer = 0

        Try
            objBrokerOrderConf = Functions.MyFunc.BuildStru(BytesRes, objBrokerOrderConf.GetType)

            If CheckClient(objBrokerOrderConf.ClientCode.Trim, "", False) = False Then
                Exit Function
            End If

            strCondition = "ClientCode='" & objBrokerOrderConf.ClientCode & "' AND BrokerOrderId='" & objBrokerOrderConf.BrokerOrderID & "'" & _
            " AND (Status='" & OrdStatusPrepforExch & "' OR Status='" & OrdStatusSentToExch & "'"
            strCondition = strCondition & " OR Status='" & OrdStatusFrozen & "')"
            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")
            If (dr.GetUpperBound(0) >= 0) Then

                dr(0).BeginEdit()

                Module1.OrderRejectedby5P(dr(0), objBrokerOrderConf.Msg)
                ' The reply's BrokerOrderID is saved before it is replaced with the row's
                ' OldBrokerOrderId. ShowMessage1 then gets the old id in the structure and
                ' the reply's id as its third argument. When no row matches, the third argument
                ' stays 0.
                intConfMsgCode = objBrokerOrderConf.BrokerOrderID
                ' A row without an OldBrokerOrderId keeps the reply's id, as the structure does.
                If Not IsDBNull(dr(0)("OldBrokerOrderId")) Then
                    objBrokerOrderConf.BrokerOrderID = dr(0)("OldBrokerOrderId")
                Else
                    dr(0)("BrokerOrderId") = intConfMsgCode
                End If
                dr(0).EndEdit()
                ' The detail is recorded as a "Modify" action with the literal status
                ' "ModifiedRejectedByExch".
                Module1.CreateOrderDetail("Modify", dr(0), "ModifiedRejectedByExch", GetDate(), ConfirmationType.ExchConfirmation)
                System.Windows.Forms.Application.DoEvents()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges() 'Accept changes
                End SyncLock
            End If
            ShowMessage1(objBrokerOrderConf, p_Source, intConfMsgCode)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return Runtime.InteropServices.Marshal.SizeOf(objBrokerOrderConf)
    End Function
    ''' <summary>
    ''' Handles an exchange confirmation of a cancellation, and picks the reply layout as the modify
    ''' handler does. This handler also uses the commodity layout for exchange N with type S. It
    ''' returns the marshalled size of the general layout.
    ''' </summary>
    Public Function Handel_OrderCancelExchConf(ByVal BytesRes() As Byte, p_Source As ByteResSource) As Integer

        Dim StructLen As Integer
        Dim OE_Structure As OrderEntryRequest
        Dim OE_StructureForCommodity As OrderEntryRequestForCommodity
        Dim strCondition As String = ""
        Dim dr() As Data.DataRow
        Dim strClientCode As String
        Dim BrokerOrderID As Long
        Dim Exch As String
        Dim ExchType As String
        Dim ScripCode As Long
        Dim ExchOrderID As Long
        Dim EntryDateTime As Integer
        Dim Rate As Double
        Dim MsgCode As Int64
        Dim TerminalID As ULong
        Dim ScripName As String
        Dim BuySell As Short
        Dim Qty As Long

        Dim IsAtMarket As Boolean
        Dim IsSL As Boolean
        Dim TriggerRate As Double

        Try
            OE_Structure = Functions.MyFunc.BuildStru(BytesRes, OE_Structure.GetType)


            ' VB's And binds tighter than Or, so this reads as (M and not U) or (N and S). For
            ' example, N with type S takes the commodity branch, while M with type U takes the
            ' general one.
            If Chr(OE_Structure.Exch) = "M" And Chr(OE_Structure.OERemarks.ExchType) <> "U" Or Chr(OE_Structure.Exch) = "N" And Chr(OE_Structure.OERemarks.ExchType) = "S" Then

                OE_StructureForCommodity = Functions.MyFunc.BuildStru(BytesRes, OE_StructureForCommodity.GetType)

                strClientCode = OE_StructureForCommodity.ClientCode.Trim.ToUpper

                If CheckClient(strClientCode, "", False) = False Then
                    Exit Function
                End If

                BrokerOrderID = OE_StructureForCommodity.BrokerOrderID
                Exch = Chr(OE_StructureForCommodity.Exch)
                ExchType = "D"
                ScripCode = OE_StructureForCommodity.ScripCode
                ExchOrderID = OE_StructureForCommodity.ExchOrderNumber
                EntryDateTime = OE_StructureForCommodity.EntryDateTime
                Rate = OE_StructureForCommodity.Price / 100
                MsgCode = OE_StructureForCommodity.MsgHeader.MsgCd
                TerminalID = OE_StructureForCommodity.TerminalID
                ScripName = OE_StructureForCommodity.Symbol

                BuySell = OE_StructureForCommodity.BuySell
                Qty = OE_StructureForCommodity.Volume
                IsAtMarket = OE_StructureForCommodity.IsAtMarket

                IsSL = OE_StructureForCommodity.IsSL

                TriggerRate = OE_StructureForCommodity.TriggerPrice / 100

            Else

                strClientCode = OE_Structure.ClientCode.Trim.ToUpper

                If CheckClient(strClientCode, "", False) = False Then
                    Exit Function
                End If
                BrokerOrderID = OE_Structure.OERemarks.BrokerOrderID
                Exch = Chr(OE_Structure.Exch)
                ExchType = Chr(OE_Structure.OERemarks.ExchType)
                ScripCode = OE_Structure.OERemarks.ScripCode

                ExchOrderID = OE_Structure.ExchOrderNumber
                EntryDateTime = OE_Structure.EntryDateTime

                If Chr(OE_Structure.OERemarks.ExchType) = "U" Then
                    If Chr(OE_Structure.Exch) = "N" Then
                        Rate = OE_Structure.Price / 10000000
                        TriggerRate = OE_Structure.TriggerPrice / 10000000
                    Else
                        Rate = OE_Structure.Price / 10000
                        TriggerRate = OE_Structure.TriggerPrice / 10000
                    End If
                Else
                    Rate = OE_Structure.Price / 100
                    TriggerRate = OE_Structure.TriggerPrice / 100
                End If

                MsgCode = OE_Structure.MsgHeader.MsgCd
                TerminalID = OE_Structure.OERemarks.TerminalID
                ScripName = OE_Structure.Symbol.Trim()
                BuySell = OE_Structure.BuySell
                Qty = OE_Structure.Volume
                IsAtMarket = OE_Structure.AtMarket
                If Exch = "N" And ExchType = "D" Then
                    IsSL = OE_Structure.Order_Flag_FNO.SL
                Else
                    IsSL = OE_Structure.Order_Flag.SL
                End If


            End If

            ' As in the modify handler, the row is matched on client, ExchOrderId, Exch and
            ' ScripCode, with no test on status.
            strCondition = "ClientCode='" & strClientCode & "' AND ExchOrderId='" & ExchOrderID & "'"
            strCondition = strCondition & " AND Exch='" & Exch & "' "
            strCondition = strCondition & " AND ScripCode='" & ScripCode & "'"
            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")

            If (dr.GetUpperBound(0) >= 0) Then

                ' The cancellation sets the status, time and rate. ExchOrderId is left as stored,
                ' since the row was found by it.
                dr(0).BeginEdit()
                dr(0)("Status") = OrdStatusCanceled

                dr(0)("ExchOrderTime") = EntryDateTime
                dr(0)("Rate") = Rate


                If OE_StructureForCommodity.OrderValidty = OrderValidity.GTD Then
                    dr(0)("OrderValidityUpto") = OE_StructureForCommodity.GTDDate.ToString()
                End If

                dr(0).EndEdit()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges() 'Accept changes
                End SyncLock
                ' The stored ScripName is read after the commit, so ShowMessage2 shows the row's
                ' name rather than the reply's symbol.
                ScripName = dr(0)("ScripName")
                System.Windows.Forms.Application.DoEvents()
                Module1.CreateOrderDetail("Cancel", dr(0), OrdStatusCanceled, GetDate(), ConfirmationType.ExchConfirmation)


            End If
            ' When no row matches, ShowMessage2 still runs, using the trimmed symbol from the
            ' reply, or the commodity symbol as parsed.
            ShowMessage2(strClientCode, CChar(Exch), MsgCode, ScripCode, ScripName, BuySell, Qty, IsAtMarket, Rate, IsSL, TriggerRate, BrokerOrderID, ExchOrderID, 1, p_Source, ExchType, dr)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Return Runtime.InteropServices.Marshal.SizeOf(OE_Structure)
    End Function


    ''' <summary>
    ''' Handles a cancellation that completes before the order reaches the exchange. Only a row by
    ''' BrokerOrderID whose status is Sent25p or prepared is marked canceled. The reply's message
    ''' text is recorded as the detail status, typed as an RMS confirmation instead of an exchange
    ''' one.
    ''' </summary>
    Public Function Handel_OrderCancelPreForExch(ByVal BytesRes() As Byte, p_Source As ByteResSource) As Integer

        Dim StructLen As Integer
        Dim objBrokerOrderConf As New BrokerOrderConfirmation
        Dim strCondition As String = ""

        Dim dr() As Data.DataRow
        Try
            objBrokerOrderConf = Functions.MyFunc.BuildStru(BytesRes, objBrokerOrderConf.GetType)


            If CheckClient(objBrokerOrderConf.ClientCode.Trim, "", False) = False Then
                Exit Function
            End If

            ' This handler trims the client code inside the filter, and converts the broker id to
            ' text explicitly.
            strCondition = "ClientCode='" & objBrokerOrderConf.ClientCode.Trim & "' AND BrokerOrderID='" & objBrokerOrderConf.BrokerOrderID.ToString & "'"
            strCondition = strCondition & " AND (Status='" & OrdStatusSent25p & "' OR Status='" & OrdStatusPrepforExch & "')"

            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")
            If (dr.GetUpperBound(0) >= 0) Then

                dr(0).BeginEdit()

                dr(0)("Status") = OrdStatusCanceled

                dr(0).EndEdit()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges() 'Accept changes
                End SyncLock
                Module1.CreateOrderDetail("Cancel", dr(0), objBrokerOrderConf.Msg, GetDate(), ConfirmationType.RMSConfirmation)


            End If
            ShowMessage1(objBrokerOrderConf, p_Source, 0)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' The result is assigned to the function name instead of using Return. The size is
        ' returned after logging, or 0 if the client check exits early.
        Handel_OrderCancelPreForExch = Marshal.SizeOf(objBrokerOrderConf)
    End Function

    ''' <summary>
    ''' Handles an order killed by the exchange. The row is matched by client and BrokerOrderId
    ''' alone, so the status changes to canceled whatever its current value. The detail is recorded
    ''' as a "Kill" action with status "KilledByExch".
    ''' </summary>
    Public Function Handel_KilledByExch(ByVal BytesRes() As Byte, p_Source As ByteResSource) As Integer

        Dim StructLen As Integer
        Dim objBrokerOrderConf As New BrokerOrderConfirmation
        Dim strCondition As String = ""

        Dim dr() As Data.DataRow
        Try
            objBrokerOrderConf = Functions.MyFunc.BuildStru(BytesRes, objBrokerOrderConf.GetType)

            If CheckClient(objBrokerOrderConf.ClientCode.Trim, "", False) = False Then
                Exit Function
            End If

            strCondition = "ClientCode='" & objBrokerOrderConf.ClientCode & "' AND BrokerOrderId='" & objBrokerOrderConf.BrokerOrderID & "'"
            dr = Module1.GetDataRow(g_DSOrderHistory, strCondition, "")

            If (dr.GetUpperBound(0) >= 0) Then
                dr(0).BeginEdit()
                dr(0)("Status") = OrdStatusCanceled
                dr(0).EndEdit()
                SyncLock g_DSOrderHistory
                    g_DSOrderHistory.Tables(0).AcceptChanges()
                End SyncLock
                System.Windows.Forms.Application.DoEvents()
                Module1.CreateOrderDetail("Kill", dr(0), "KilledByExch", GetDate(), ConfirmationType.ExchConfirmation)
            End If
            ' The reply is shown with a third argument of 0, even if no row matched.
            ShowMessage1(objBrokerOrderConf, p_Source, 0)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        ' Returns the marshalled size of BrokerOrderConfirmation, the same value the other
        ' rejection handlers return.
        Handel_KilledByExch = Marshal.SizeOf(objBrokerOrderConf)
    End Function


End Class
