''' <summary>
''' Shows an order confirmation as a dialog, which closes with OK through Confirm or with Cancel
''' through Cancel. Before showing it, callers set BuySell, and may set MyWidth and
''' IsDuplicateOrder. Load applies the width. Activated runs on every activation and marks the
''' message from "Traded Qty" to the end.
''' </summary>
Public Class frmConfirmation

    Dim m_sBuySell As String
    Dim m_width As Integer = -1
    Private Shared ReadOnly m_BoldFont As New Font("Courier New", 8.35!, FontStyle.Bold)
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
        Set(ByVal Value As String)
            m_sBuySell = Value
            ' Setting BuySell recolours the form straight away, so it can be set before or after
            ' the form loads.
            Call ChangeColor()
        End Set
    End Property

    Public Property MyWidth() As Integer
        Get
            Return m_width
        End Get
        Set(ByVal value As Integer)
            'window width - if nothing is passed it will be the default one
            m_width = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            ' If logging throws, DialogResult is never set and the dialog stays open.
            Call UserActionLog("frmConfirmation", "btnConfirm_Click", g_ClientCode)
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChangeColor()
        ' Any value other than "B", including Nothing, gets the sell colour.
        If m_sBuySell = "B" Then
            BackColor = Color.FromArgb(228, 253, 211)
        Else
            BackColor = Color.FromArgb(253, 203, 179)
        End If
    End Sub

    Private Sub frmConfirmation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            Dim nPos As Integer = 0
            nPos = txtMessage.Find("Traded Qty")
            ' Find returns -1 when there is no match. The test also skips a match at index 0.
            If nPos > 0 Then
                txtMessage.SelectionStart = nPos
                ' The selection runs to the end of the text. For example, with a length of 100 and
                ' a match at 40, it selects 60 characters.
                txtMessage.SelectionLength = txtMessage.Text.Length - nPos
                txtMessage.SelectionFont = m_BoldFont
                If m_sBuySell = "B" Then
                    txtMessage.SelectionColor = Color.Red
                Else
                    txtMessage.SelectionColor = Color.Blue
                End If
            End If
            lblIsDuplicate.Visible = m_IsDuplicateOrder
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmConfirmation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default of -1 keeps the designer's width and positions.
        If m_width > 0 Then
            Width = m_width
            Left = 200
            btnConfirm.Left = 630
        End If
        txtMessage.SelectionStart = 0
        Application.DoEvents()
    End Sub
End Class
