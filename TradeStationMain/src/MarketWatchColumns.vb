' Lets the user pick which market watch columns are shown, editing the two-column array
' ColumnHeaders. Column 0 holds the caption and column 1 holds "1" or "0". Load lists the captions
' in array order, checked by their flag. Accept needs at least five checked items, writes the
' flags back by index, raises UpdateMWHeader with the same array and closes. ColumnHeaders must be
' set before the form loads.
Imports Microsoft.VisualBasic.Strings

Public Class MarketWatchColumns

  ''' <summary>
  ''' Index i here matches list item i, because both fill and write-back walk the array in order.
  ''' </summary>
  Public ColumnHeaders(,) As String
  Public Event UpdateMWHeader(ByVal ColHeaders As String(,))

  Private Sub MarketWatchColumns_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    Try
      Call PopulateListBox()
    Catch ex As Exception
      Module1.ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  Private Sub CmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAccept.Click
    Try
      ' For example, four checked columns show a message and keep the dialog open with nothing
      ' written back.
      If lstColumnName.CheckedItems.Count >= 5 Then
        Call PopulateHeaderArray()
        ' The event passes the array object itself, so handlers see the updated flags.
        RaiseEvent UpdateMWHeader(ColumnHeaders)
        Me.Close()
      Else
        MsgBox("Minimum 5 columns required ", MsgBoxStyle.Information, "Trade Station")
      End If
    Catch ex As Exception
      Module1.ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
    ' Closes without writing the check states back, so ColumnHeaders keeps its earlier flags.
    Me.Close()
  End Sub

  ''' <summary>
  ''' Lists the columns in array order, checked where column 1 holds "1".
  ''' </summary>
  Private Sub PopulateListBox()
    Try
      Dim i As Short
      For i = 0 To ColumnHeaders.GetUpperBound(0)
        lstColumnName.Items.Add(ColumnHeaders(i, 0), ColumnHeaders(i, 1) = "1")
      Next
    Catch ex As Exception
      Module1.ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

  ''' <summary>
  ''' Any checked item writes "1" and any unchecked item writes "0", overwriting every flag. The
  ''' list must still be in the order PopulateListBox added it.
  ''' </summary>
  Private Sub PopulateHeaderArray()
    Try
      Dim i As Short
      For i = 0 To ColumnHeaders.GetUpperBound(0)
        ColumnHeaders(i, 1) = IIf(lstColumnName.GetItemChecked(i), "1", "0")
      Next
    Catch ex As Exception
      Module1.ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub
  Private Sub ChkSelAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ChkSelAll.CheckedChanged

    Try
      ' Unchecking the box clears every item, not only the items it checked.
      If ChkSelAll.Checked Then
        For i As Integer = 0 To lstColumnName.Items.Count - 1
          lstColumnName.SetItemCheckState(i, CheckState.Checked)
        Next
      Else
        For i As Integer = 0 To lstColumnName.Items.Count - 1
          lstColumnName.SetItemCheckState(i, CheckState.Unchecked)
        Next
      End If

    Catch ex As Exception
      Module1.ErrorLog(ex.StackTrace, ex.ToString)
    End Try
  End Sub

End Class
