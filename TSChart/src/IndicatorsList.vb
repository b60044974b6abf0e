' Lists the active indicators by instance name and lets the user delete one. LoadList must run
' first: it keeps the caller's list and fills ListView1. The delete button matches the selected
' row's text to an instance name and raises DeleteIndicator with that definition, but never
' removes it from ActiveIndicators itself.
Imports System.Windows.Forms
Friend Class IndicatorsList
    Public Event DeleteIndicator(ByVal Ind As IndicatorDefination)
    Private ActiveIndicators As List(Of IndicatorDefination)
    Public Sub LoadList(ByVal p_ActiveIndicators As List(Of IndicatorDefination))
        Try
            ' The caller's list object itself is kept, so the delete lookup sees the caller's
            ' later changes.
            ActiveIndicators = p_ActiveIndicators
            ' Clear drops the columns as well as the items, so the column is added again on every
            ' load.
            ListView1.Clear()
            ListView1.Columns.Add("Indicator", Me.Width - 15, HorizontalAlignment.Left)
            Dim arItems(1) As String
            Dim i As Integer
            Dim lvi As System.Windows.Forms.ListViewItem
            For i = 0 To p_ActiveIndicators.Count - 1
                ReDim arItems(3)
                arItems(0) = p_ActiveIndicators(i).InstanceName
                lvi = New System.Windows.Forms.ListViewItem(arItems)
                ListView1.Items.Add(lvi)
            Next
            ListView1.Refresh()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub cmdDelIndicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelIndicator.Click
        Try
            If ListView1.SelectedItems.Count > 0 Then
                Dim selItem As System.Windows.Forms.ListViewItem = ListView1.SelectedItems(0)
                ' Searching from the end means that with duplicate instance names only the last
                ' match is raised, once per click.
                For i As Integer = ActiveIndicators.Count - 1 To 0 Step -1
                    If selItem.Text = ActiveIndicators(i).InstanceName Then
                        RaiseEvent DeleteIndicator(ActiveIndicators(i))
                        ' The row is removed only when a name matched; otherwise it stays.
                        ListView1.Items.Remove(selItem)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
