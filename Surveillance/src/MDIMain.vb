''' <summary>
''' Main MDI window that hosts child forms, arranges them from the Window menu, and shows the
''' logged-in employee and a status line. New generic child windows get their titles from a running
''' counter. Two menu items attach shared form instances (objFrmMain, objfrmShortClient) as children
''' and show them only if they have not been disposed. Other code posts status text through DispMsg.
''' gEmpId and gEmpName must be set before this form loads, because the Load handler reads them.
''' </summary>
Public Class MDIMain

    ''' <summary>
    ''' The counter only grows, because closing a window never lowers it: after three windows are
    ''' opened and two are closed, the next one is titled "Window 4".
    ''' </summary>
    Private m_ChildFormNumber As Integer = 0

    Private Sub ShowNewForm(ByVal sender As Object, ByVal e As EventArgs) Handles NewWindowToolStripMenuItem.Click
        ' Create a new instance of the form and set its MDI parent.
        Dim ChildForm As New System.Windows.Forms.Form()
        ' Setting MdiParent before Show makes the form open inside this window's client area
        ' instead of as a separate top-level window.
        ChildForm.MdiParent = Me

        m_ChildFormNumber += 1
        ChildForm.Text = "Window " & m_ChildFormNumber

        ChildForm.Show()
    End Sub

    Private Sub OpenFile(ByVal sender As Object, ByVal e As EventArgs)

        Dim OpenFileDialog As New OpenFileDialog()
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim FileName As String = OpenFileDialog.FileName
        End If
    End Sub

    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
        Dim SaveFileDialog As New SaveFileDialog()
        SaveFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        SaveFileDialog.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If SaveFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim FileName As String = SaveFileDialog.FileName
        End If
    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExitToolStripMenuItem.Click
        ' Application.Exit closes every open form, children included, and ends the message loop.
        Application.Exit()
    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CascadeToolStripMenuItem.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileVerticalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub

    Private Sub TSmnuClientwiseSumm_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSmnuClientwiseSumm.Click
        ' The same shared instance is reused each time, and once the user closes it, it counts as
        ' disposed and Show is skipped.
        objFrmMain.MdiParent = Me
        If objFrmMain.IsDisposed = False Then
            objFrmMain.Show()
        End If
    End Sub

    Private Sub MDIMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The id is upper-cased before it is joined to the name, so an id "e12" shows as "E12 -> "
        ' followed by the name.
        lbEmpID.Text = UCase(gEmpId) & " -> " & gEmpName
    End Sub

    Public Sub DispMsg(ByVal sMsg As String)
        lbStatus.Text = sMsg
        ' Refresh repaints the label at once, so the message appears even while the caller keeps
        ' the UI thread busy.
        lbStatus.Refresh()
    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripMenuItem1.Click
        ' This follows the same reuse-and-disposed check as the client-wise summary item.
        objfrmShortClient.MdiParent = Me
        If objfrmShortClient.IsDisposed = False Then
            objfrmShortClient.Show()
        End If
    End Sub
End Class
