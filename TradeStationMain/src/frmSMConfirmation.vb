''' <summary>
''' Confirmation dialog for an order, shown modally so the caller can read the chosen result. Set
''' BuySell after the form is constructed, because its setter immediately recolours three text
''' boxes. Set MyWidth before showing the form, because Load reads it. Confirm logs the user action
''' and returns OK; Cancel returns Cancel. IsDuplicateOrder is only stored here for the caller.
''' </summary>
Public Class frmSMConfirmation
    Dim m_sBuySell As String
    ''' <summary>
    ''' -1 means no override. Load keeps the designer width unless this is greater than zero.
    ''' </summary>
    Dim m_width As Integer = -1
    Dim m_IsDuplicateOrder As Boolean

    Public Property IsDuplicateOrder() As Boolean
        Get
            Return m_IsDuplicateOrder
        End Get
        Set(ByVal value As Boolean)
            m_IsDuplicateOrder = value
        End Set
    End Property

    Public Property BuySell() As String
        Get
            Return m_sBuySell
        End Get
        Set(value As String)
            m_sBuySell = value
            '2015-04-08 Change color of ATM / SL / Limit  of CO orders
            ChangeColor()
        End Set
    End Property
    Public Property MyWidth() As Integer
        Get
            Return m_width
        End Get
        Set(value As Integer)
            m_width = value
        End Set
    End Property
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Setting DialogResult on a modal form closes it and hands this value back to the
            ' caller.
            Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            UserActionLog("frmConfirmation", "btnConfirm_Click", g_ClientCode)
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChangeColor()
        Try
            ' Only an exact "B" gets buy colouring: the at-market box is light green and the
            ' stop-loss and limit boxes are peach. Any other value, including Nothing or "b",
            ' swaps these colours.
            If m_sBuySell = "B" Then

                txtAtMarket.BackColor = Color.FromArgb(228, 253, 211)
                txtStopLoss.BackColor = Color.FromArgb(253, 203, 179)
                txtLimit.BackColor = Color.FromArgb(253, 203, 179)
            Else

                txtAtMarket.BackColor = Color.FromArgb(253, 203, 179)
                txtStopLoss.BackColor = Color.FromArgb(228, 253, 211)
                txtLimit.BackColor = Color.FromArgb(228, 253, 211)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub frmConfirmation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
    End Sub

    Private Sub frmConfirmation_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try

            ' An override also moves the form to x=200 and the confirm button to x=630, whatever
            ' the width is.
            If m_width > 0 Then
                Me.Width = m_width
                Me.Left = 200
                btnConfirm.Left = 630
            End If

            Application.DoEvents()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
