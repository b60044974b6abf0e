''' <summary>
''' Lets the user edit the two study parameters kept in the shared variables cStudyValue1 and
''' cStudyValue2. Load fills the periods and deviation boxes from them, and for "Average True Range"
''' hides the deviation box and its label. OK writes both values back only when both boxes hold
''' numeric text, Cancel writes zero to both, and Escape just closes.
''' </summary>
Public Class frmBand

    Private Sub frmBand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            ' Unlike Cancel, Escape leaves cStudyValue1 and cStudyValue2 as they were.
            If e.KeyCode = Keys.Escape Then
                ' KeyPreview is set, so Escape reaches this handler from any focused box; with no
                ' control box, Escape, OK and Cancel are the only ways out.
                Me.Close()
            End If
        Catch ex As Exception
            Call ErrorLog(Me.Name, "frmBand_KeyDown", ex.ToString)
        End Try
    End Sub

    Private Sub frmBand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' ClrElm runs first, so the study values assigned below are what the boxes show.
            Call ClrElm(Me)
            ' Only this exact chart name hides the second parameter; every other study shows both
            ' boxes.
            If CurrentChart = "Average True Range" Then
                Me.Text = Trim("Average Tru Range")
                Label2.Visible = False
                quavotraDeviation.Visible = False
            End If
            quavotraPeriods.Text = cStudyValue1
            quavotraDeviation.Text = cStudyValue2
        Catch ex As Exception
            Call ErrorLog(Me.Name, "frmBand_Load", ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Trimmed text is checked, so " 14 " passes while empty or blank text fails.
            If Not IsNumeric(quavotraPeriods.Text.Trim) Then
                MsgBox("Please enter valid numeric value")
                quavotraPeriods.Focus()
                Exit Sub
            ElseIf Not IsNumeric(quavotraDeviation.Text.Trim) Then
                MsgBox("Please enter valid numeric value")
                quavotraDeviation.Focus()
                Exit Sub
            Else
                ' Raw text is stored untrimmed; only the check uses the trimmed text.
                cStudyValue1 = quavotraPeriods.Text
                cStudyValue2 = quavotraDeviation.Text
            End If
            ' Reached only after both checks pass, since each failure exits early.
            Me.Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button1_Click", ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Cancel stores zero in both values.
            cStudyValue1 = 0
            cStudyValue2 = 0
            Me.Close()
        Catch ex As Exception
            Call ErrorLog(Me.Name, "Button2_Click", ex.ToString)
        End Try
    End Sub

    Private Sub quavotraPeriods_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraPeriods.TextChanged

    End Sub
End Class
