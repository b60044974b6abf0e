''' <summary>
''' Edits the MACD study settings held in the shared cStudyValue fields: loading copies them into
''' the inputs, Button1 validates and writes them back before closing, and Button2 zeroes the first
''' and third values and closes. Exceptions are logged through modSettings.ErrorLog rather than
''' raised.
''' </summary>
Public Class frmMACD

    Private Sub frmMACD_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            modSettings.ClrElm(Me)

            quavotraMAPS.Text = cStudyValue1
            quavotraMAPL.Text = cStudyValue3
            quavotraSP.Text = cStudyValue5
            ' Any nonzero stored flag ticks chkHis; only zero leaves it clear.
            If cStudyValue4 = 0 Then
                chkHis.Checked = False
            Else
                chkHis.Checked = True
            End If
        Catch ex As Exception
            modSettings.ErrorLog(Me.Name, "frmMACD_Load", ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' Fields are checked in order; the first non-numeric one is reset to its stored value
            ' and focused, and nothing is saved.
            If IsNumeric(quavotraMAPS.Text) = False Then
                MsgBox("Please enter valid number")
                quavotraMAPS.Text = cStudyValue1
                quavotraMAPS.Focus()
                Exit Sub
            End If

            If IsNumeric(quavotraMAPL.Text) = False Then
                MsgBox("Please enter valid number")
                quavotraMAPL.Text = cStudyValue3
                quavotraMAPL.Focus()
                Exit Sub
            End If

            If IsNumeric(quavotraSP.Text) = False Then
                MsgBox("Please enter valid number")
                quavotraSP.Text = cStudyValue5
                quavotraSP.Focus()
                Exit Sub
            End If

            cStudyValue1 = quavotraMAPS.Text
            cStudyValue3 = quavotraMAPL.Text
            cStudyValue5 = quavotraSP.Text
            cStudyValue4 = chkHis.Checked

            ' A checked box converts to -1 in VB, so multiplying by -1 stores 1 when checked and 0
            ' when not.
            cStudyValue4 = cStudyValue4 * -1
            Me.Close()
        Catch ex As Exception
            modSettings.ErrorLog(Me.Name, "Button1_Click", ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' cStudyValue5 and cStudyValue4 keep their current values here.
            cStudyValue1 = 0
            cStudyValue3 = 0
            Me.Close()
        Catch ex As Exception
            modSettings.ErrorLog(Me.Name, "Button2_Click", ex.ToString)
        End Try
    End Sub
End Class
