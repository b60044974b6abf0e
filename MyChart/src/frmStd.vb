' Dialog for editing the three settings held in cStudyValue1, cStudyValue2 and cStudyValue3. On
' load, the two numbers are copied into text boxes, and the numeric code in cStudyValue2 is shown
' as one of three averaging names in ComboBox1. Button1 turns the chosen name back into a code,
' checks that both text boxes are numeric, writes them back and closes. Button2 sets cStudyValue1
' to 0 and closes, and any exception is silently ignored.
Imports System.Data.SqlClient
Imports TASDK
Public Class frmStd

    Private Sub frmStd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ClrElm(Me)
            quavotraMAP.Text = cStudyValue1
            quavotraNOSD.Text = cStudyValue3
            ComboBox1.Items.Add("Simple")
            ComboBox1.Items.Add("Exponential")
            ComboBox1.Items.Add("Weighted")
            ' Codes 0 and 1 both show Simple, 2 shows Exponential and 3 shows Weighted; any other
            ' code, for example 7, also falls back to Simple.
            If cStudyValue2 = 1 Or cStudyValue2 = 0 Then
                ComboBox1.Text = "Simple"
            ElseIf cStudyValue2 = 2 Then
                ComboBox1.Text = "Exponential"
            ElseIf cStudyValue2 = 3 Then
                ComboBox1.Text = "Weighted"
            Else
                ComboBox1.Text = "Simple"
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' If the combo text matches none of the three names, cStudyValue2 keeps its previous
            ' code.
            If ComboBox1.Text = "Simple" Then
                cStudyValue2 = 1
            ElseIf ComboBox1.Text = "Exponential" Then
                cStudyValue2 = 2
            ElseIf ComboBox1.Text = "Weighted" Then
                cStudyValue2 = 3
            End If
            ' A non-numeric box is reset to its stored value and focused, and the form stays open,
            ' but cStudyValue2 has already been updated above.
            If Not IsNumeric(quavotraMAP.Text) Then
                MsgBox("Please enter the valid number")
                quavotraMAP.Text = cStudyValue1
                quavotraMAP.Focus()
                Exit Sub
            End If
            If Not IsNumeric(quavotraNOSD.Text) Then
                MsgBox("Please enter the valid number")
                quavotraNOSD.Text = cStudyValue3
                quavotraNOSD.Focus()
                Exit Sub
            End If
            cStudyValue1 = quavotraMAP.Text
            cStudyValue3 = quavotraNOSD.Text
            Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            cStudyValue1 = 0
            Close()
        Catch ex As Exception

        End Try
    End Sub

End Class
