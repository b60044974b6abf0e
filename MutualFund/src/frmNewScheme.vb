''' <summary>
''' Scheme picker: lists the schemes of g_DSSchemeMaster (NSE/BSE, filtered by the typed text) and
''' hands the ticked ones to its caller as "SchemeCode,Exch" through AddScheme.
''' </summary>
Public Class frmNewScheme

    Public Event AddScheme(ByVal aSchemeCodes As ArrayList, ByVal Exch As Short)

    Private m_AllowMultiSelect As Boolean = True
    ''' <summary>
    ''' Codes build up over successive OK clicks and are emptied only by clearBuffer, so each
    ''' AddScheme event passes this same list, earlier picks included.
    ''' </summary>
    Private m_sSelectdCodes As New ArrayList

    Public Property MultiSelect() As Boolean
        Set(ByVal Value As Boolean)
            m_AllowMultiSelect = Value
            Grid1.MultiSelect = Value
        End Set
        Get
            MultiSelect = m_AllowMultiSelect
        End Get
    End Property

    Public Sub clearBuffer()
        m_sSelectdCodes.Clear()
    End Sub

    Private Sub frmNewScheme_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        FillGrid()
    End Sub

    Private Sub Filter_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNSE.CheckedChanged, chkBSE.CheckedChanged, txtCodeName.TextChanged
        FillGrid()
    End Sub

    Private Sub FillGrid()
        Try
            If g_DSSchemeMaster.Tables.Count = 0 Then Exit Sub
            ' Each ticked box adds a quoted code and the trailing '' closes the list, so both
            ' ticked gives "'N','B',''" and neither gives just "''", which shows no N or B
            ' schemes.
            Dim sExch As String = IIf(chkNSE.Checked, "'N',", "") & IIf(chkBSE.Checked, "'B',", "") & "''"
            Dim sText As String = txtCodeName.Text.Replace("'", "''")
            Dim DV As New DataView(g_DSSchemeMaster.Tables(0))
            ' Symbol must start with the typed text while Name may contain it anywhere; quotes
            ' were doubled above so the filter still parses.
            DV.RowFilter = "Exch IN (" & sExch & ") AND (Symbol LIKE '" & sText & "*' OR Name LIKE '*" & sText & "*')"
            ' ToTable(False, ...) keeps only these four columns and every matching row, duplicates
            ' included.
            Grid1.DataSource = DV.ToTable(False, "SchemeCode", "Exch", "Symbol", "Name")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click, Grid1.DoubleClick
        Try
            For Each r As DataGridViewRow In Grid1.SelectedRows
                m_sSelectdCodes.Add(r.Cells("SchemeCode").Value & "," & r.Cells("Exch").Value)
            Next
            If m_sSelectdCodes.Count > 0 Then
                ' The Exch argument is always 0 here; each entry carries its own exchange.
                RaiseEvent AddScheme(m_sSelectdCodes, 0)
            End If
            ' Hide ends ShowDialog only under .NET; a modal picker is closed instead.
            If Me.Modal Then Me.Close() Else Me.Hide()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Me.Modal Then Me.Close() Else Me.Hide()
    End Sub
End Class
