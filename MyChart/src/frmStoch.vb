' Dialog for editing three period counts kept in cStudyValue1, cStudyValue2 and cStudyValue3, one
' per text box. Loading copies each value into its box. Button1 checks the boxes in order, stops
' at the first non-numeric one, and writes all three back and closes only when every box passes.
' Button2 sets all three values to 0 and closes. Exceptions in each handler are passed to ErrorLog
' along with the form name and handler name.
Imports System.Data.SqlClient
Imports TASDK
Public Class frmStoch

    Private Sub frmStoch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ClrElm(Me)
            quavotraKPeriods.Text = cStudyValue1
            quavotraKSPeriods.Text = cStudyValue2
            quavotraDPeriods.Text = cStudyValue3
        Catch ex As Exception
            ErrorLog(Me.Name, "frmStoch_Load", ex.ToString)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' A failing box is reset to its stored value and focused, and the form stays open;
            ' boxes after it are not checked until the next click.
            If Not IsNumeric(quavotraKPeriods.Text) Then
                MsgBox("Please enter the valid number")
                quavotraKPeriods.Text = cStudyValue1
                quavotraKPeriods.Focus()
                Exit Sub
            End If
            If Not IsNumeric(quavotraKSPeriods.Text) Then
                MsgBox("Please enter the valid number")
                quavotraKSPeriods.Text = cStudyValue2
                quavotraKSPeriods.Focus()
                Exit Sub
            End If
            If Not IsNumeric(quavotraDPeriods.Text) Then
                MsgBox("Please enter the valid number")
                quavotraDPeriods.Text = cStudyValue3
                quavotraDPeriods.Focus()
                Exit Sub
            End If
            ' Nothing is stored until all three checks pass, so a partly invalid entry changes
            ' none of the values.
            cStudyValue1 = quavotraKPeriods.Text
            cStudyValue2 = quavotraKSPeriods.Text
            cStudyValue3 = quavotraDPeriods.Text
            Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button1_Click", ex.ToString)
        End Try
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            cStudyValue1 = 0
            cStudyValue2 = 0
            cStudyValue3 = 0
            Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button2_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Empty handler, so editing the D periods box triggers no action.
    ''' </summary>
    Private Sub Quavotra1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraDPeriods.TextChanged

    End Sub
End Class
