''' <summary>
''' The MDI window MF places its windows in (Module1.frmMDI): a plain MDI container. MF reads only
''' MdiChildren, ActiveMdiChild and its bounds.
''' </summary>
Public Class MDIParent1
End Class
