''' <summary>
''' Keeps the filter form's controls consistent through event handlers. Checking chkAll clears the
''' exchange boxes and optAll and disables the symbol group, while checking optAll disables the
''' instrument-detail fields. Load sets the defaults, and Cancel only hides the form, so its
''' settings are still there the next time it is shown.
''' </summary>
Public Class frmFilter


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged
        If chkAll.Checked = True Then
            chkNSEEq.Checked = False
            chkNSEDer.Checked = False
            chkBSEEQ.Checked = False
            grbSymbol.Enabled = False
            optAll.Checked = False
        Else
            grbSymbol.Enabled = True
        End If
        ' When chkOrderNo is checked, the trader ID and exchange boxes keep their current enabled
        ' state; otherwise they are enabled exactly when chkAll is unchecked.
        If chkOrderNo.Checked = False Then
            quavotraTraderID.Enabled = Not chkAll.Checked
            chkNSEEq.Enabled = Not chkAll.Checked
            chkNSEDer.Enabled = Not chkAll.Checked
            chkBSEEQ.Enabled = Not chkAll.Checked
        End If
    End Sub

    Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbBuySell.SelectedIndex = 0
        chkAll.Checked = False
        ' If this changes the value, it raises optAll_CheckedChanged, which disables the
        ' instrument fields.
        optAll.Checked = True

    End Sub

    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        If optAll.Checked = True Then
            quavotraInstName.Enabled = False
            quavotraCode.Enabled = False
            quavotraSymbol.Enabled = False
            quavotraSeries.Enabled = False
            cmbExpiry.Enabled = False
            cmbStrikePrice.Enabled = False
            cmbOptType.Enabled = False
        End If
    End Sub
End Class
