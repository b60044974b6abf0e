' A small dialog that works in one of two modes, chosen through MyType before it is shown. In
' TradeLine mode it shows ListView1, records the pressed button in Selected and hides itself so
' the caller can still read that value. In DateCriteria mode, Load builds two date pickers at
' runtime, seeded from FromDate and ToDate. Button1 then checks the picked range and raises
' DateCriteriaChange before closing.
Imports System.Windows.Forms

Public Class TrendLines

    Public Enum CWindowType
        TradeLine
        DateCriteria
    End Enum
    ''' <summary>
    ''' Set to 1 by Button1 and 2 by Button2, but only in TradeLine mode; otherwise it keeps its
    ''' previous value.
    ''' </summary>
    Public Selected As Integer
    Public Event DateCriteriaChange(ByVal dtFromDate As DateTime, ByVal dtTodate As DateTime)

    Private m_WindowType As CWindowType
    Private m_FromDate As Date
    Private m_ToDate As Date

    Private lblFromDt As Label
    Private lblToDt As Label
    Private dtpFromDt As DateTimePicker
    Private dtpToDt As DateTimePicker

    ''' <summary>
    ''' The Object value is implicitly converted to Date when stored. In DateCriteria mode this date
    ''' both seeds the From picker and acts as the earliest date Button1 accepts.
    ''' </summary>
    Public Property FromDate() As Object
        Get
            Return m_FromDate
        End Get
        Set(ByVal Value As Object)
            m_FromDate = Value
        End Set
    End Property

    Public Property ToDate() As Object
        Get
            Return m_ToDate
        End Get
        Set(ByVal Value As Object)
            m_ToDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Load reads m_WindowType, so this must be set before the form is shown.
    ''' </summary>
    Public Property MyType() As CWindowType
        Get
            Return m_WindowType
        End Get
        Set(ByVal Value As CWindowType)
            m_WindowType = Value
            If Value = CWindowType.TradeLine Then
                ListView1.Visible = True
            Else
                ListView1.Visible = False
            End If
        End Set
    End Property

    ''' <summary>
    ''' In DateCriteria mode this closes the form without raising DateCriteriaChange, so it acts as
    ''' cancel.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        If m_WindowType = TrendLines.CWindowType.TradeLine Then
            selected = 2
            Me.Hide()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub TrendLines_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ClrElm(Me)
        Try
            If m_WindowType = TrendLines.CWindowType.DateCriteria Then
                lblFromDt = New Label
                lblToDt = New Label
                dtpFromDt = New DateTimePicker
                dtpToDt = New DateTimePicker
                Me.Controls.Add(lblFromDt)
                Me.Controls.Add(lblToDt)
                Me.Controls.Add(dtpFromDt)
                Me.Controls.Add(dtpToDt)

                lblFromDt.AutoSize = True
                lblToDt.AutoSize = True
                dtpFromDt.Format = DateTimePickerFormat.Custom
                dtpToDt.Format = DateTimePickerFormat.Custom
                dtpFromDt.CustomFormat = "dd/MMM/yyyy"
                dtpToDt.CustomFormat = "dd/MMM/yyyy"
                dtpFromDt.Width = 100
                dtpToDt.Width = 100
                lblFromDt.Text = "From Date : "
                lblToDt.Text = "To Date : "

                lblFromDt.Top = 2
                lblFromDt.Left = 3
                dtpFromDt.Top = lblFromDt.Top
                ' The label is AutoSize, so its width is known once Text is set and it has been
                ' added to the form; the picker sits 3 pixels to its right.
                dtpFromDt.Left = lblFromDt.Left + lblFromDt.Width + 3

                ' The second row starts 10 pixels below the first picker's bottom edge; for
                ' example, with a picker height of 20 this gives 20 + 10 + 2 = 32.
                lblToDt.Top = dtpFromDt.Height + 10 + dtpFromDt.Top
                lblToDt.Left = 3
                dtpToDt.Top = lblToDt.Top
                dtpToDt.Left = dtpFromDt.Left

                dtpFromDt.Value = m_FromDate
                dtpToDt.Value = m_ToDate

                ' The buttons sit 5 pixels below the second picker, with Button2 placed 3 pixels
                ' to the right of Button1.
                Me.Button1.Left = dtpFromDt.Left - 10
                Me.Button1.Top = dtpToDt.Top + dtpToDt.Height + 5
                Me.Button2.Left = Me.Button1.Left + Me.Button1.Width + 3
                Me.Button2.Top = Me.Button1.Top
                Me.Height = 120
                Me.Text = "Date Criteria"
                Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                Me.StartPosition = FormStartPosition.CenterScreen
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Try
            If m_WindowType = TrendLines.CWindowType.TradeLine Then
                selected = 1
                Me.Hide()
            Else
                ' A date outside the original range is reset to the bound and focused, and no
                ' event is raised, so the user must click again.
                If dtpFromDt.Value < m_FromDate Then
                    dtpFromDt.Value = m_FromDate
                    dtpFromDt.Focus()
                    Exit Sub
                End If
                If dtpToDt.Value > m_ToDate Then
                    dtpToDt.Value = m_ToDate
                    dtpToDt.Focus()
                    Exit Sub
                End If
                ' The event carries the picker values, while m_FromDate and m_ToDate stay at their
                ' original bounds.
                RaiseEvent DateCriteriaChange(dtpFromDt.Value, dtpToDt.Value)
                Me.Close()
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
