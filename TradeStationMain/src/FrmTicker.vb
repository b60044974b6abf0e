''' <summary>
''' Scrolls scrip details across txtTicker one character per Timer1 tick. MoveTicks takes the next
''' entry from the global ticker lists and prefixes it with an exchange label, which it derives from
''' the last two characters of the entry's scrip code. It then feeds the text out a character at a
''' time through SetText. m_CurrentScrip holds the unsent remainder and m_iRowCount the next list
''' index, which wraps to zero after the last entry. The Fast and Slow buttons change the timer
''' interval in 10 ms steps within bounds, and Escape closes the form.
''' </summary>
Public Class FrmTicker

    Dim m_CurrentScrip As String = ""
    Dim m_iRowCount As Long
    Dim m_TimeShown As Boolean = False

    Sub MoveTicks()
        Try
            If m_TimeShown = False Then
                ' The timestamp is written only once per form instance, because m_TimeShown is
                ' never set back to False.
                txtTicker.Text = Format(GetDate(), "dd/MMM/yyyy HH:mm:ss") + "  -->   "
                m_TimeShown = True
            End If
            Dim Exchnage As Char
            Dim Series As Char
            If m_CurrentScrip = "" Then
                ' Once the index passes the end, this tick only resets it to zero and shows
                ' nothing, so the next tick starts again from the first entry.
                If m_iRowCount < g_arrTickerDetail.Count Then
                    ' The second-to-last character is read as the exchange letter and the last as
                    ' the series letter. For example, a code ending "NC" gives N and C, which maps
                    ' to NSE; a code shorter than two characters throws and is logged below.
                    Exchnage = g_arrTickerScripCode(m_iRowCount).ToString.Substring(g_arrTickerScripCode(m_iRowCount).ToString.Length - 2, 1)
                    Series = g_arrTickerScripCode(m_iRowCount).ToString.Substring(g_arrTickerScripCode(m_iRowCount).ToString.Length - 1, 1)
                    Dim Exch As String
                    If Exchnage = "N" And (Series = "C" Or Series = "D" Or Series = "U") Then
                        Exch = "NSE"
                    ElseIf Exchnage = "B" And (Series = "C" Or Series = "D") Then
                        Exch = "BSE"
                    ElseIf Exchnage = "M" And Series = "D" Then
                        Exch = "MCX"
                    ElseIf Exchnage = "N" And Series = "X" Then
                        Exch = "NCDEX"
                    ElseIf Exchnage = "N" And Series = "S" Then
                        Exch = "NSEL"
                    ElseIf Exchnage = "M" And Series = "U" Then
                        Exch = "MCX-SX"
                    End If
                    ' A combination matching no branch leaves Exch as Nothing, which joins as
                    ' empty text and gives "  ()" before the detail.
                    m_CurrentScrip = "  (" & Exch & ")" & g_arrTickerDetail.Item(m_iRowCount)
                    m_iRowCount += 1
                Else
                    m_iRowCount = 0
                End If
            End If
            ' Sends one character per call: with "ab" left, "a" is sent and "b" kept; with "b"
            ' left, it is sent and the buffer emptied so the next tick loads a new entry.
            If m_CurrentScrip.Length = 1 Then
                Me.SetText(m_CurrentScrip)
                m_CurrentScrip = ""
            ElseIf m_CurrentScrip.Length > 0 Then
                Me.SetText(m_CurrentScrip.Substring(0, 1))
                m_CurrentScrip = m_CurrentScrip.Substring(1, m_CurrentScrip.Length - 1)
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Delegate Sub SetTextCall(ByVal Data As String)
    Private Sub SetText(ByVal Data As String)
        Try
            If Me.txtTicker.InvokeRequired = False Then
                ' If the calling thread doesn't need to invoke, update the
                ' control directly.
                txtTicker.AppendText(Data)
                ' When the box reaches 800 characters it keeps only characters 400 to 799, which
                ' bounds its length; the caret then moves to the end to keep the newest text in
                ' view.
                If txtTicker.Text.Length() >= 800 Then
                    txtTicker.Text = txtTicker.Text.Substring(400, 400)
                End If
                txtTicker.SelectionStart = txtTicker.Text.Length()
            Else
                ' If the calling thread needs to invoke, create a delegate,
                ' then call the method again, but with the delegate.
                Dim SetCtrlText As New SetTextCall(AddressOf Me.SetText)
                ' Invoke blocks until the UI thread has run SetText with the same data.
                Me.Invoke(SetCtrlText, New Object() {Data})
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub FrmTicker_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmTicker_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            txtTicker.Focus()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            ' Each tick advances the ticker by one character, so Timer1.Interval sets the scroll
            ' speed.
            MoveTicks()
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub btnFast_Click(sender As Object, e As EventArgs) Handles btnFast.Click
        Try
            ' Shortens the interval by 10 ms only while it is above 30, so starting from 40 it
            ' stops at 30.
            If Timer1.Interval > 30 Then
                Timer1.Interval -= 10
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub btnSlow_Click(sender As Object, e As EventArgs) Handles btnSlow.Click
        Try
            ' Lengthens the interval by 10 ms only while it is below 800, so starting from 790 it
            ' stops at 800.
            If Timer1.Interval < 800 Then
                Timer1.Interval += 10
            End If
        Catch Ex As Exception
            ErrorLog(Ex.StackTrace, Ex.ToString())
        End Try
    End Sub

    Private Sub FrmTicker_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
End Class
