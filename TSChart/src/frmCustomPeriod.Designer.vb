<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCustomPeriod
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dtFrom = New DateTimePicker
        Me.dtTo = New DateTimePicker
        Me.cmdOK = New Button
        Me.SuspendLayout()
        Me.dtFrom.Location = New Point(12, 12)
        Me.dtFrom.Name = "dtFrom"
        Me.dtTo.Location = New Point(12, 40)
        Me.dtTo.Name = "dtTo"
        Me.cmdOK.Text = "OK"
        Me.cmdOK.Location = New Point(12, 70)
        Me.cmdOK.Name = "cmdOK"
        Me.Name = "frmCustomPeriod"
        Me.Text = "Custom Period"
        Me.ClientSize = New Size(230, 105)
        Me.Controls.AddRange(New Control() {Me.dtFrom, Me.dtTo, Me.cmdOK})
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents dtFrom As DateTimePicker
    Friend WithEvents dtTo As DateTimePicker
    Friend WithEvents cmdOK As Button
End Class
