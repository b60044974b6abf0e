' Lets the user choose chart colours. Each picture box acts as a swatch: clicking it runs cDialog
' and, on OK, stores the chosen colour in its BackColor, so the swatches hold pending choices.
' Button1 turns the swatch colours into the shared colour, pen and brush values (cBackColor,
' cLines, cUpColorC and the rest) and closes the form. Button2 closes without touching those
' values. Every handler catches its own exceptions and passes the form name, the handler name and
' the exception text to ErrorLog.
Imports System.Drawing

Public Class frmSettings
    Dim cPen As Pen
    ''' <summary>
    ''' Load passes the form itself to ClrElm. A failure there is logged, not rethrown, so the form
    ''' still opens.
    ''' </summary>
    Private Sub frmSettings_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            Call ClrElm(Me)

        Catch ex As Exception
            ErrorLog(Me.Name, "frmSettings_Load", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Leaves every shared colour value as it was, since only Button1 reads the swatches.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Try
            ' Closing a dialog keeps the form and its swatches, so colours picked but not applied
            ' are still shown the next time it opens.
            Me.Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button2_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the pending swatch colours. Picking a swatch colour changes nothing in the chart
    ''' values until this handler runs.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            ' The background is copied as a plain Color, while the text colour becomes only a
            ' brush.
            cBackColor = picBackground.BackColor
            cTextColor = New SolidBrush(picTextColor.BackColor)

            cLines = New Pen(picLines.BackColor)
            cGrid = New Pen(picGridlines.BackColor)
            cStudies = New Pen(picStudies.BackColor)
            ' The up and down swatches each feed both a pen and a brush. For example, choosing red
            ' on picUpColor makes both cUpColor and cUpColorC red.
            cUpColor = New Pen(picUpColor.BackColor)
            cUpColorC = New SolidBrush(picUpColor.BackColor)
            cDownColor = New Pen(picDowncolor.BackColor)
            cDownColorC = New SolidBrush(picDowncolor.BackColor)
            cVolume = New Pen(picVolume.BackColor)
            ' Closing comes only after every assignment. If one throws, the earlier ones have
            ' already taken effect and the dialog stays open.
            Me.Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button1_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' All eight swatch handlers follow this pattern. Any result other than OK, such as Cancel,
    ''' leaves the swatch with its previous colour, and no shared value changes.
    ''' </summary>
    Private Sub picBackground_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picBackground.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picBackground.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picBackground_Click", ex.ToString)
        End Try

    End Sub

    Private Sub picTextColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picTextColor.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picTextColor.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picTextColor_Click", ex.ToString)
        End Try


    End Sub

    Private Sub picLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLines.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picLines.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picLines_Click", ex.ToString)
        End Try

    End Sub

    Private Sub picGridlines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picGridlines.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picGridlines.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picGridlines_Click", ex.ToString)
        End Try

    End Sub

    Private Sub picStudies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picStudies.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picStudies.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picStudies_Click", ex.ToString)
        End Try

    End Sub

    Private Sub picUpColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picUpColor.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picUpColor.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picUpColor_Click", ex.ToString)
        End Try

    End Sub

    Private Sub picDowncolor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picDowncolor.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picDowncolor.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picDowncolor_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The volume swatch later feeds only the cVolume pen, with no matching brush.
    ''' </summary>
    Private Sub picVolume_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVolume.Click
        Try
            If cDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                picVolume.BackColor = cDialog.Color
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "picVolume_Click", ex.ToString)
        End Try

    End Sub
End Class
