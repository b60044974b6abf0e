''' <summary>
''' Hosts a web browser control for the content named by ShowingCont, which must be set before Load.
''' Only "Span Margin Details" enables browser shortcuts, and on closing ShowingCont is passed back
''' to frmMDI.EnableParantM.
''' </summary>
Public Class frmwebBrowser
    Public ShowingCont As String

    Private Sub frmwebBrowser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        frmMDI.EnableParantM(ShowingCont)
    End Sub

    Private Sub frmwebBrowser_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then Me.Close()
    End Sub
    Private Sub frmwebBrowser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim LocationX As New Point
        If ShowingCont = "Span Margin Details" Then
            WebDisplay.WebBrowserShortcutsEnabled = True
        Else
            WebDisplay.WebBrowserShortcutsEnabled = False
        End If
        ' The form always opens at screen position (200, 20).
        LocationX.X = 200
        LocationX.Y = 20
        Me.Location = LocationX
    End Sub
End Class
