''' <summary>
''' The MDI window MF places its windows in (Module1.frmMDI): a plain MDI container. MF reads only
''' MdiChildren, ActiveMdiChild and its bounds.
''' </summary>
Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        Me.IsMdiContainer = True
        Me.Text = "Online Mutual Fund"
        Me.WindowState = FormWindowState.Maximized
    End Sub
End Class
