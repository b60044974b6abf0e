''' <summary>
''' Client Activation (TradeStationMain's Manager menu): lists the activation records of the manager's clients
''' that the back office holds (ClientActiData), one grid row per record, on opening and on Refresh.
''' </summary>
Public Class frmClientActivation

    ''' <summary>
    ''' Writes the shared gEmpId that btnRefresh_Click sends to ClientActiData and copies the same
    ''' value into gEmpName, so it must be set before the form loads for the first fetch to use it.
    ''' </summary>
    Public Property UserID() As String
        Get
            Return gEmpId
        End Get
        Set(ByVal Value As String)
            gEmpId = Value
            gEmpName = gEmpId
        End Set
    End Property

    Private Sub frmClientActivation_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        btnRefresh_Click(sender, e)
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRefresh.Click
        Try
            ' Every refresh fetches again. Any failure in the call, the decompression or the grid
            ' fill lands in the message box below.
            Dim ds As DataSet = DecompressDataSet(wserWire.ClientActiData(gEmpId), i_gDsRecePay)
            Grid.Clear()
            ' The grid drops to the header row, so an empty result leaves no rows from the
            ' previous refresh.
            Grid.Rows.Count = 1
            If ds Is Nothing OrElse ds.Tables.Count = 0 Then
                lbStatus.Text = "No records found"
                Exit Sub
            End If
            Dim dt As DataTable = ds.Tables(0)
            ' Column 0 stays a narrow row-header column, so table column c goes to grid column c +
            ' 1, and row 0 carries the column names.
            Grid.Cols.Count = dt.Columns.Count + 1
            For c As Integer = 0 To dt.Columns.Count - 1
                Grid.Rows(0).Item(c + 1) = dt.Columns(c).ColumnName
            Next
            For Each dr As DataRow In dt.Rows
                Dim r As C1.Win.C1FlexGrid.Row = Grid.Rows.Add()
                For c As Integer = 0 To dt.Columns.Count - 1
                    r.Item(c + 1) = dr(c)
                Next
            Next
            Grid.Cols(0).Width = 5
            lbStatus.Text = dt.Rows.Count & " records"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
