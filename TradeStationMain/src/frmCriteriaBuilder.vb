' Lets the user build a row-filter expression in a text box from operator button captions and list
' items, then checks it by running it as a DataTable.Select filter on the first table of
' g_DSScripMaster. Double-clicking a Category or Exch value inserts a quoted code taken from a
' parallel array. BuildQuery then expands each combined exchange code into an Exch plus ExchType
' condition and stores the result in m_sBuildQuery. OK closes the form with DialogResult.OK only
' when that filter runs without throwing, so a caller reads m_sBuildQuery after an OK result. Load
' and Save move the raw, untranslated text box contents to and from text files.
Option Strict On

Public Class frmCriteriaBuilder
    ''' <summary>
    ''' Set only by BuildQuery, on Test or OK, and it holds the translated text, not what the text
    ''' box shows.
    ''' </summary>
    Public m_sBuildQuery As String

    ''' <summary>
    ''' These names are inserted into the filter as they stand, so one that is not a column of the
    ''' table makes the Select in CheckQuery throw. Their positions drive
    ''' lstVariables_SelectedIndexChanged: index 0 is Category, 1 is Exch, 4 is LastRate and 14 is
    ''' OffQty.
    ''' </summary>
    Dim aVariables() As String = {"Category", "Exch", "ScripCode", "Series", "LastRate", "LastQty", "LastTradeTime", "OpenRate", "High", "Low", "PrevviousClose", "AvgRate", "BidQty", "BidRate", "OffQty", "OffRate"}
    ''' <summary>
    ''' Parallel to aValues1_: the display text at index i inserts the condition at the same index,
    ''' so "B Category" becomes "='B'".
    ''' </summary>
    Dim aValues1() As String = {"A Category", "B Category", "C Category", "D Category"}
    Dim aValues1_() As String = {"='A'", "='B'", "='C'", "='D'"}
    ''' <summary>
    ''' Parallel to aValues2_. The two-letter codes are expanded later by BuildQuery.
    ''' </summary>
    Dim aValues2() As String = {"= NSE Cash", "= NSE F&O", "= BSE Cash"}
    Dim aValues2_() As String = {"='NC'", "='ND'", "='BC'"}
    Dim aValues3() As String = {">= 100", "<= 100"}
    Dim aValues4() As String = {">= 500000", ">= 1000000"}
    Dim aValues5() As String = {"EQ", "BE"}
    Dim aValues5_() As String = {"='EQ'", "='BE'"}

    Private Sub frmQueryBuilder_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            lstVariables.Items.AddRange(aVariables)
            lstValues.Items.AddRange(aValues1)

            btnHelp.Enabled = False
            btnUndo.Enabled = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' All fourteen operator buttons share this handler, and each button's caption is the text it
    ''' inserts.
    ''' </summary>
    Private Sub btnOperands1_Click(ByVal sender As Object, e As EventArgs) Handles btnOperands1.Click, btnOperands2.Click, btnOperands3.Click, btnOperands4.Click, btnOperands5.Click, btnOperands6.Click, btnOperands7.Click, btnOperands8.Click, btnOperands9.Click, btnOperands10.Click, btnOperands11.Click, btnOperands12.Click, btnOperands13.Click, btnOperands14.Click
        Try
            Dim btnOperands As Button = DirectCast(sender, Button)

            DisplayQuery(btnOperands.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the current selection with a space plus sText. For "Exch" with the caret at 4,
    ''' inserting "='NC'" gives "Exch ='NC'" and puts the caret at 4+5+1=10. When the caret was at
    ''' 0, it jumps to the end of the whole text instead.
    ''' </summary>
    Private Sub DisplayQuery(ByVal sText As String)
        Try
            With txtQuery
                Dim iStartPosition As Integer = .SelectionStart
                Dim iEndPosition As Integer = .SelectionStart + .SelectionLength

                .Text = .Text.Substring(0, iStartPosition) + " " + sText + .Text.Substring(iEndPosition)

                If iStartPosition = 0 Then
                    .SelectionStart = .TextLength
                Else
                    .SelectionStart = iStartPosition + sText.Length + 1
                End If
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each Replace acts on every occurrence in the text. For example, "Exch ='ND'" becomes "Exch
    ''' ='N' AND ExchType='D'".
    ''' </summary>
    Private Sub BuildQuery()
        Try
            m_sBuildQuery = txtQuery.Text

            m_sBuildQuery = m_sBuildQuery.Replace("'NC'", "'N' AND ExchType='C'")
            m_sBuildQuery = m_sBuildQuery.Replace("'ND'", "'N' AND ExchType='D'")
            m_sBuildQuery = m_sBuildQuery.Replace("'BC'", "'B' AND ExchType='C'")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Values are translated only while Category or Exch is selected in lstVariables; any other
    ''' value is inserted as displayed. A value missing from its array gives IndexOf -1, and the
    ''' indexing then throws, which is caught and logged.
    ''' </summary>
    Private Sub lstVariables_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVariables.DoubleClick, lstValues.DoubleClick
        Dim oListBox As System.Windows.Forms.ListBox = DirectCast(sender, System.Windows.Forms.ListBox)
        Dim sSelectedItemText As String
        Dim iSelectedIndex As Short

        sSelectedItemText = CStr(oListBox.SelectedItem)

        Try
            If oListBox.Name = "lstValues" Then
                If lstVariables.SelectedIndex = 0 Then
                    iSelectedIndex = CShort(Array.IndexOf(Of String)(aValues1, sSelectedItemText))
                    sSelectedItemText = aValues1_(iSelectedIndex)
                ElseIf lstVariables.SelectedIndex = 1 Then
                    iSelectedIndex = CShort(Array.IndexOf(Of String)(aValues2, sSelectedItemText))
                    sSelectedItemText = aValues2_(iSelectedIndex)
                End If
            End If

            DisplayQuery(sSelectedItemText)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Indexes other than 0, 1, 4 and 14 leave the values list empty. Events raised by lstValues
    ''' pass through this handler without any effect.
    ''' </summary>
    Private Sub lstVariables_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstVariables.SelectedIndexChanged, lstValues.SelectedIndexChanged
        Dim oListBox As System.Windows.Forms.ListBox = DirectCast(sender, System.Windows.Forms.ListBox)

        Try
            If oListBox.Name = "lstVariables" Then
                lstValues.Items.Clear()

                If oListBox.SelectedIndex = 0 Then
                    lstValues.Items.AddRange(aValues1)
                ElseIf oListBox.SelectedIndex = 1 Then
                    lstValues.Items.AddRange(aValues2)
                ElseIf oListBox.SelectedIndex = 4 Then
                    lstValues.Items.AddRange(aValues3)
                ElseIf oListBox.SelectedIndex = 14 Then
                    lstValues.Items.AddRange(aValues4)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' One handler for eight buttons, branching on sender identity. The wait cursor is always
    ''' restored in Finally, and Help and Undo have no branch.
    ''' </summary>
    Private Sub btnClear_Click(sender As Object, e As EventArgs) Handles btnClear.Click, btnTest.Click, btnOK.Click, btnClose.Click, btnLoad.Click, btnSave.Click, btnHelp.Click, btnUndo.Click
        Me.Cursor = Cursors.WaitCursor

        Try
            If sender.Equals(btnClear) Then
                txtQuery.Text = ""
            ElseIf sender.Equals(btnTest) Then
                ' Must run before CheckQuery, which reads m_sBuildQuery rather than the text box.
                BuildQuery()

                If CheckQuery(m_sBuildQuery) = False Then
                    lblTrueFalse.Text = "False"
                    lblTrueFalse.ForeColor = Color.DarkRed
                Else
                    lblTrueFalse.Text = "True"
                    lblTrueFalse.ForeColor = Color.DarkGreen
                End If
            ElseIf sender.Equals(btnOK) Then
                BuildQuery()

                If CheckQuery(m_sBuildQuery) = False Then
                    lblTrueFalse.Text = "False"
                    lblTrueFalse.ForeColor = Color.DarkRed
                Else
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.Close()
                End If
            ElseIf sender.Equals(btnClose) Then
                Me.DialogResult = Windows.Forms.DialogResult.Cancel
                Me.Close()
            ElseIf sender.Equals(btnLoad) Then
                OFD1.Filter = "Text File|*.txt"
                If OFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    txtQuery.Text = Functions.MyFileIO.ReadLog(OFD1.FileName)
                End If
            ElseIf sender.Equals(btnSave) Then
                SFD1.Filter = "Text File|*.txt"
                If SFD1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' Saves the raw text, so a loaded file goes back into the text box and is
                    ' translated again on the next Test or OK.
                    Functions.MyFileIO.WriteToFile(SFD1.FileName, txtQuery.Text, True)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub
    ''' <summary>
    ''' Only parsing and evaluation count. The returned rows are ignored, so a filter that matches
    ''' no rows still returns True, and every exception is logged and turned into False.
    ''' </summary>
    Private Function CheckQuery(ByVal sSQL As String) As Boolean
        Try
            g_DSScripMaster.Tables(0).Select(sSQL)

            Return True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            Return False
        End Try
    End Function
End Class
