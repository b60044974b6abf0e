''' <summary>
''' A dialog for building a row-filter expression as text, testing it against the first table of
''' g_DSScripMaster and handing it back to the caller. Operand buttons and double-clicks on either
''' list insert text at the caret in txtQuery through DisplayQuery. Choosing a variable refills
''' lstValues with preset conditions for it. Test and OK run BuildQuery, which copies the text into
''' m_sBuildQuery and expands the combined exchange codes, then CheckQuery validates it. OK sets
''' DialogResult to OK only when validation passes, so callers should read m_sBuildQuery only after
''' that result.
''' </summary>
Public Class frmCriteriaBuilder

    ''' <summary>
    ''' Holds the expanded expression written by BuildQuery; it is empty until Test or OK is
    ''' pressed.
    ''' </summary>
    Public m_sBuildQuery As String
    ''' <summary>
    ''' The list handlers compare against positions in this array: 0 is Category, 1 is Exch, 4 is
    ''' LastRate and 14 is OffQty, so reordering it changes which presets appear.
    ''' </summary>
    Dim aVariables() As String = {"Category", "Exch", "ScripCode", "Series", "LastRate", "LastQty", "LastTradeTime", "OpenRate", "High", "Low", "PrevviousClose", "AvgRate", "BidQty", "BidRate", "OffQty", "OffRate"}
    Dim aValues1() As String = {"A Category", "B Category", "C Category", "D Category"}
    ''' <summary>
    ''' Matches aValues1 item for item; on double-click with Category selected, the display text is
    ''' swapped for the entry at the same index.
    ''' </summary>
    Dim aValues1_() As String = {"='A'", "='B'", "='C'", "='D'"}
    Dim aValues2() As String = {"= NSE Cash", "= NSE F&O", "= BSE Cash"}
    ''' <summary>
    ''' Matches aValues2 item for item; BuildQuery later expands these two-letter codes into
    ''' separate exchange and ExchType conditions.
    ''' </summary>
    Dim aValues2_() As String = {"='NC'", "='ND'", "='BC'"}
    ''' <summary>
    ''' Presets without a matching underscore array are inserted exactly as displayed.
    ''' </summary>
    Dim aValues3() As String = {">= 100", "<= 100"}
    Dim aValues4() As String = {">= 500000", ">= 1000000"}
    Dim aValues5() As String = {"EQ", "BE"}
    Dim aValues5_() As String = {"='EQ'", "='BE'"}

    Private Sub frmQueryBuilder_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.lstVariables.Items.AddRange(aVariables)
            ' Starts with the Category presets, which match list position 0.
            Me.lstValues.Items.AddRange(aValues1)
            Me.btnHelp.Enabled = False
            Me.btnUndo.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves every operand button and inserts the button's caption.
    ''' </summary>
    Private Sub btnOperands1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOperands1.Click, btnOperands2.Click, btnOperands3.Click, btnOperands4.Click, btnOperands5.Click, btnOperands6.Click, btnOperands7.Click, btnOperands8.Click, btnOperands9.Click, btnOperands10.Click, btnOperands11.Click, btnOperands12.Click, btnOperands13.Click, btnOperands14.Click
        Dim btn As Button
        btn = CType(sender, Button)
        DisplayQuery(btn.Text)
    End Sub

    Private Sub DisplayQuery(ByVal sText As String)
        Dim iSelectionStart As Integer, iSelectionLength As Integer
        Try
            With Me.txtQuery
                iSelectionStart = .SelectionStart
                ' Despite its name, this holds the end of the selection, so any selected text is
                ' replaced rather than kept.
                iSelectionLength = .SelectionStart + .SelectionLength
                ' Example: text "LastRate100" with the caret at 8 and sText ">=" gives "LastRate
                ' >=100"; each fragment gets a leading space.
                .Text = .Text.Substring(0, iSelectionStart) + " " + sText + .Text.Substring(iSelectionLength)
                ' When the insertion point was 0, the caret goes to the end of the text instead of
                ' just after the inserted fragment.
                If iSelectionStart = 0 Then
                    .SelectionStart = .TextLength
                Else
                    .SelectionStart = iSelectionStart + sText.Length + 1
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub BuildQuery()
        Dim iaValues5 As Short = -1
        Me.m_sBuildQuery = Me.txtQuery.Text
        ' Example: "Exch ='NC'" becomes "Exch ='N' AND ExchType='C'".
        Me.m_sBuildQuery = Me.m_sBuildQuery.Replace("'NC'", "'N' AND ExchType='C'")
        Me.m_sBuildQuery = Me.m_sBuildQuery.Replace("'ND'", "'N' AND ExchType='D'")
        Me.m_sBuildQuery = Me.m_sBuildQuery.Replace("'BC'", "'B' AND ExchType='C'")

    End Sub

    Private Sub lstVariables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVariables.DoubleClick, lstValues.DoubleClick
        Dim lst As ListBox
        Dim sp As String
        Dim iIndex As Short
        lst = CType(sender, ListBox)
        ' For lstVariables the caption itself, the column name, is inserted.
        sp = CStr(lst.SelectedItem)
        Try
            ' Only Category and Exch presets are translated; if the caption is not found, IndexOf
            ' gives -1, the array access throws, and the error is logged with nothing inserted.
            If lst.Name = "lstValues" Then
                If Me.lstVariables.SelectedIndex = 0 Then
                    iIndex = CShort(Array.IndexOf(aValues1, sp))
                    sp = aValues1_(iIndex)
                ElseIf Me.lstVariables.SelectedIndex = 1 Then
                    iIndex = CShort(Array.IndexOf(aValues2, sp))
                    sp = aValues2_(iIndex)
                End If
            End If
            DisplayQuery(sp)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub lstVariables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVariables.SelectedIndexChanged, lstValues.SelectedIndexChanged
        Dim lst As ListBox
        lst = CType(sender, ListBox)

        Try
            If lst.Name = "lstVariables" Then
                ' Variables without a preset array leave lstValues empty.
                Me.lstValues.Items.Clear()
                If lst.SelectedIndex = 0 Then
                    Me.lstValues.Items.AddRange(aValues1)
                ElseIf lst.SelectedIndex = 1 Then
                    Me.lstValues.Items.AddRange(aValues2)
                ElseIf lst.SelectedIndex = 4 Then
                    Me.lstValues.Items.AddRange(aValues3)
                ElseIf lst.SelectedIndex = 14 Then
                    Me.lstValues.Items.AddRange(aValues4)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click, btnTest.Click, btnOK.Click, btnSave.Click, btnClose.Click, _
                                                                               btnLoad.Click, btnHelp.Click, btnUndo.Click
        ' The Finally block restores the cursor, including on the Exit Sub paths.
        Me.Cursor = Cursors.WaitCursor

        Try
            If sender.Equals(btnClear) Then
                Me.txtQuery.Text = ""
            ElseIf sender.Equals(btnTest) Then
                BuildQuery()
                ' Test reports the validation result in lblTrueFalse and leaves the dialog open.
                If CheckQuery(m_sBuildQuery) = False Then
                    Me.lblTrueFalse.Text = "False"
                    Me.lblTrueFalse.ForeColor = Color.DarkRed
                    Exit Sub
                End If
                Me.lblTrueFalse.Text = "True"
                Me.lblTrueFalse.ForeColor = Color.DarkGreen
            ElseIf sender.Equals(btnOK) Then
                BuildQuery()
                ' On failure, OK leaves the dialog open with the label showing False.
                If CheckQuery(m_sBuildQuery) = False Then
                    Me.lblTrueFalse.Text = "False"
                    Me.lblTrueFalse.ForeColor = Color.DarkRed
                    Exit Sub
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            ElseIf sender.Equals(Me.btnClose) Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf sender.Equals(btnLoad) Then
                OFD1.Filter = "Text File|*.txt"
                If OFD1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' The loaded text replaces the whole query.
                    txtQuery.Text = Functions.MyFileIO.ReadLog(OFD1.FileName)
                End If
            ElseIf sender.Equals(btnSave) Then
                SFD1.Filter = "Text File|*.txt"
                If SFD1.ShowDialog = Windows.Forms.DialogResult.OK Then
                    Functions.MyFileIO.WriteToFile(SFD1.FileName, txtQuery.Text, True)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Function CheckQuery(ByVal sSQL As String) As Boolean
        Dim drScrips() As System.Data.DataRow
        Try
            ' DataTable.Select parses and runs the expression against the table's columns; a
            ' syntax error or an unknown column throws, so True only means the expression
            ' evaluated. The returned rows are not used.
            drScrips = g_DSScripMaster.Tables(0).Select(sSQL)
            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            Return False
        End Try
    End Function
End Class
