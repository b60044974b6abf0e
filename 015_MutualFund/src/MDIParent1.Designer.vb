<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class MDIParent1
    Inherits System.Windows.Forms.Form

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.IsMdiContainer = True
        Me.Text = "Online Mutual Fund"
        Me.WindowState = FormWindowState.Maximized
        Me.ResumeLayout(False)
    End Sub

End Class
