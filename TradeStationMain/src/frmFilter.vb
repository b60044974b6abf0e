''' <summary>
''' Sets up and toggles which controls of a filter dialog are enabled. On load it selects the first
''' buy/sell entry, clears chkAll and checks optAll. Checking chkAll clears the exchange boxes and
''' optAll and disables the symbol group; unchecking it re-enables the group. Checking optAll
''' disables the instrument detail fields. Cancel hides the form rather than closing it, and each
''' handler passes any exception to ErrorLog instead of letting it escape.
''' </summary>
Public Class frmFilter

#Region "On Load frmFilter"
    '****************************To Set some default properties on Form_Load *******************************
    Private Sub frmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Index 0 needs at least one item already in the combo; with an empty list this
            ' throws, and the Catch logs it.
            Me.cmbBuySell.SelectedIndex = 0 'Setting Combo box to 'ALL'
            Me.chkAll.Checked = False
            ' Checking optAll here raises optAll_CheckedChanged, so the form opens with the
            ' instrument detail fields disabled.
            Me.optAll.Checked = True

        Catch exc As Exception
            ErrorLog(exc.StackTrace, exc.ToString)
        End Try
    End Sub
#End Region

#Region "CheckBox_All Checked Change"
    '*********************************CheckBox_All Checked Change******************************************
    '     to Enable or Disable control on the basis of CheckBox Checked
    '********************************************************************************************************
    Private Sub chkAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.CheckedChanged

        Try
            If chkAll.Checked = True Then
                chkNSEEq.Checked = False
                chkNSEDer.Checked = False
                chkBSEEQ.Checked = False
                grbSymbol.Enabled = False
                ' Clearing optAll raises its handler, but that handler only acts when optAll is
                ' checked, so the instrument fields keep their current enabled state.
                optAll.Checked = False
            Else
                grbSymbol.Enabled = True
            End If
            ' When chkOrderNo is checked, these four controls are left as they are, whatever the
            ' state of chkAll.
            If chkOrderNo.Checked = False Then
                quavotraTraderID.Enabled = Not chkAll.Checked
                chkNSEEq.Enabled = Not chkAll.Checked
                chkNSEDer.Enabled = Not chkAll.Checked
                chkBSEEQ.Enabled = Not chkAll.Checked
            End If
        Catch exc As Exception
            ErrorLog(exc.StackTrace, exc.ToString)
        End Try
    End Sub

#End Region

#Region "Option_All Checked Changed"
    '********************************Option_All Checked Changed********************************************
    '    To Enable or Disable the control
    '***************************************************************************************************
    Private Sub optAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAll.CheckedChanged
        Try
            ' With no Else branch, unchecking optAll leaves these fields disabled.
            If optAll.Checked = True Then
                quavotraInstName.Enabled = False
                quavotraCode.Enabled = False
                quavotraSymbol.Enabled = False
                quavotraSeries.Enabled = False
                cmbExpiry.Enabled = False
                cmbStrikePrice.Enabled = False
                cmbOptType.Enabled = False
            End If
        Catch exc As Exception
            ErrorLog(exc.StackTrace, exc.ToString)
        End Try
    End Sub
#End Region

#Region "Btn_Cancel Click"
    '**************************************Btn_Cancel Click*******************************************************
    '    to Hide the Filter DailogBox
    '**************************************************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try

            ' Hiding keeps the form instance and its control values, so a later Show reopens it
            ' with the same selections.
            Me.Hide()

        Catch exc As Exception
            ErrorLog(exc.StackTrace, exc.ToString)
        End Try
    End Sub
#End Region

End Class
