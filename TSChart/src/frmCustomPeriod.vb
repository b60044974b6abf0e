''' <summary>
''' Picks a From/To range for the historical chart, as the chart's own date pickers do: OK draws
''' the last loaded chart (objChart) over the range.
''' </summary>
Public Class frmCustomPeriod

    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If DateDiff(DateInterval.DayOfYear, dtFrom.Value, dtTo.Value) < 2 Then
            MessageBox.Show("Please select date interval greater than 3 days")
            Exit Sub
        End If
        FromDate = dtFrom.Value
        ToDate = dtTo.Value
        PrevStartDate = FromDate
        PrevEndDate = ToDate
        objChart.ChangeDrawPeriodForHistorical(0)
        Close()
    End Sub
End Class
