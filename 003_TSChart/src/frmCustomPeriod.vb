''' <summary>
''' Picks a From/To range for the historical chart, as the chart's own date pickers do: OK draws
''' the last loaded chart (objChart) over the range.
''' </summary>
Public Class frmCustomPeriod
    Inherits System.Windows.Forms.Form

    Private dtFrom As New DateTimePicker With {.Location = New Point(12, 12)}
    Private dtTo As New DateTimePicker With {.Location = New Point(12, 40)}
    Private WithEvents cmdOK As New Button With {.Text = "OK", .Location = New Point(12, 70)}

    Public Sub New()
        Text = "Custom Period"
        ClientSize = New Size(230, 105)
        Controls.AddRange(New Control() {dtFrom, dtTo, cmdOK})
    End Sub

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
