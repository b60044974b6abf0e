' Fills the VTT orders grid on the report form from the current client's VTT order data. A
' DataTable filter string is built from the status, exchange and instrument combo boxes, and the
' orders from VTTOrders are converted into a DataTable inside a DataSet. GetDataRow then selects
' rows with that filter, and each row becomes one grid row with a status label derived from its
' trigger flags. The method does nothing beyond clearing the grid until g_ClientCode is set and
' IsLoadComplete is True.
Partial Public Class frmReport
    Inherits System.Windows.Forms.Form


    Private Sub fillorderdataVTTSIP()
        Dim e As New Custom.GetVTTOrderRes

        Dim t As New Custom.OrderBookV1Res
        Dim i As Short
        Dim s As String = ""
        Dim OrdBookRows() As DataRow
        Dim FormatString As Object
        ' Twelve-hour clock with AM/PM, so a CreatedOn of 14:05:09 shows as "02:05:09 PM".
        FormatString = "hh':'mm':'ss tt"
        Try
            ' The grid is emptied before the early exits, so a missing client or an unfinished
            ' load leaves an empty grid rather than stale rows.
            grOrdersGTTSIP.Rows.Clear()
            grOrdersGTTSIP.RowCount = 0

            If g_ClientCode = "" Then
                Exit Sub
            End If

            If IsLoadComplete = False Then
                Exit Sub
            End If

            fReports.quavotraClientCode.Text = g_ClientCode
            ' Status index 0 adds no status clause; any other selection adds exactly one clause.
            If Me.cmbOrderStatusVTT.SelectedIndex > 0 Then
                If Me.cmbOrderStatusVTT.Text = OrdStatusConfByExch Then
                    s = s & "InitialStatus='P' AND IsInitialTriggered='N'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusExec Then
                    s = s & "InitialOrderStatus='" & OrdStatusExec & "'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusVTT Then
                    s = s & "IsInitialTriggered='Y'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusVTTSL Then
                    s = s & "IsSLTrigrered='Y'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusVTTProfit Then
                    s = s & "IsProfitTrigrered='Y'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusCanceled Then
                    s = s & "InitialStatus='C' AND IsInitialTriggered='N'"
                ElseIf Me.cmbOrderStatusVTT.Text = OrdStatusVTTModify Then
                    s = s & "InitialStatus='M' AND IsInitialTriggered='N'"
                Else
                    ' Any status text not matched above is compared literally against
                    ' InitialOrderStatus.
                    s = s & "InitialOrderStatus='" & Me.cmbOrderStatusVTT.Text & "'"
                End If
            End If
            ' A status clause needs " AND " before the exchange clause, e.g.
            ' "IsInitialTriggered='Y' AND Exch='B'".
            If s = "" Then
                s = s
            Else
                s = s & " AND "
            End If

            ' Exchange index 2 filters only on Exch, while indexes 1 and 0 also add an ExchType
            ' clause chosen by the instrument combo.
            If Me.cmbOrderVTTExch.SelectedIndex = 2 Then
                s = s & "Exch='B'"
                Me.TabVTTSIPorders.Controls("lblInstrument").Visible = True
                Me.cmbOrderInstrumentVTT.Visible = True
            ElseIf Me.cmbOrderVTTExch.SelectedIndex = 1 Then
                s = s & "Exch='N'"
                ''used in Current Orders
                Me.TabVTTSIPorders.Controls("lblInstrument").Visible = True
                Me.cmbOrderInstrumentVTT.Visible = True
                ' Instrument index 0 allows both D and C, and index 1 or 2 narrows to one; any
                ' other index adds no ExchType clause.
                If Me.cmbOrderInstrumentVTT.SelectedIndex = 0 Then
                    s = s & " AND (ExchType='D' OR ExchType='C')"
                ElseIf Me.cmbOrderInstrumentVTT.SelectedIndex = 1 Then
                    s = s & " AND (ExchType='C')"
                ElseIf Me.cmbOrderInstrumentVTT.SelectedIndex = 2 Then
                    s = s & " AND (ExchType='D')"
                End If
            ElseIf Me.cmbOrderVTTExch.SelectedIndex = 0 Then
                ' With no status, exchange index 0 and instrument index 1, the full filter is
                ' "(Exch='N' OR Exch='B') AND (ExchType='C')".
                s = s & "(Exch='N' OR Exch='B')"
                'used in Current Orders
                Me.TabVTTSIPorders.Controls("lblInstrument").Visible = True
                Me.cmbOrderInstrumentVTT.Visible = True
                If Me.cmbOrderInstrumentVTT.SelectedIndex = 0 Then
                    s = s & " AND (ExchType='D' OR ExchType='C')"
                ElseIf Me.cmbOrderInstrumentVTT.SelectedIndex = 1 Then
                    s = s & " AND (ExchType='C')"
                ElseIf Me.cmbOrderInstrumentVTT.SelectedIndex = 2 Then
                    s = s & " AND (ExchType='D')"
                End If
            Else
                Me.cmbOrderInstrumentVTT.Visible = True
            End If

            grOrdersGTTSIP.Rows.Clear()
            grOrdersGTTSIP.RowCount = 0

            ' A Nothing response logs "Invalid Response", while an empty order list ends with the
            ' grid already cleared and no message.
            e = VTTOrders()
            If Not e Is Nothing Then
                If e.body.VTTOrderData.Count > 0 Then
                    Dim OrdLinq As New List(Of Custom.VTTOrderDataList)
                    Dim DT As DataTable = ConvertToDataTable(e.body.VTTOrderData)
                    Dim ds As New DataSet
                    ds.Tables.Add(DT)

                    ' The filter string and an empty second argument go to GetDataRow over the
                    ' single table just added.
                    OrdBookRows = GetDataRow(ds, s, "")

                    ' An upper bound of -1 means no row matched the filter.
                    If OrdBookRows.GetUpperBound(0) >= 0 Then
                        ' Grid rows are added in step with i, so row i always holds match i
                        ' because the grid was cleared first. The Short counter makes more than
                        ' 32767 matches throw, which the Catch handles.
                        For i = 0 To CShort(OrdBookRows.Count - 1)

                            grOrdersGTTSIP.Rows.Add()
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_Exch).Value = OrdBookRows(i)(m_Exch)
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_ExchType).Value = OrdBookRows(i)("ExchType")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_Name).Value = OrdBookRows(i)("Symbol").Trim
                            ' Only "1" maps to "B"; any other value shows as "S".
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_BuySell).Value = IIf(OrdBookRows(i)(m_BuySell) = "1", "B", "S")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_Qty).Value = OrdBookRows(i)("Quantity")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_Rate).Value = OrdBookRows(i)("InitialLimitPrice")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_TriggerRate).Value = OrdBookRows(i)("InitialTriggerPrice")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_SMOSLLimitRate).Value = OrdBookRows(i)("StopLossLimitPrice")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_SMOSLTriggerRate).Value = OrdBookRows(i)("StopLossTriggerPrice")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_SMOProfitRate).Value = OrdBookRows(i)("ProfitLimitPrice")
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_SMOProfitTriggerVTT).Value = OrdBookRows(i)("ProfitTriggerPrice")

                            ' Flags are checked in priority order, so a row with SL triggered but
                            ' not profit shows m_SLTriggered even when initial is also triggered.
                            ' A profit trigger wins over everything else. Untriggered rows map
                            ' InitialStatus P, M and C to Pending, Modified and Cancelled, and any
                            ' other combination leaves the status cell blank.
                            If OrdBookRows(i)("IsInitialTriggered") = "Y" AndAlso OrdBookRows(i)("IsSLTrigrered") = "N" AndAlso OrdBookRows(i)("IsProfitTrigrered") = "N" Then
                                grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = "Initial Triggered"
                            ElseIf OrdBookRows(i)("IsSLTrigrered") = "Y" AndAlso OrdBookRows(i)("IsProfitTrigrered") = "N" Then
                                grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = m_SLTriggered
                            ElseIf OrdBookRows(i)("IsProfitTrigrered") = "Y" Then
                                grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = "Profit Triggered"
                            ElseIf OrdBookRows(i)("IsInitialTriggered") = "N" Then
                                If OrdBookRows(i)("InitialStatus") = "P" Then
                                    grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = "Pending"
                                ElseIf OrdBookRows(i)("InitialStatus") = "M" Then
                                    grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = "Modified"
                                ElseIf OrdBookRows(i)("InitialStatus") = "C" Then
                                    grOrdersGTTSIP.Rows(i).Cells(Me.m_Status).Value = "Cancelled"
                                End If
                            End If

                            grOrdersGTTSIP.Rows(i).Cells(Me.m_RejectReason).Value = ""
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_OrderRequesterCode).Value = "VTT Orders"
                            ' An unparsable CreatedOn makes CDate throw, which ends the loop with
                            ' the rows added so far left in the grid.
                            grOrdersGTTSIP.Rows(i).Cells(Me.m_LastExchangeTime).Value = Format(CDate(OrdBookRows(i)("CreatedOn")), FormatString)
                        Next
                    Else
                        frmMDI.WriteSys("No Data received VTT", False, False)
                    End If

                End If
            Else
                frmMDI.WriteSys("Invalid Response", False, False)
            End If

        Catch ex As Exception
            ' Any exception is logged with its stack trace and full text, and the grid keeps
            ' whatever rows were already added.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

End Class
