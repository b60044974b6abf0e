' Keeps the report form's order grid in step with order data and sets up its filter controls.
' AddRecordInOrderGrid runs only on the UI thread: it either puts a new row at the top of grOrders
' or finds an existing row by order ID, fills that row from a DataRow, and colours it by status
' when the colour setting is on. FillOrdReqCode rebuilds the requester-code combo from the current
' client's rows in g_DSOrderHistory. The combo helpers fill fixed choice lists.
' ConvertListToDataSet uses reflection to turn a typed list into a one-table DataSet.
#Region "Imports"
Imports TradeSetting.TradeConstants
Imports Bidder
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports System.Reflection
Imports System.Data.SqlClient
Imports Functions
#End Region

Partial Public Class frmReport
    Inherits Form


#Region " Variable Definitions "
#End Region

#Region "Column name in OrderGrid"

#End Region

    ''' <summary>
    ''' An order row's Expand cell from its ImgFlag: "N" gives no image, an empty tag and a blank
    ''' tooltip; any other value the plus image, with "Expand" as both tag and tooltip.
    ''' </summary>
    Private Sub SetExpandCell(ByVal cell As DataGridViewCell, ByVal DR As DataRow)
        ' The DBNull check comes first so that ToString is never called on a null flag; a null
        ' flag falls to the Else branch and gets the plus image.
        If IsDBNull(DR("ImgFlag")) = False AndAlso DR("ImgFlag").ToString = "N" Then
            DirectCast(grOrders.Columns("Expand"), DataGridViewImageColumn).DefaultCellStyle.NullValue = Nothing
            cell.Tag = ""
            cell.ToolTipText = " "
        Else
            cell.Value = My.Resources.plus
            cell.Tag = "Expand"
            cell.ToolTipText = "Expand"
        End If
    End Sub

    Public Sub AddRecordInOrderGrid(ByVal DR As DataRow, Optional ByVal bForModify As Boolean = False, Optional ByVal ExchOrderID As Long = 0, Optional ByVal BrokerOrderID As Integer = 0, Optional ByVal LocalOrderID As Int16 = 0)
        Dim i As Int16, j As Integer
        Dim strVal As String = ""
        Dim value As Long = 0
        Dim bInserted As Boolean = False
        Try
            ' Confirmations arrive on the link's threads: the grid is written on its own.
            If Me.InvokeRequired Then
                ' BeginInvoke queues the call and returns at once, so the grid is not yet updated
                ' when the caller continues; the arguments are passed again unchanged for the
                ' UI-thread run.
                Me.BeginInvoke(New cAddRecordInOrderGrid(AddressOf AddRecordInOrderGrid), New Object() {DR, bForModify, ExchOrderID, BrokerOrderID, LocalOrderID})
                Exit Sub
            End If

            ' Rows for any other client are ignored, with case-insensitive matching: "ab12" and
            ' "AB12" match.
            If DR.Item("ClientCode").ToString.ToUpper <> g_ClientCode.ToUpper Then Exit Sub
            ' Only the first positive ID is used, in this order: exchange, broker, local. For
            ' example, ExchOrderID 0 with BrokerOrderID 77 searches the broker-ID column for "77".
            If ExchOrderID > 0 Then
                strVal = m_ExchangeOrderID : value = ExchOrderID
            ElseIf BrokerOrderID > 0 Then
                strVal = m_BrokerOrderID : value = BrokerOrderID
            ElseIf LocalOrderID > 0 Then
                strVal = m_LocalOrderID : value = LocalOrderID
            End If

            If bForModify Then
                'Order already exist in Grid 
                If grOrders.Rows.Count <= 0 Then Return
                ' A linear search that stops at the first row whose ID cell equals the ID as text.
                For i = 0 To grOrders.Rows.Count - 1
                    If grOrders.Rows(i).Cells(strVal).Value = CStr(value) Then Exit For
                Next

                ' If the loop ends without a match, i equals Rows.Count and the modify is dropped
                ' without an error.
                If i > grOrders.Rows.Count - 1 Then Exit Sub
            Else
                ' New orders always go in at index 0, so the newest row is on top and i points to
                ' it.
                grOrders.Rows.Insert(0, 1)
                bInserted = True
                i = 0
                ' The Expand cell as FillOrderData sets it: Cancel All sends only rows with its
                ' tooltip.
                SetExpandCell(grOrders.Rows(i).Cells("Expand"), DR)
            End If

            Dim SeriesType As String = "XX"
            Dim Exch As Char = DR.Item(m_Exch)
            Dim ExchType As Char = DR.Item("ExchType")
            Dim ScripCode As Integer = CLng(DR.Item("ScripCode"))
            ' The lookup key joins exchange, exchange type and scrip code. For example, "N", "C"
            ' and 500 give "NC500".
            SeriesType = GetSeriesType(Exch & ExchType & ScripCode)

            With grOrders.Rows(i)

                .Cells(m_Exch).Value = DR.Item(m_Exch)
                .Cells(m_ExchType).Value = DR.Item("ExchType")
                .Cells(m_ScripCode).Value = CLng(DR.Item("ScripCode"))
                .Cells(m_Name).Value = DR.Item("ScripName")
                .Cells(m_BuySell).Value = DR.Item(m_BuySell)
                .Cells(m_Qty).Value = CLng(DR.Item(m_Qty))
                .Cells(m_AtMarket).Value = DR.Item(m_AtMarket)
                .Cells(m_Series).Value = SeriesType
                .Cells("Product").Value = DR.Item("OrderFor")


                ' Exchange type "U" shows rates to four decimals and every other type to two: 82.5
                ' becomes "82.5000" or "82.50".
                If DR.Item("ExchType") = "U" Then
                    .Cells(m_Rate).Value = Format(CDbl(DR.Item(m_Rate)), "#0.0000")
                    .Cells(m_TriggerRate).Value = Format(CDbl(DR.Item("SLTriggerRate")), "#0.0000")
                Else
                    .Cells(m_Rate).Value = Format(CDbl(DR.Item(m_Rate)), "#0.00")
                    .Cells(m_TriggerRate).Value = Format(CDbl(DR.Item("SLTriggerRate")), "#0.00")
                End If


                .Cells(m_WithSL).Value = DR.Item("WithSL")
                .Cells(m_SLTriggered).Value = DR.Item("SLTriggered")

                .Cells(m_TradedQty).Value = CLng(DR.Item("TradedQty"))

                ' The average traded rate is zeroed only on a new row, so a modify keeps whatever
                ' the row already shows.
                If Not bForModify Then .Cells(m_AvgTradedRate).Value = CDbl(MyFunc.TextToDouble(0))
                .Cells(m_Status).Value = DR.Item(m_Status)
                Dim RowStatus As String = DR.Item(m_Status)
                ' When the colour setting is off, the row keeps its current style.
                If GeneralSetting.OrdReqColorSetting = True Then
                    ' Working statuses share a colour chosen by side, through the "PENDINGB" and
                    ' "PENDINGS" keys, not by the status text itself.
                    If .Cells(m_Status).Value = OrdStatusConfByExch Or _
                       .Cells(m_Status).Value = OrdStatusPartlyExec Or _
                       .Cells(m_Status).Value = "Modified" Or _
                       .Cells(m_Status).Value = OrdStatusAHPlaced Or _
                       .Cells(m_Status).Value = OrdStatusAHModified Or _
                       .Cells(m_Status).Value = OrdStatusSLTriggred Then
                        Dim style As New DataGridViewCellStyle
                        style.ForeColor = Color.White
                        If .Cells(m_BuySell).Value.ToString.Trim = "B" Then
                            j = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGB")
                            If j >= 0 Then
                                ' The colour comes from the RowColor entry at the same index as
                                ' the key in RowStatus, so the two arrays must stay aligned. If
                                ' the key is missing, the row gets white text on the default
                                ' background.
                                style.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(j)
                            End If
                        Else
                            j = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, "PENDINGS")
                            If j >= 0 Then
                                style.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(j)
                            End If
                        End If


                        .DefaultCellStyle = style

                    Else
                        Dim style As New DataGridViewCellStyle
                        style.ForeColor = Color.White
                        ' Every other status is looked up by its upper-cased text. If it is not
                        ' found, the row's style is not replaced, so a modified row keeps its old
                        ' colours.
                        j = Array.IndexOf(GeneralSetting.OrdRepColorSetting.RowStatus, .Cells(m_Status).Value.ToString.ToUpper)
                        If j >= 0 Then

                            style.BackColor = GeneralSetting.OrdRepColorSetting.RowColor(j)

                            .DefaultCellStyle = style
                        End If

                        ' Rejected-by status is always black on white, whatever the lookup gave.
                        ' It changes the row's current style object.
                        If .Cells(m_Status).Value.ToString.ToUpper = OrdStatusRejBy5p.ToUpper Then
                            .DefaultCellStyle.ForeColor = Color.Black
                            .DefaultCellStyle.BackColor = Color.White
                        End If
                    End If
                End If

                .Cells(m_RejectReason).Value = Trim(DR("Reason") & "").Trim()
                .Cells(m_PendingQty).Value = CLng(DR.Item("PendingQty"))
                .Cells(m_BrokerOrderID).Value = CLng(DR.Item("BrokerOrderId"))
                .Cells(m_ExchangeOrderID).Value = DR.Item("ExchOrderId")
                .Cells(m_LastExchangeTime).Value = MyFunc.SecondsFrom1980ToDt(DR.Item("ExchOrderTime"))

                .Cells(m_OrderRequesterCode).Value = Trim(DR.Item("OrderRequesterCode"))

                'Order validity
                If Not IsDBNull(DR("OrderValidity")) Then
                    ' Each validity code maps to a label. Only GTD fills the date column. Codes
                    ' that match none of these leave both cells as they were.
                    If DR.Item("OrderValidity") = Custom.OrderValidity.Day Then
                        .Cells(m_OrderValidity).Value = "DAY"
                        .Cells(m_OrderValidityDate).Value = ""

                    ElseIf DR.Item("OrderValidity") = Custom.OrderValidity.EOS Then
                        .Cells(m_OrderValidity).Value = "EOS"
                        .Cells(m_OrderValidityDate).Value = ""

                    ElseIf DR.Item("OrderValidity") = Custom.OrderValidity.GTC Then
                        .Cells(m_OrderValidity).Value = "GTC"
                        .Cells(m_OrderValidityDate).Value = ""

                    ElseIf DR.Item("OrderValidity") = Custom.OrderValidity.GTD Then
                        ' Exchange type "C" shows GTD as "VTD"; the date is formatted as two-digit
                        ' day, short month name and four-digit year.
                        If DR.Item("ExchType") = "C" Then
                            .Cells(m_OrderValidity).Value = "VTD"
                        Else
                            .Cells(m_OrderValidity).Value = "GTD"
                        End If

                        .Cells(m_OrderValidityDate).Value = Format(CDate(DR("OrderValidityUpTo")), "dd/MMM/yyyy")
                    ElseIf DR.Item("OrderValidity") = Custom.OrderValidity.IOC Then
                        .Cells(m_OrderValidity).Value = "IOC"
                        .Cells(m_OrderValidityDate).Value = ""
                    End If
                End If

                .Cells(m_LocalOrderID).Value = DR.Item("LocalOrderId")
                If Not IsDBNull(DR(m_UniqueOrderID)) Then
                    .Cells(m_UniqueOrderID).Value = DR(m_UniqueOrderID)
                End If

                ' Exchange "M" or exchange type "X" shows zeros in all four SMO columns and never
                ' reads the row's SMO fields.
                If Exch = "M" Or ExchType = "X" Then
                    .Cells(m_SMOSLLimitRate).Value = Format(0, "#0.00")
                    .Cells(m_SMOProfitRate).Value = Format(0, "#0.00")
                    .Cells(m_SMOSLTriggerRate).Value = Format(0, "#0.00")
                    .Cells(m_SMOTrailingSL).Value = Format(0, "#0.00")
                Else
                    .Cells(m_SMOSLLimitRate).Value = Format(CDbl(DR.Item(m_SMOSLLimitRate)), "#0.00")
                    .Cells(m_SMOProfitRate).Value = Format(CDbl(DR.Item(m_SMOProfitRate)), "#0.00")
                    .Cells(m_SMOSLTriggerRate).Value = Format(CDbl(DR.Item(m_SMOSLTriggerRate)), "#0.00")
                    .Cells(m_SMOTrailingSL).Value = Format(CDbl(DR.Item(m_SMOTrailingSL)), "#0.00")
                End If

            End With
            ' Cleared once the row is filled, so a failure in LabelPosition below does not remove
            ' a completed row.
            bInserted = False

            LabelPosition(GridType.OrderGrid)

        Catch ex As Exception
            ' Errors are logged and swallowed. A row inserted above is removed if filling it fails.
            If bInserted Then grOrders.Rows.RemoveAt(0)
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Adds the fixed list after any items the box already holds, makes the box pick-only and
    ''' selects index 0.
    ''' </summary>
    Private Sub SetExchComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("NSE")
            Ctrl.Items.Add("BSE")
            Ctrl.Items.Add("MCX")

            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 100
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SetNetPositionTypeComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("Netwise")
            Ctrl.Items.Add("Daywise")

            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 100

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SetExchtypeVTTComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("Cash")
            Ctrl.Items.Add("Deriv")

            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 150
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub SetInstrumentComboBox(ByRef Ctrl As ComboBox)
        Try
            Ctrl.Items.Add("All")
            Ctrl.Items.Add("Cash")
            Ctrl.Items.Add("Deriv")
            Ctrl.Items.Add("Currency")
            Ctrl.Items.Add("Commodity")

            Ctrl.DropDownStyle = ComboBoxStyle.DropDownList
            Ctrl.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Ctrl.SelectedIndex = 0
            Ctrl.Width = 150
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub FillOrdReqCode()
        Try

            ' Unlike AddRecordInOrderGrid, this waits for the UI thread through Invoke, so the
            ' combo is rebuilt before the call returns.
            If Me.InvokeRequired Then
                Dim d As New cbFillOrdReqCode(AddressOf FillOrdReqCode)
                Me.Invoke(d, New Object() {})
            Else
                Dim flt As String = ""

                ' Single quotes are doubled so the value stays one literal inside the row filter:
                ' A'B becomes 'A''B'.
                flt = flt & "clientcode=" & "'" & Replace(g_ClientCode, "'", "''") & "'"

                Dim drs() As DataRow

                ' When there is no order-history data, drs stays Nothing and the combo ends up
                ' holding only "All".
                If Not (g_DSOrderHistory Is Nothing OrElse g_DSOrderHistory.Tables.Count <= 0) Then
                    drs = GetDataRow(g_DSOrderHistory, flt, "")
                End If

                ' The list and the combo are rebuilt from scratch on each call; "All" is always
                ' item 0.
                arrOrdReqCode.Clear()
                cmbOrdReqCode.Items.Clear()
                cmbOrdReqCode.Items.Add("All")


                Dim i As Integer
                If drs IsNot Nothing AndAlso drs.Length > 0 Then

                    ' The second column of each matching row is taken as the requester code. It is
                    ' trimmed and added only once, so duplicates across orders give one entry.
                    For i = 0 To drs.GetUpperBound(0)
                        If arrOrdReqCode.Count = 0 Then
                            arrOrdReqCode.Add(drs(i).ItemArray(1).ToString.Trim())
                        Else
                            If arrOrdReqCode.Contains(drs(i).ItemArray(1).ToString.Trim()) = False Then
                                arrOrdReqCode.Add(drs(i).ItemArray(1).ToString.Trim())
                            End If
                        End If

                    Next

                    If arrOrdReqCode.Count > 0 Then

                        ' Codes are sorted before they are listed, so the combo order does not
                        ' depend on the order of the history rows.
                        arrOrdReqCode.Sort()

                        For i = 0 To arrOrdReqCode.Count - 1
                            cmbOrdReqCode.Items.Add(arrOrdReqCode(i))
                        Next
                    End If

                End If

                cmbOrdReqCode.SelectedIndex = 0
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Builds one column per public property, with the property's name and type, and one row per
    ''' list item. A property value of Nothing is stored as DBNull. For example, an item with an
    ''' Integer property of 1 and a String property of Nothing gives a row holding 1 and DBNull. The
    ''' table takes the type's name, and an empty list gives a table with columns but no rows.
    ''' </summary>
    Public Shared Function ConvertListToDataSet(Of VTTOrderDataList)(ByVal list As List(Of VTTOrderDataList)) As DataSet
        Dim ds As New DataSet()
        Dim dt As New DataTable(GetType(VTTOrderDataList).Name)
        Dim info As PropertyInfo() = GetType(VTTOrderDataList).GetProperties()
        For Each pi As PropertyInfo In info
            dt.Columns.Add(pi.Name, pi.PropertyType)
        Next
        For Each vtt As VTTOrderDataList In list
            Dim dr As DataRow = dt.NewRow()
            For Each pi As PropertyInfo In info
                dr(pi.Name) = If(pi.GetValue(vtt, Nothing), DBNull.Value)
            Next
            dt.Rows.Add(dr)
        Next
        ds.Tables.Add(dt)
        Return ds
    End Function


End Class
