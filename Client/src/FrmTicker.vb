''' <summary>
''' Scrolls the entries of g_arrTickerDetail through txtTicker one character at a time, driven by
''' Timer1. Each tick calls MoveTicks, which loads the next entry once the current one is used up
''' and passes one character to SetText. SetText appends that character on the UI thread and trims
''' the box. m_CurrentScrip holds the characters still to show and m_iRowCount holds the next
''' entry's index, so the list loops. btnFast and btnSlow change the tick interval in steps of 10.
''' </summary>
Public Class FrmTicker

    ''' <summary>
    ''' Characters of the current entry not yet appended; empty means the next tick loads a new
    ''' entry.
    ''' </summary>
    Private m_CurrentScrip As String = ""
    Private m_iRowCount As Long
    Private m_TimeShown As Boolean = False

    Sub MoveTicks()
        Try
            ' The timestamp replaces the whole text only on the first call, since nothing shown
            ' here resets m_TimeShown.
            If m_TimeShown = False Then
                txtTicker.Text = Format(GetDate, "dd/MMM/yyyy hh:mm:ss") & "  -->   "
                m_TimeShown = True
            End If
            If m_CurrentScrip = "" Then
                If m_iRowCount < g_arrTickerDetail.Count Then
                    ' Two leading spaces separate consecutive entries in the scrolling text.
                    m_CurrentScrip = "  " & g_arrTickerDetail(m_iRowCount)
                    m_iRowCount += 1
                Else
                    ' On wrap-around this tick shows nothing and the next tick loads entry 0; with
                    ' an empty list the index just stays 0.
                    m_iRowCount = 0
                End If
            End If
            ' Clearing after the last character lets the next tick load another entry.
            If m_CurrentScrip.Length = 1 Then
                SetText(m_CurrentScrip)
                m_CurrentScrip = ""
            ElseIf m_CurrentScrip.Length > 0 Then
                SetText(m_CurrentScrip.Substring(0, 1))
                m_CurrentScrip = m_CurrentScrip.Substring(1, m_CurrentScrip.Length - 1)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub SetTextCall(ByVal Data As String)
    Private Sub SetText(ByVal Data As String)
        Try
            If txtTicker.InvokeRequired = False Then
                txtTicker.AppendText(Data)
                ' Once the text reaches 800 characters, the 400 starting at index 400 are kept, so
                ' 800 characters shrink to the newest 400.
                If txtTicker.Text.Length >= 800 Then
                    txtTicker.Text = txtTicker.Text.Substring(400, 400)
                End If
                ' Putting the caret at the end keeps the newest characters in view.
                txtTicker.SelectionStart = txtTicker.Text.Length
            Else
                ' Called off the UI thread, the method re-invokes itself on the form's thread.
                Dim C As New SetTextCall(AddressOf SetText)
                Me.Invoke(C, New Object() {Data})
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub FrmTicker_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    Private Sub FrmTicker_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtTicker.Focus()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Try
            MoveTicks()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnFast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFast.Click
        Try
            ' The interval drops by 10 until it reaches 30; for example, 40 becomes 30 and further
            ' clicks do nothing.
            If Timer1.Interval > 30 Then
                Timer1.Interval = Timer1.Interval - 10
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSlow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSlow.Click
        Try
            ' The interval grows by 10 only while it is under 800.
            If Timer1.Interval < 800 Then
                Timer1.Interval = Timer1.Interval + 10
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FrmTicker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
        Catch ex As Exception
        End Try
    End Sub
End Class
