''' <summary>
''' Lets the user add and remove price alerts, each holding a scrip, a direction, a rate, a time
''' stamp and a message, kept in the shared g_PriceAlertDS dataset and persisted through
''' MyXMLHandler. A scrip is chosen in a frmNewScrip selector whose AddScrips event fills m_sExch
''' and m_sCode, which btnAdd_Click then writes into a comma-joined record and into a new grid row.
''' UpdateGridInformation rebuilds the grid from the dataset rows whose Executed field is '0', on
''' load and whenever the form gets focus, and re-calls itself on the UI thread when needed.
''' Deleting matches the selected grid row back to a dataset row by scrip code and alert time, so
''' all three places format that time the same way. Size and position given through the write-only
''' properties before the form loads are applied in Load.
''' </summary>
Public Class frmPriceAlert

#Region "Grid Columns"

    ''' <summary>
    ''' Grid column positions, which also match the dataset column order read in
    ''' UpdateGridInformation; elsewhere the code uses the literal indexes 0 to 6 in this same
    ''' order.
    ''' </summary>
    Private Const iExch As Int16 = 0
    Private Const iCode As Int16 = 1
    Private Const iName As Int16 = 2
    Private Const iIndicator As Int16 = 3
    Private Const iRate As Int16 = 4
    Private Const iTime As Int16 = 5
    Private Const iMessage As Int16 = 6
#End Region

#Region "Private Variables - Objects"
    Private WithEvents objAddScrip As frmNewScrip
#End Region

#Region "Private Variables"
    ''' <summary>
    ''' Set only by objAddScrip_AddScrips and read by btnAdd_Click; ClearControls leaves them
    ''' unchanged.
    ''' </summary>
    Private m_sExch As String
    Private m_sCode As Integer

    ''' <summary>
    ''' Zero means not set; Load applies these only when the height is above 10, so the designer
    ''' layout is kept otherwise.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' The Object value is converted to Integer on assignment, so a value that cannot convert
    ''' throws here.
    ''' </summary>
    Public WriteOnly Property pLeft() As Object
        Set(ByVal value As Object)
            m_iLeft = value
        End Set
    End Property
    Public WriteOnly Property pTop() As Object
        Set(ByVal value As Object)
            m_iTop = value
        End Set
    End Property
    Public WriteOnly Property pHeight() As Object
        Set(ByVal value As Object)
            m_iHeight = value
        End Set
    End Property
    Public WriteOnly Property pWidth() As Object
        Set(ByVal value As Object)
            m_iWidth = value
        End Set
    End Property

#End Region

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            UserActionLog("frmPriceAlert", "btnAdd_Click", g_OrderRequestCode)
            Dim iRowCount As Integer = 0
            Dim sIndicator As String = ""
            Dim sData As String
            Dim sAlertTime As String
            Dim iIndicator As Int16

            If Trim(quavotraScrip.Text) = "" Then
                MsgBox("Please enter the scrip name", MsgBoxStyle.Exclamation, "Message")
                ' Focus goes to the selector button because quavotraScrip is disabled and is only
                ' filled from the scrip selector.
                btnShowScrip.Focus()
                Exit Sub
            End If

            If Trim(quavotraMessage.Text) = "" Then
                MsgBox("Please enter the message", MsgBoxStyle.Exclamation, "Message")
                quavotraMessage.Focus()
                Exit Sub
            End If

            If Trim(QuavotraRate.Text) = "" Then
                MsgBox("Please enter the rate", MsgBoxStyle.Exclamation, "Message")
                QuavotraRate.Focus()
                Exit Sub
            End If

            ' If neither option is checked, sIndicator stays empty and iIndicator stays 0, which a
            ' later grid refresh shows as "<=".
            If OptGreater.Checked() Then
                sIndicator = ">="
                iIndicator = 1
            ElseIf optLess.Checked() Then
                sIndicator = "<="
                iIndicator = 0
            End If

            Me.Cursor = Cursors.WaitCursor

            ' The dd/MMM/yyyy hh:mm:ss tt pattern must match the one used by btnDelete_Click and
            ' UpdateGridInformation, or the delete filter finds no row.
            sAlertTime = Format(CDate(GetDateTimeF()), "dd/MMM/yyyy hh:mm:ss tt")
            ' Field order is exchange, code, name, indicator (1 or 0), rate, time, message, and a
            ' final 0 that UpdateGridInformation reads as Executed='0'; for example
            ' "exch,code,name,1,250.50,<time>,msg,0".
            sData = m_sExch & "," & m_sCode & "," & quavotraScrip.Text.Trim & "," & iIndicator & "," & QuavotraRate.Text & ","
            sData &= sAlertTime & "," & quavotraMessage.Text & "," & 0
            ' CreatePriceAlertInXML is used when the dataset has no table or an empty first table,
            ' createPriceAlertInDS otherwise.
            If g_PriceAlertDS.Tables.Count <= 0 Then
                MyXMLHandler.CreatePriceAlertInXML(sData)
            Else
                If g_PriceAlertDS.Tables(0).Rows.Count <= 0 Then
                    MyXMLHandler.CreatePriceAlertInXML(sData)
                Else
                    MyXMLHandler.createPriceAlertInDS(sData)
                End If
            End If

            ' The new row is appended directly instead of rebuilding the whole grid, with cells in
            ' the same order as the record.
            iRowCount = Grid1.Rows.Add()
            Grid1.Rows(iRowCount).Cells(0).Value = m_sExch
            Grid1.Rows(iRowCount).Cells(1).Value = m_sCode
            Grid1.Rows(iRowCount).Cells(2).Value = quavotraScrip.Text.Trim
            Grid1.Rows(iRowCount).Cells(3).Value = sIndicator
            Grid1.Rows(iRowCount).Cells(4).Value = QuavotraRate.Text
            Grid1.Rows(iRowCount).Cells(5).Value = sAlertTime
            Grid1.Rows(iRowCount).Cells(6).Value = quavotraMessage.Text

            ClearControls()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ClearControls()
        quavotraScrip.Clear()
        QuavotraRate.Clear()
        quavotraMessage.Clear()
    End Sub

    Private Sub btnShowScrip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowScrip.Click
        Try
            UserActionLog("frmPriceAlert", "btnShowScrip_Click", g_OrderRequestCode)
            OpenScripSelection(objAddScrip, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub objAddScrip_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) Handles objAddScrip.AddScrips
        Dim sFilter As String = ""
        Dim dr() As DataRow = New DataRow() {}
        Try
            ' An empty list leaves the current scrip unchanged; when several codes arrive, only
            ' the first is used.
            If sScripCodes.Count <= 0 Then Exit Sub

            m_sCode = sScripCodes(0)
            sFilter = "ScripCode ='" & m_sCode & "'"
            dr = GetDataRow(g_DSScripMaster, sFilter)
            ' m_sCode is already updated at this point, so when no master row matches, the
            ' exchange and name keep their previous values.
            If dr.GetUpperBound(0) >= 0 Then
                m_sExch = dr(0)("exch")
                quavotraScrip.Text = dr(0)("Name")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim sFilter As String = ""
        Dim drScrip() As DataRow
        Dim dtAlertDate As Date

        Me.Cursor = Cursors.WaitCursor

        Try
            UserActionLog("frmPriceAlert", "btnDelete_Click", g_OrderRequestCode & "")

            ' The time cell is parsed back to a Date and re-formatted into a #...# date literal,
            ' so the filter becomes e.g. ScripCode='123' AND AlertDT=#<time>#.
            If Grid1.CurrentRow.Index >= 0 Then
                dtAlertDate = Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(iTime).Value)

                sFilter &= "ScripCode='" & Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(iCode).Value) & "'"
                sFilter &= " AND AlertDT=#" & Format(dtAlertDate, "dd/MMM/yyyy hh:mm:ss tt") & "#"
                drScrip = GetDataRow(g_PriceAlertDS, sFilter)
                If drScrip.GetUpperBound(0) >= 0 Then
                    ' The dataset row is removed and committed, the whole dataset is written out,
                    ' and only then is the grid row removed, so both stay in step only when a
                    ' match was found.
                    g_PriceAlertDS.Tables(0).Rows.Remove(drScrip(0))
                    g_PriceAlertDS.Tables(0).AcceptChanges()
                    MyXMLHandler.WriteInPriceAlert(g_PriceAlertDS)
                    Grid1.Rows.RemoveAt(Grid1.CurrentRow.Index)
                End If
            End If

            ' Re-run after a removal so the button is disabled once the grid is empty.
            EnableDelete()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        EnableDelete()
    End Sub

    ''' <summary>
    ''' Delete is enabled only when the grid has rows and a current row; a missing CurrentRow throws
    ''' and is logged instead.
    ''' </summary>
    Private Sub EnableDelete()
        Try
            If Grid1.Rows.Count > 0 Then
                If Grid1.CurrentRow.Index >= 0 Then
                    btnDelete.Enabled = True
                Else
                    btnDelete.Enabled = False
                End If
            Else
                btnDelete.Enabled = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' The grid is rebuilt on every focus, so rows whose Executed flag has changed in the dataset
    ''' drop out.
    ''' </summary>
    Private Sub frmPriceAlert_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            UpdateGridInformation()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmPriceAlert_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub
    Private Sub frmPriceAlert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            gridColorSetting(Grid1, iCode, "#0")
            gridColorSetting(Grid1, iRate, "#0.00")

            ' The threshold of 10 guards against applying the zero defaults.
            If m_iHeight > 10 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If

            UpdateGridInformation()

            ' Sizes are fitted to the form width once here, and the anchors then keep those
            ' margins as the form is resized.
            Grid1.Width = Me.Width - 35
            quavotraMessage.Width = Me.Width - quavotraMessage.Left - 10
            btnDelete.Left = Me.Width - (btnDelete.Width + 10)
            btnAdd.Left = btnDelete.Left - (btnAdd.Width + 3)

            Grid1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom
            btnAdd.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            btnDelete.Anchor = AnchorStyles.Right Or AnchorStyles.Top
            quavotraMessage.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub cUpdateGridInformation()
    Public Sub UpdateGridInformation()
        Try
            ' When called off the UI thread, the method re-invokes itself there and exits, so the
            ' body runs only once, on the UI thread.
            If Me.InvokeRequired Then
                Dim d As New cUpdateGridInformation(AddressOf UpdateGridInformation)
                Me.Invoke(d, New Object() {})
                Exit Sub
            End If
            Dim dr() As DataRow
            Dim iCount As Integer
            ' Clears all existing rows before re-adding.
            Grid1.RowCount = 0

            If g_PriceAlertDS.Tables.Count > 0 Then
                ' Only alerts with Executed='0' are shown; columns are read by position, not by
                ' name.
                dr = g_PriceAlertDS.Tables(0).Select("Executed='0'")
                If dr.GetUpperBound(0) >= 0 Then
                    For iCount = 0 To dr.GetUpperBound(0)
                        Grid1.Rows.Add()
                        Grid1.Rows(iCount).Cells(0).Value = dr(iCount)(0)
                        Grid1.Rows(iCount).Cells(1).Value = dr(iCount)(1)
                        Grid1.Rows(iCount).Cells(2).Value = dr(iCount)(2)
                        ' An indicator of 1 shows ">="; any other value shows "<=".
                        If dr(iCount)(3) = 1 Then
                            Grid1.Rows(iCount).Cells(3).Value = ">="
                        Else
                            Grid1.Rows(iCount).Cells(3).Value = "<="
                        End If
                        Grid1.Rows(iCount).Cells(4).Value = dr(iCount)(4)
                        Grid1.Rows(iCount).Cells(5).Value = Format(CDate(dr(iCount)(5)), "dd/MMM/yyyy hh:mm:ss tt")
                        Grid1.Rows(iCount).Cells(6).Value = dr(iCount)(6)
                    Next
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub objAddScrip_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles objAddScrip.FormClosing
        ' Drops the reference when the selector closes, so the next OpenScripSelection call is
        ' passed Nothing instead of the closed form.
        objAddScrip = Nothing
    End Sub
End Class
