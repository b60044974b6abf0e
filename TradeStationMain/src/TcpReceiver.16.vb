' Applies order-gateway replies to the shared order-history table g_DSOrderHistory and tells the
' trader the result. The three Handle_RMSConfirmation functions do the same work on three shapes
' of reply: a typed OrderV2Res, a DataSet with a "body" table, and a bare OrderResV2Body. Each one
' finds the row still marked as sent for that local order and stamps it with the broker order ID
' and time. It then moves the row to the prepared-for-exchange or rejected status, commits it
' under a lock and records an order detail before handing off to the matching ShowMessage routine.
' ShowMessageSMO_new1 handles replies to modify and cancel requests on bracket orders, and every
' routine logs and swallows its exceptions through ErrorLog.
Option Explicit On

Imports System.Net.NetworkInformation
Imports TradeStationMain.Custom
Imports System.Web.Script.Serialization
#Disable Warning IDE1006 ' Naming Styles

Partial Public Class TcpReceiver

    ''' <summary>
    ''' Builds and shows the confirmation for a modify or cancel reply on a bracket order. It
    ''' returns quietly when CheckClient fails or no order-history row matches. The order grid in
    ''' fReports is refreshed for every matched row. The message itself appears only when
    ''' isSameTrader holds and IsNewConfirmation reports the text as new.
    ''' </summary>
    Private Sub ShowMessageSMO_new1(ByVal smo As Custom.ModifySMOOrderRes, ByVal p_MessageSource As ByteResSource, ByVal iNewBrokerOrderID As Integer, ByVal Type As String)

        Dim sMessage As String = ""
        Dim sScripName As String, sQty As String
        Dim drOrder() As DataRow
        Dim isSameTrader As Boolean = True

        Dim RMSCode = smo.body.RMSResponseCode
        Dim sConfirmationMsg As String
        Dim NoPrint As Boolean = False
        Dim iBSType As Integer = 0
        Dim dblRequiredAmt As Decimal

        Try
            Dim clientCode As String = smo.body.ClientCode.Trim
            Dim sClientStatus As String = ""
            ' When CheckClient returns False, the reply is dropped with nothing shown or logged.
            If Not CheckClient(clientCode, sClientStatus, False) Then Exit Sub
            ' The local order ID is held as an Integer so values above 32767 are accepted.
            Dim LocalOrderID As Integer = CInt(smo.body.LocalOrderID)
            ' A reply with BrokerOrderID 0, or with a status other than 0 or 1, is matched by the
            ' local key: LocalOrderID, ClientCode, Exch and ExchType. Otherwise ExchOrderID alone
            ' identifies the row. For example, BrokerOrderID 5001 with Status 1 searches by
            ' ExchOrderID, while BrokerOrderID 5001 with Status 2 falls back to the local key.
            If (smo.body.BrokerOrderID = 0 Or (smo.body.Status <> 0 And smo.body.Status <> 1)) Then
                sMessage = " LocalOrderID = '" & smo.body.LocalOrderID & "' AND ClientCode='" & smo.body.ClientCode & "'"
                sMessage = sMessage & " AND Exch='" & smo.body.Exch & "' AND ExchType='" & smo.body.ExchType & "'"
            Else
                sMessage = "ExchOrderID = '" & smo.body.ExchOrderID & "'"
                Dim local As Int32 = CInt(smo.body.BrokerOrderID)
            End If

            ' An upper bound below zero means no row matched; only the first match, drOrder(0), is
            ' used afterwards.
            drOrder = GetDataRow(g_DSOrderHistory, sMessage, "")
            If drOrder.GetUpperBound(0) < 0 Then Exit Sub

            ' With the setting off, isSameTrader stays True and every confirmation is shown. With
            ' it on, rows raised under another requester code still refresh the grid but show no
            ' message.
            If GeneralSetting.NotDisplayOtherConfirmation AndAlso drOrder(0)("orderrequestercode") <> g_OrderRequestCode Then
                isSameTrader = False
            End If

            ' Any BuySell value other than "B" is treated as a sell (2).
            If drOrder(0)("BuySell") = "B" Then
                iBSType = 1
            Else
                iBSType = 2
            End If

            sScripName = Trim(CType(drOrder(0)("ScripName"), String))
            sQty = CType(drOrder(0)("PendingQty"), String)

            ' The <<PMC>> placeholder is replaced with Modify or Cancel according to RequestType.
            ' Status 0 appends the prepared-for-exchange status text, and any other status appends
            ' the broker's own message; both end with the broker order ID.
            If drOrder(0)("RequestType") = "M" Then
                sConfirmationMsg = smo.body.ClientCode & " your <<PMC>> Bracket Order " & IIf(iBSType = 1, "BUY", "SELL") & " order request to " & IIf(iBSType = 1, "BUY", "SELL") & " " & sScripName & " " & sQty
                sConfirmationMsg = Replace(sConfirmationMsg, "<<PMC>>", "Modify")
                If smo.body.Status = 0 Then
                    sConfirmationMsg &= " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & smo.body.BrokerOrderID
                Else
                    sConfirmationMsg &= " " & smo.body.Message & " evrera OrderID is " & smo.body.BrokerOrderID
                End If
            ElseIf drOrder(0)("RequestType") = "C" Then
                sConfirmationMsg = smo.body.ClientCode & " your <<PMC>> Bracket Order " & IIf(iBSType = 1, "BUY", "SELL") & " order request to " & IIf(iBSType = 1, "BUY", "SELL") & " " & sScripName & " " & sQty
                sConfirmationMsg = Replace(sConfirmationMsg, "<<PMC>>", "Cancel")
                If smo.body.Status = 0 Then
                    sConfirmationMsg &= " is accepted and " & OrdStatusPrepforExch & ". evrera OrderID is " & smo.body.BrokerOrderID
                Else
                    sConfirmationMsg &= " " & smo.body.Message & " evrera OrderID is " & smo.body.BrokerOrderID
                End If
            End If
            ' The grid refresh sits before the trader check, so another trader's row is still
            ' updated. It is skipped when fReports is Nothing.
            If (Not fReports Is Nothing) Then fReports.AddRecordInOrderGrid(drOrder(0), True, smo.body.ExchOrderID, 0, 0)

            If isSameTrader Then
                ' NoPrint = False is a comparison, not an assignment, so True is passed and
                ' NoPrint keeps its initial False.
                Dim bIsNewMsg As Boolean = IsNewConfirmation(sConfirmationMsg, NoPrint = False)
                If bIsNewMsg Then
                    ' Trailing dots mark the channel that delivered the reply: Broadcast " .",
                    ' InterActive "..", UDP "..." and Web "....". Other sources add nothing. The
                    ' suffix is appended after IsNewConfirmation, so the duplicate check sees the
                    ' text without it.
                    If p_MessageSource = ByteResSource.Broadcast Then
                        sConfirmationMsg = sConfirmationMsg + " ."
                    ElseIf p_MessageSource = ByteResSource.InterActive Then
                        sConfirmationMsg = sConfirmationMsg + ".."
                    ElseIf p_MessageSource = ByteResSource.UDP Then
                        sConfirmationMsg = sConfirmationMsg + "..."
                    ElseIf p_MessageSource = ByteResSource.Web Then
                        sConfirmationMsg = sConfirmationMsg + "...."
                    End If

                    frmMDI.ConfirmationsMess(sConfirmationMsg, False)
                    frmMDI.Write2MsgBoard(sConfirmationMsg, smo.body.ClientCode)
                    ' RMS response code -7 with a required amount from 1,000 to 1,000,000
                    ' inclusive asks the trader to pay. Cancel ends the method. OK stores the
                    ' order row and amount on WebSerMethod and calls TransferRequestURL with the
                    ' client code, the broker order ID and the amount formatted to two decimals
                    ' under the current culture, e.g. 2500 as "2,500.00" where commas group
                    ' digits.
                    If (smo.body.RMSResponseCode = -7 AndAlso dblRequiredAmt >= 1000 AndAlso dblRequiredAmt <= 1000000) Then
                        Dim msg As String = "Rs. " & dblRequiredAmt.ToString("N2") & " is required to execute the order. Click Ok to proceed the payment."
                        Dim res As DialogResult = MessageBox.Show(Nothing, msg, "TradeStation", MessageBoxButtons.OKCancel, MessageBoxIcon.Question)
                        If res <> DialogResult.OK Then
                            Exit Sub
                        End If
                        WebSerMethod.PreOrderBucket = drOrder(0)
                        WebSerMethod.AddReqAmount = dblRequiredAmt
                        TransferRequestURL(drOrder(0)("ClientCode").Trim, drOrder(0)("BrokerOrderID"), dblRequiredAmt.ToString("N2"))
                    End If
                End If
            End If

        Catch ex As Exception
            ' Any exception is logged with its stack trace and swallowed, so the caller carries
            ' on.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies an RMS reply carried as an OrderV2Res to the row it answers, then shows the
    ''' confirmation. iOrderType "P" maps to Place and "M" to Modify; any other value, not only "C",
    ''' is treated as Cancel. No return value is assigned, so the function yields Nothing.
    ''' </summary>
    Public Function Handle_RMSConfirmationV2(ByVal OrderResponse As OrderV2Res, ByVal iOrderType As String, ByVal Type As String, ByVal p_Source As ByteResSource)
        Dim strFilterExpression As String = ""
        Dim sOrderType As String = ""
        Dim RMSCode = OrderResponse.body.RMSResponseCode
        Try
            If iOrderType = "P" Then
                sOrderType = "Place"
            ElseIf iOrderType = "M" Then
                sOrderType = "Modify"
            Else
                sOrderType = "Cancel"
            End If
            Dim iLocalOrderID As Integer = OrderResponse.body.LocalOrderID
            Dim iNewBrokerOrderID As Int64 = OrderResponse.body.BrokerOrderID

            ' Only a row still in the OrdStatusSent25p state matches. A repeated reply for an
            ' order that has already moved on leaves the table untouched but still reaches
            ' ShowMessageV2.
            strFilterExpression = "LocalOrderID='" & iLocalOrderID & "' AND ClientCode='" & OrderResponse.body.ClientCode & "'"
            strFilterExpression = strFilterExpression & " AND Exch='" & OrderResponse.body.Exch & "'"
            strFilterExpression = strFilterExpression & " AND (Status='" & OrdStatusSent25p & "')"
            Dim drOrder() As DataRow = GetDataRow(g_DSOrderHistory, strFilterExpression, "")

            If drOrder.GetUpperBound(0) >= 0 Then
                ' BeginEdit holds the field changes until EndEdit, and AcceptChanges then commits
                ' the whole table. The SyncLock on g_DSOrderHistory keeps that commit from
                ' overlapping other code that locks the same dataset.
                drOrder(0).BeginEdit()
                drOrder(0)("BrokerOrderId") = iNewBrokerOrderID
                drOrder(0)("BrokerOrderTime") = OrderResponse.body.Time
                ' The order quantity is copied to WebSerMethod whenever OnlySingleOrder is set,
                ' for acceptances and rejections alike.
                If WebSerMethod.OnlySingleOrder = True Then
                    WebSerMethod.OrderQtyForSmartOrder = drOrder(0)("Qty")
                End If
                ' Status 0 is an acceptance; any other value takes the rejection path.
                If OrderResponse.body.Status = 0 Then
                    drOrder(0)("Status") = OrdStatusPrepforExch
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    ' DoEvents lets queued window messages run before CreateOrderDetail, so UI
                    ' handlers can run in between.
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)
                Else
                    ' A rejected placement gets the rejected status and the trimmed reason set
                    ' here. A rejected modify or cancel is passed to OrderRejectedby5P with the
                    ' untrimmed message. The detail is recorded as OrdStatusRejBy5p in both cases.
                    If iOrderType = "P" Then
                        drOrder(0)("Status") = OrdStatusRejBy5p
                        drOrder(0)("Reason") = OrderResponse.body.Message.Trim
                    Else
                        OrderRejectedby5P(drOrder(0), OrderResponse.body.Message)
                    End If
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusRejBy5p, GetDate, ConfirmationType.RMSConfirmation)
                End If
            End If

            ' The message is shown even when no row matched, using the broker order ID from the
            ' reply.
            ShowMessageV2(OrderResponse, p_Source, iNewBrokerOrderID)
            ' Only an accepted placement leads to Search_ExchConfirmation, keyed by the new broker
            ' order ID. VB's And evaluates both operands.
            If OrderResponse.body.Status = 0 And iOrderType = "P" Then Search_ExchConfirmation(OrderResponse.body.BrokerOrderID)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same steps as Handle_RMSConfirmationV2, but every field is read from the first row
    ''' of the DataSet's "body" table. RMSCode is read before the Try, so a missing "body" table or
    ''' an empty one throws out to the caller instead of being logged.
    ''' </summary>
    Public Function Handle_RMSConfirmationV1(ByVal dsResponse As DataSet, ByVal iOrderType As String, ByVal Type As String, ByVal p_Source As ByteResSource)
        Dim strFilterExpression As String = ""
        Dim sOrderType As String = ""
        Dim RMSCode = dsResponse.Tables("body").Rows(0)("RMSResponseCode")
        Try
            If iOrderType = "P" Then
                sOrderType = "Place"
            ElseIf iOrderType = "M" Then
                sOrderType = "Modify"
            Else
                sOrderType = "Cancel"
            End If
            ' The cells are converted implicitly to Integer and Int64. A non-numeric or DBNull
            ' value throws and ends in the Catch.
            Dim iLocalOrderID As Integer = dsResponse.Tables("body").Rows(0)("LocalOrderID")
            Dim iNewBrokerOrderID As Int64 = dsResponse.Tables("body").Rows(0)("BrokerOrderID")

            strFilterExpression = "LocalOrderID='" & iLocalOrderID & "' AND ClientCode='" & dsResponse.Tables("body").Rows(0)("ClientCode") & "'"
            strFilterExpression = strFilterExpression & " AND Exch='" & dsResponse.Tables("body").Rows(0)("Exch") & "'"
            strFilterExpression = strFilterExpression & " AND (Status='" & OrdStatusSent25p & "')"
            Dim drOrder() As DataRow = GetDataRow(g_DSOrderHistory, strFilterExpression, "")

            If drOrder.GetUpperBound(0) >= 0 Then
                drOrder(0).BeginEdit()
                drOrder(0)("BrokerOrderId") = iNewBrokerOrderID
                drOrder(0)("BrokerOrderTime") = dsResponse.Tables("body").Rows(0)("Time")
                If WebSerMethod.OnlySingleOrder = True Then
                    WebSerMethod.OrderQtyForSmartOrder = drOrder(0)("Qty")
                End If
                If dsResponse.Tables("body").Rows(0)("Status") = 0 Then
                    drOrder(0)("Status") = OrdStatusPrepforExch
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)
                Else
                    If iOrderType = "P" Then
                        drOrder(0)("Status") = OrdStatusRejBy5p
                        drOrder(0)("Reason") = dsResponse.Tables("body").Rows(0)("Message").trim
                    Else
                        OrderRejectedby5P(drOrder(0), dsResponse.Tables("body").Rows(0)("Message"))
                    End If
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusRejBy5p, GetDate, ConfirmationType.RMSConfirmation)
                End If
            End If

            ShowMessageV1(dsResponse, p_Source, iNewBrokerOrderID)
            ' The broker order ID is read again from the dataset cell, which holds the same value
            ' as iNewBrokerOrderID.
            If dsResponse.Tables("body").Rows(0)("Status") = 0 And iOrderType = "P" Then Search_ExchConfirmation(dsResponse.Tables("body").Rows(0)("BrokerOrderID"))

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Runs the same steps as Handle_RMSConfirmationV2 on a bare OrderResV2Body, read without a
    ''' body wrapper, and finishes with ShowMessageV3.
    ''' </summary>
    Public Function Handle_RMSConfirmationV3(ByVal OrderResponse As OrderResV2Body, ByVal iOrderType As String, ByVal Type As String, ByVal p_Source As ByteResSource)
        Dim strFilterExpression As String = ""
        Dim sOrderType As String = ""
        Dim RMSCode = OrderResponse.RMSResponseCode
        Try
            If iOrderType = "P" Then
                sOrderType = "Place"
            ElseIf iOrderType = "M" Then
                sOrderType = "Modify"
            Else
                sOrderType = "Cancel"
            End If
            Dim iLocalOrderID As Integer = OrderResponse.LocalOrderID
            Dim iNewBrokerOrderID As Int64 = OrderResponse.BrokerOrderID

            strFilterExpression = "LocalOrderID='" & iLocalOrderID & "' AND ClientCode='" & OrderResponse.ClientCode & "'"
            strFilterExpression = strFilterExpression & " AND Exch='" & OrderResponse.Exch & "'"
            strFilterExpression = strFilterExpression & " AND (Status='" & OrdStatusSent25p & "')"
            Dim drOrder() As DataRow = GetDataRow(g_DSOrderHistory, strFilterExpression, "")

            If drOrder.GetUpperBound(0) >= 0 Then
                drOrder(0).BeginEdit()
                drOrder(0)("BrokerOrderId") = iNewBrokerOrderID
                drOrder(0)("BrokerOrderTime") = OrderResponse.Time
                If WebSerMethod.OnlySingleOrder = True Then
                    WebSerMethod.OrderQtyForSmartOrder = drOrder(0)("Qty")
                End If
                If OrderResponse.Status = 0 Then
                    drOrder(0)("Status") = OrdStatusPrepforExch
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusPrepforExch, GetDate, ConfirmationType.RMSConfirmation)
                Else
                    If iOrderType = "P" Then
                        drOrder(0)("Status") = OrdStatusRejBy5p
                        drOrder(0)("Reason") = OrderResponse.Message.Trim
                    Else
                        OrderRejectedby5P(drOrder(0), OrderResponse.Message)
                    End If
                    drOrder(0).EndEdit()
                    SyncLock (g_DSOrderHistory)
                        g_DSOrderHistory.Tables(0).AcceptChanges()
                    End SyncLock
                    Application.DoEvents()
                    CreateOrderDetail(sOrderType, drOrder(0), OrdStatusRejBy5p, GetDate, ConfirmationType.RMSConfirmation)
                End If
            End If

            ShowMessageV3(OrderResponse, p_Source, iNewBrokerOrderID)
            If OrderResponse.Status = 0 And iOrderType = "P" Then Search_ExchConfirmation(OrderResponse.BrokerOrderID)

        Catch ex As Exception
            ' Failures here are logged and swallowed like those in the other two handlers.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

End Class
#Enable Warning IDE1006 ' Naming Styles
