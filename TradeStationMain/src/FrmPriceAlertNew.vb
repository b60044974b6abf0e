''' <summary>
''' A form for creating and deleting price alerts on a chosen scrip, kept in the shared dictionary
''' g_PriceAlertDetail. Choosing a scrip in ScripAdd1 stores its exchange, exchange type and code in
''' fields, and btnAdd_Click later reads those fields to build the alert. The add and delete
''' handlers change the dictionary and then write the whole of it to the file g_pAlert.
''' UpdateGridInformation rebuilds Grid1 from that dictionary, so the grid and the stored alerts
''' line up again after a delete or when the form gains focus. A scrip must be picked before adding,
''' because btnAdd_Click refuses to proceed while lblScripName is blank.
''' </summary>
Public Class FrmPriceAlertNew

#Region "Declaration & Functions Related to Position"

    ''' <summary>
    ''' UpdateGridInformation uses this delegate to call itself again on the UI thread.
    ''' </summary>
    Private Delegate Sub cUpdateGridInformation()

    ''' <summary>
    ''' These constants name Grid1's thirteen column positions, 0 to 12, which the fill code writes
    ''' to by literal number.
    ''' </summary>
    Private Const iID As Int16 = 0
    Private Const iExch As Int16 = 1
    Private Const iExchType As Int16 = 2
    Private Const iCode As Int16 = 3
    Private Const iName As Int16 = 4
    Private Const iIndicator As Int16 = 5
    Private Const iRate As Int16 = 6
    Private Const iVolIndicator As Int16 = 7
    Private Const iVolume As Int16 = 8
    Private Const iChnIndicator As Int16 = 9
    Private Const iChange As Int16 = 10
    Private Const iTime As Int16 = 11
    Private Const iMessage As Int16 = 12

    ''' <summary>
    ''' ScripAdd1_OnScripAdd sets these three fields, and btnAdd_Click reads them to build both the
    ''' dictionary key and the alert. Assigning the Scripcode string to the Integer m_sCode converts
    ''' it, and a failed conversion ends up in that handler's Catch.
    ''' </summary>
    Private m_sExch As String
    Private m_sCode As Integer
    Private m_sExchType As String

    ''' <summary>
    ''' These all start at 0, so Load keeps the designer size and position unless a caller has set
    ''' pHeight to more than 10.
    ''' </summary>
    Private m_iLeft As Integer = 0
    Private m_iTop As Integer = 0
    Private m_iHeight As Integer = 0
    Private m_iWidth As Integer = 0

    ''' <summary>
    ''' These geometry setters take Object and convert it to Integer when assigned. They only have
    ''' an effect if they are set before the form loads.
    ''' </summary>
    Public WriteOnly Property pLeft() As Object
        Set(ByVal Value As Object)
            m_iLeft = Value
        End Set
    End Property
    Public WriteOnly Property pTop() As Object
        Set(ByVal Value As Object)
            m_iTop = Value
        End Set
    End Property
    Public WriteOnly Property pHeight() As Object
        Set(ByVal Value As Object)
            m_iHeight = Value
        End Set
    End Property
    Public WriteOnly Property pWidth() As Object
        Set(ByVal Value As Object)
            m_iWidth = Value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' This runs when a scrip is picked. It records the scrip's identity, shows "FullName ( code )
    ''' " in the label that btnAdd_Click checks, and resets the three criteria boxes.
    ''' </summary>
    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String) Handles ScripAdd1.OnScripAdd

        Try

            m_sExch = Exch
            m_sExchType = ExchType
            m_sCode = Scripcode
            lblScripName.Text = ScripFullName & " ( " & Scripcode & " ) "

            ' An exchange type of "U" allows 4 decimal places in the rate, volume and change
            ' boxes, and every other type allows 2. The boxes are then cleared so values typed for
            ' the previous scrip don't carry over.
            If m_sExchType = "U" Then
                QuavotraRate.DecimalPlaces = 4
                QuavotraVolume.DecimalPlaces = 4
                QuavotraChange.DecimalPlaces = 4
            Else
                QuavotraRate.DecimalPlaces = 2
                QuavotraVolume.DecimalPlaces = 2
                QuavotraChange.DecimalPlaces = 2
            End If

            QuavotraRate.Text = String.Empty
            QuavotraVolume.Text = String.Empty
            QuavotraChange.Text = String.Empty
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' This widens the form to a minimum width for each segment but never shrinks it. The match
    ''' ignores case through ToUpper, and an unrecognised segment leaves the width alone.
    ''' </summary>
    Private Sub ScripAdd1_OnExchTypeChange(ByVal ExchType As String)
        Try
            If ExchType.ToUpper = "EQUITY" Then
                If Me.Width < 336 Then Me.Width = 336
            ElseIf ExchType.ToUpper = "FUTURES" Then
                If Me.Width < 369 Then Me.Width = 369
            ElseIf ExchType.ToUpper = "OPTIONS" Then
                If Me.Width < 475 Then Me.Width = 475
            ElseIf ExchType.ToUpper = "CURRENCY" Then
                If Me.Width < 370 Then Me.Width = 370
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            UserActionLog("FrmPriceAlertNew", "btnAdd_Click", g_OrderRequestCode)

            Dim RateAlertscrip As New PriceAlertMaster
            Dim PriAlert As New PriceAlert
            Dim iRow As Integer = 0
            Dim sScrip As String = ""
            Dim dDate As Date
            Dim sVInd As String = ""
            Dim sCInd As String = ""
            Dim sChange As String = ""

            ' Checks run in this order: scrip, then at least one of rate, volume or change, then
            ' message. The first one that fails shows a message and exits before anything is
            ' stored.
            If Trim(lblScripName.Text) = "" Then
                MsgBox("Please enter the scrip name", MsgBoxStyle.Exclamation, "Trade Station")
                lblScripName.Focus()
                Exit Sub
            ElseIf Trim(QuavotraRate.Text) = "" And Trim(QuavotraChange.Text) = "" And Trim(QuavotraVolume.Text) = "" Then
                MsgBox("Please enter the Rate Or Volume Or %Change", MsgBoxStyle.Exclamation, "Trade Station")
                QuavotraRate.Focus()
                Exit Sub
            ElseIf Trim(quavotraMessage.Text) = "" Then
                MsgBox("Please enter the message", MsgBoxStyle.Exclamation, "Trade Station")
                quavotraMessage.Focus()
                Exit Sub
            End If

            ' Indicators use 1 for ">=", 2 for "<=" and 0 for an unused criterion, and
            ' UpdateGridInformation decodes them the same way. An empty box stores 0 with
            ' indicator 0.
            If QuavotraRate.Text <> "" Then
                PriAlert.Rate = QuavotraRate.Text
                If OptGreater.Checked Then
                    PriAlert.RateIndicator = 1
                    sScrip = ">="
                ElseIf optLess.Checked Then
                    PriAlert.RateIndicator = 2
                    sScrip = "<="
                End If
            Else
                PriAlert.Rate = 0
                PriAlert.RateIndicator = 0
            End If

            If QuavotraVolume.Text <> "" Then
                PriAlert.TotVolume = QuavotraVolume.Text
                ' The nested IIf gives ">=" only when rdbVolGrater is checked and "<=" in every
                ' other case, including when neither button is checked.
                sVInd = IIf(rdbVolGrater.Checked = True, ">=", IIf(rdbVolLess.Checked = True, "<=", "<="))

                If rdbVolGrater.Checked Then
                    PriAlert.TotVolumeIndicator = 1
                ElseIf rdbVolLess.Checked Then
                    PriAlert.TotVolumeIndicator = 2
                End If
            Else
                PriAlert.TotVolume = 0
                PriAlert.TotVolumeIndicator = 0
            End If

            If QuavotraChange.Text <> "" Then
                ' The chosen sign is prepended to the entered value, so the stored PerChange and
                ' grid cell 10 both carry it. For example, "-" and "2.50" become "-2.50". The box
                ' itself keeps the unsigned value.
                sChange = cmbSign.SelectedItem + QuavotraChange.Text
                ' This works like sVInd: ">=" only when rdbChnGrater is checked, otherwise "<=".
                sCInd = IIf(rdbChnGrater.Checked = True, ">=", IIf(rdbChnLess.Checked = True, "<=", "<="))
                PriAlert.PerChange = sChange
                If rdbChnGrater.Checked Then
                    PriAlert.PerChangeIndicator = 1
                ElseIf rdbChnLess.Checked Then
                    PriAlert.PerChangeIndicator = 2
                End If
            Else
                PriAlert.PerChange = 0
                PriAlert.PerChangeIndicator = 0
            End If

            Cursor = Cursors.WaitCursor
            ' This one timestamp is saved as AlertDate and also formatted into the new grid row,
            ' so both show the same time.
            dDate = GetDateTimeF()

            PriAlert.Exch = m_sExch
            PriAlert.ExchType = m_sExchType
            PriAlert.Token = m_sCode
            PriAlert.ScripName = Trim(lblScripName.Text)
            PriAlert.AlertDate = dDate
            PriAlert.message = quavotraMessage.Text

            ' The key is exchange, exchange type and code joined without a separator; for example
            ' "N", "C" and 500 give "NC500". btnDelete_Click rebuilds the same key from grid cells
            ' 1 to 3.
            If g_PriceAlertDetail.ContainsKey(m_sExch & m_sExchType & m_sCode) = False Then
                ' The first alert for a key gets ID 1. Later alerts get the last list entry's ID
                ' plus 1, so a list holding IDs 1 and 3 gives the new alert ID 4.
                PriAlert.ID = 1
                RateAlertscrip.PriAlert.Add(PriAlert)

                g_PriceAlertDetail.Add(m_sExch & m_sExchType & m_sCode, RateAlertscrip)
                GroupHandler.SerializeHash2File(g_PriceAlertDetail, g_pAlert)
            Else

                ' The list can't be empty here, because btnDelete_Click removes a key once its
                ' list runs out, so Count - 1 is always a valid index.
                RateAlertscrip = g_PriceAlertDetail(m_sExch & m_sExchType & m_sCode)
                Dim RaiseAlert1 As PriceAlert = RateAlertscrip.PriAlert(RateAlertscrip.PriAlert.Count - 1)
                PriAlert.ID = RaiseAlert1.ID + 1
                RateAlertscrip.PriAlert.Add(PriAlert)
                ' The same object is removed and then added back under the same key. Its list
                ' already holds the new alert, so the dictionary contents stay the same apart from
                ' that addition.
                g_PriceAlertDetail.Remove(m_sExch & m_sExchType & m_sCode)
                g_PriceAlertDetail.Add(m_sExch & m_sExchType & m_sCode, RateAlertscrip)
                GroupHandler.SerializeHash2File(g_PriceAlertDetail, g_pAlert)
            End If

            ' The new row is appended directly rather than by rebuilding the grid. Cells 6 and 8
            ' take the raw box text, so an unused rate or volume shows blank here, while a rebuild
            ' shows the stored 0 for rate.
            iRow = Grid1.Rows.Add()
            Grid1.Rows(iRow).Cells(0).Value = PriAlert.ID
            Grid1.Rows(iRow).Cells(1).Value = m_sExch
            Grid1.Rows(iRow).Cells(2).Value = m_sExchType
            Grid1.Rows(iRow).Cells(3).Value = m_sCode
            Grid1.Rows(iRow).Cells(4).Value = Trim(lblScripName.Text)
            Grid1.Rows(iRow).Cells(5).Value = sScrip
            Grid1.Rows(iRow).Cells(6).Value = QuavotraRate.Text
            Grid1.Rows(iRow).Cells(7).Value = sVInd
            Grid1.Rows(iRow).Cells(8).Value = QuavotraVolume.Text
            Grid1.Rows(iRow).Cells(9).Value = sCInd
            Grid1.Rows(iRow).Cells(10).Value = sChange
            Grid1.Rows(iRow).Cells(11).Value = Format(dDate, "dd/MMM/yyyy hh:mm:ss tt")
            Grid1.Rows(iRow).Cells(12).Value = quavotraMessage.Text

            ' The code is recorded once in g_RequestedScrip1 as a string key and value; a code
            ' already there is skipped.
            If g_RequestedScrip1.ContainsKey(CStr(m_sCode)) = False Then
                g_RequestedScrip1.Add(CStr(m_sCode), CStr(m_sCode))
            End If
            ' This clears the scrip label as well, so the next Add must follow another scrip
            ' selection.
            ClearControls()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' This resets the entry controls so the next alert starts with every "greater" option checked
    ''' and the first sign item selected.
    ''' </summary>
    Private Sub ClearControls()
        Try
            lblScripName.Text = ""
            QuavotraRate.Clear()
            quavotraMessage.Clear()
            QuavotraChange.Clear()
            QuavotraVolume.Clear()
            quavotraMessage.Clear()
            OptGreater.Checked = True
            rdbChnGrater.Checked = True
            rdbVolGrater.Checked = True
            cmbSign.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The alert's ID comes from cell 0 of the current row and its key from cells 1 to 3. Only the
    ''' first alert with that ID is removed from that key's list. The grid is rebuilt in Finally, so
    ''' it matches the dictionary even when an error is logged.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim m_iToken As Integer
        Dim m_sScrip As String = ""
        Dim m_sExch As String = ""
        Dim m_sExchType As String = ""

        Cursor = Cursors.WaitCursor
        Try
            UserActionLog("frmPriceAlert", "btnDelete_Click", g_OrderRequestCode & "")

            If Grid1.CurrentRow.Index >= 0 Then

                m_sScrip = Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(3).Value)
                m_sExch = Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(1).Value)
                m_sExchType = Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(2).Value)
                m_iToken = Trim(Grid1.Rows(Grid1.CurrentRow.Index).Cells(0).Value)

                ' A key the dictionary doesn't hold is skipped, but the file is still rewritten
                ' below.
                If g_PriceAlertDetail.ContainsKey(m_sExch + m_sExchType + m_sScrip) Then
                    Dim RateAlertScrip As New PriceAlertMaster
                    RateAlertScrip = g_PriceAlertDetail.Item(m_sExch + m_sExchType + m_sScrip)
                    ' The loop goes from 1 to Count and reads index i - 1. Exit For comes right
                    ' after RemoveAt, so the loop never continues over the shifted indexes.
                    For i As Integer = 1 To RateAlertScrip.PriAlert.Count
                        Dim PriAlert1 As New PriceAlert
                        PriAlert1 = RateAlertScrip.PriAlert(i - 1)
                        If PriAlert1.ID = m_iToken Then
                            RateAlertScrip.PriAlert.RemoveAt(i - 1)
                            Exit For
                        End If
                    Next
                    ' Dropping an emptied list means the next alert added for that scrip starts
                    ' again at ID 1 and never reads a last entry from an empty list.
                    If RateAlertScrip.PriAlert.Count = 0 Then g_PriceAlertDetail.Remove(m_sExch + m_sExchType + m_sScrip)
                End If
            End If
            GroupHandler.SerializeHash2File(g_PriceAlertDetail, g_pAlert)
            EnableDelete()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            UpdateGridInformation()
            EnableDelete()
            Cursor = Cursors.Default
        End Try
    End Sub
    Private Sub Grid1_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid1.CellClick
        Try
            EnableDelete()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Delete is enabled only when the grid has rows and a current row exists; otherwise it is
    ''' disabled.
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
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilding the grid whenever the form gains focus shows alert changes made elsewhere.
    ''' </summary>
    Private Sub FrmPriceAlert_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.GotFocus
        Try
            Me.UpdateGridInformation()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub FrmPriceAlert_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub FrmPriceAlert_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            gridColorSetting(Grid1, 3, "#0")
            gridColorSetting(Grid1, 6, "#0.00")

            ' Saved geometry is applied only when the height is over 10. Width, left and top are
            ' taken without checks.
            If m_iHeight > 10 Then
                Me.Height = m_iHeight
                Me.Width = m_iWidth
                Me.Left = m_iLeft
                Me.Top = m_iTop
            End If

            UpdateGridInformation()
            ' Selecting the first sign item gives btnAdd_Click a sign to put in front of the
            ' change value.
            cmbSign.SelectedIndex = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' This is public and may be called from other threads. Off the UI thread it re-invokes itself
    ''' through the delegate with a synchronous Invoke. On the UI thread it clears Grid1 and adds
    ''' one row for each alert, key by key in dictionary order.
    ''' </summary>
    Public Sub UpdateGridInformation()
        Try
            If Me.InvokeRequired Then
                Dim sh As New cUpdateGridInformation(AddressOf UpdateGridInformation)
                Me.Invoke(sh)
            Else

                Dim iRow As Integer = 0
                ' The grid starts empty, so iRow, counting up from 0, always equals the index of
                ' the row just added.
                Grid1.RowCount = 0

                For Each key As String In g_PriceAlertDetail.Keys
                    Dim RateAlertScrip As New PriceAlertMaster
                    RateAlertScrip = g_PriceAlertDetail.Item(key)
                    Dim PriAlert As New PriceAlert
                    Dim i As Integer = 0

                    While i < RateAlertScrip.PriAlert.Count
                        PriAlert = RateAlertScrip.PriAlert(i)

                        Grid1.Rows.Add()
                        Grid1.Rows(iRow).Cells(0).Value = PriAlert.ID
                        Grid1.Rows(iRow).Cells(1).Value = PriAlert.Exch
                        Grid1.Rows(iRow).Cells(2).Value = PriAlert.ExchType
                        Grid1.Rows(iRow).Cells(3).Value = PriAlert.Token
                        Grid1.Rows(iRow).Cells(4).Value = PriAlert.ScripName
                        ' An indicator of 1 shows ">=", any other non-zero value shows "<=", and 0
                        ' leaves the cell blank. Rate is written even when it is 0.
                        If PriAlert.RateIndicator <> 0 Then
                            If PriAlert.RateIndicator = 1 Then
                                Grid1.Rows(iRow).Cells(5).Value = ">="
                            Else
                                Grid1.Rows(iRow).Cells(5).Value = "<="
                            End If
                        End If
                        Grid1.Rows(iRow).Cells(6).Value = PriAlert.Rate

                        ' An unused volume criterion fills both its indicator and value cells with
                        ' a single space.
                        If PriAlert.TotVolumeIndicator <> 0 Then
                            If PriAlert.TotVolumeIndicator = 1 Then
                                Grid1.Rows(iRow).Cells(7).Value = ">="
                            Else
                                Grid1.Rows(iRow).Cells(7).Value = "<="
                            End If
                            Grid1.Rows(iRow).Cells(8).Value = PriAlert.TotVolume
                        Else
                            Grid1.Rows(iRow).Cells(7).Value = " "
                            Grid1.Rows(iRow).Cells(8).Value = " "
                        End If
                        If PriAlert.PerChangeIndicator <> 0 Then
                            If PriAlert.PerChangeIndicator = 1 Then
                                Grid1.Rows(iRow).Cells(9).Value = ">="
                            Else
                                Grid1.Rows(iRow).Cells(9).Value = "<="
                            End If
                            Grid1.Rows(iRow).Cells(10).Value = PriAlert.PerChange
                        Else
                            Grid1.Rows(iRow).Cells(10).Value = " "
                            Grid1.Rows(iRow).Cells(10).Value = " "
                        End If

                        ' This uses the same date format as btnAdd_Click, so rebuilt rows look the
                        ' same as rows added directly.
                        Grid1.Rows(iRow).Cells(11).Value = Format(PriAlert.AlertDate, "dd/MMM/yyyy hh:mm:ss tt")
                        Grid1.Rows(iRow).Cells(12).Value = PriAlert.message

                        i = i + 1
                        iRow = iRow + 1

                    End While
                Next
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' ScripAdd1 has a Handles clause, so it is a WithEvents field, and setting it to Nothing
    ''' detaches OnScripAdd from this form.
    ''' </summary>
    Private Sub FrmPriceAlertNew_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ScripAdd1 = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub


End Class
