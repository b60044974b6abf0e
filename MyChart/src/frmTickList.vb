' Shows chart rows held in ListView1, either intraday ticks or end-of-day bars, and can save them
' to a CSV file. The caller sets ChartType, and for intraday also Symbol and Token, before showing
' the form. The Shown handler then sizes the window and builds the title from those values, and
' the save handler picks the column count from the same ChartType. Escape is routed through Close,
' so the FormClosing handler decides whether the form only hides.
Option Strict On
Option Explicit On

Imports TASDKLib

Public Class frmTickList

    ''' <summary>
    ''' Chooses the layout: 0 gives the wider end-of-day view and six CSV columns, and 1 gives the
    ''' intraday view and three columns. Any other value gets the intraday size and title, but its
    ''' rows are skipped on save, so the file is created empty and still reported as saved.
    ''' </summary>
    Public ChartType As Integer
    Private m_TokenNO As Integer
    Private m_Symbole As String

    ''' <summary>
    ''' Symbol and Token are read only when the Shown handler builds the intraday title.
    ''' </summary>
    Public Property Symbol() As String
        Get
            Return m_Symbole
        End Get
        Set(ByVal value As String)
            m_Symbole = value
        End Set
    End Property

    Public Property Token() As Integer
        Get
            Return m_TokenNO
        End Get
        Set(ByVal value As Integer)
            m_TokenNO = value
        End Set
    End Property

    Private Sub frmTickList_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Closing is cancelled and the form only hidden, so the same instance and its rows can
            ' be shown again. Escape goes through Close as well, so it also only hides. Shown as a
            ' dialog it closes, which ends ShowDialog; a closed dialog keeps its rows as well.
            e.Cancel = Not Me.Modal
            Me.Hide()
        Catch ex As Exception
            ErrorLog(Me.Name, "frmTickList_FormClosing", ex.ToString)
        End Try
    End Sub

    Private Sub SaveAsCSVToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsCSVToolStripMenuItem.Click
        Try

            Save.Filter = "Comma Seperated Values (CSV)|*.csv"
            ' Cleared first so that a cancelled dialog leaves it empty and the check below skips
            ' writing; the ShowDialog result itself is not read.
            Save.FileName = ""
            Save.ShowDialog()
            If Save.FileName <> "" Then
                FileOpen(1, Save.FileName, OpenMode.Output, OpenAccess.Write)
                ' The Finally closes file number 1 even if a Print fails, so the next save can
                ' open that number again.
                Try
                For index As Integer = 0 To Me.ListView1.Items.Count - 1
                    If ChartType = 1 Then
                        ' Each row becomes one line: the item text plus SubItems 1 to 2 for
                        ' intraday, or SubItems 1 to 5 for end-of-day.
                        Print(1, Me.ListView1.Items(index).Text & "," & _
                            Me.ListView1.Items(index).SubItems(1).Text & "," & _
                            Me.ListView1.Items(index).SubItems(2).Text & vbNewLine)
                    ElseIf ChartType = 0 Then
                            Print(1, Me.ListView1.Items(index).Text & "," & _
                                Me.ListView1.Items(index).SubItems(1).Text & "," & _
                                Me.ListView1.Items(index).SubItems(2).Text & "," & _
                                Me.ListView1.Items(index).SubItems(3).Text & "," & _
                                Me.ListView1.Items(index).SubItems(4).Text & "," & _
                            Me.ListView1.Items(index).SubItems(5).Text & vbNewLine)
                    End If
                Next
                MsgBox(Save.FileName & " Saved.")
                Finally
                    FileClose(1)
                End Try
            End If
        Catch ex As IO.IOException
            ' An IOException, such as one from opening a file another program holds, is shown to
            ' the user rather than logged.
            MsgBox("File is in use")
        Catch ex As Exception
            ErrorLog(Me.Name, "SaveAsCSVToolStripMenuItem_Click", ex.ToString)
        End Try
    End Sub

    Private Sub frmTickList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Try
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "frmTickList_KeyDown", ex.ToString)
        End Try
    End Sub

    Private Sub frmTickList_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Try
            ' KeyPreview lets the form's KeyDown handler see Escape even while a child control
            ' such as the list has focus.
            Me.KeyPreview = True
            If Me.ChartType = 0 Then
                Me.Width = 609
                Me.Height = 497
                Me.Text = "Data List [EOD]"
            Else
                Me.Width = 371
                Me.Height = 497
                ' For example, Token 101 and Symbol ABC give the title "[101] ABC Tick List
                ' [Intraday]".
                Me.Text = "[" & m_TokenNO & "] " & m_Symbole & " Tick List [Intraday]"
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "frmTickList_Shown", ex.ToString)
        End Try
    End Sub
End Class
