''' <summary>
''' The charges of an order (the Other Charges button of the order windows): turnover, brokerage,
''' taxes and fees as the brokerage calculator returned them, and their total.
''' </summary>
Public Class frmOtherCharges

    Public Turnover As Double
    Public Brokerage As Double
    Public STT As Double
    Public ExhangeTrnxCharge As Double
    Public ClearingCharges As Double
    Public StampDuty As Double
    Public GST As Double
    Public SEBICharges As Double
    Public TotalCharges As Double

    Private Sub frmOtherCharges_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            For Each oCharge As Object() In New Object()() {New Object() {"Turnover", Turnover}, New Object() {"Brokerage", Brokerage}, New Object() {"STT", STT}, New Object() {"Exchange Transaction Charge", ExhangeTrnxCharge}, New Object() {"Clearing Charges", ClearingCharges}, New Object() {"Stamp Duty", StampDuty}, New Object() {"GST", GST}, New Object() {"SEBI Charges", SEBICharges}, New Object() {"Total Charges", TotalCharges}}
                grdCharges.Rows.Add(oCharge(0), Format(oCharge(1), "#,##0.00"))
            Next
            grdCharges.Rows(grdCharges.Rows.Count - 1).DefaultCellStyle.Font = New Font(grdCharges.Font, FontStyle.Bold)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
