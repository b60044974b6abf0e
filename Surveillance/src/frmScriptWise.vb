''' <summary>
''' Holds a form whose grid gridInfo stretches with the window, which Escape hides instead of
''' closing, and which on disposal puts a fresh instance in objFmrScripwise.
''' </summary>
Public Class frmScriptWise

    Private Sub frmScriptWise_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            objFmrScripwise = New frmScriptWise()
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub frmScriptWise_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Windows.Forms.Keys.Escape Then
                ' Hiding rather than closing keeps the form undisposed, so its grid contents
                ' survive.
                objFmrScripwise.Visible = False
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

    Private Sub frmScriptWise_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If Me.Height - gridInfo.Top > 50 Then
                ' Example: with Top at 40 and a form height of 600 the grid becomes 530 tall;
                ' smaller gaps are left alone.
                gridInfo.Height = Me.Height - gridInfo.Top - 30
            End If
            If Me.Width - gridInfo.Left > 50 Then
                gridInfo.Width = Me.Width - gridInfo.Left - 10
            End If
        Catch ex As Exception
            MsgBox(ex.ToString())
        End Try
    End Sub

End Class
