''' <summary>
''' Shows a buy or sell order for confirmation and returns the user's choice as DialogResult: OK
''' from Confirm, after the action is logged, or Cancel. The caller sets BuySell, IsDuplicateOrder
''' and optionally MyWidth before showing the form. Setting BuySell recolours the form straight
''' away. Load applies a positive MyWidth. Each activation highlights the message text from "Traded
''' Qty" onward and shows or hides the duplicate-order label.
''' </summary>
Public Class frm_Confirm
    Dim m_sBuySell As String
    ''' <summary>
    ''' -1 means no width was set; Load applies only values above zero, so zero or a negative value
    ''' keeps the designer width.
    ''' </summary>
    Dim m_width As Int32 = -1
    Dim m_IsDuplicateOrder As Boolean
    Private Shared ReadOnly m_BoldFont As New Font("Courier New", 8.35, FontStyle.Bold)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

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
        Set(ByVal value As String)
            m_sBuySell = value
            ChangeColor()
        End Set
    End Property
    Public Property MyWidth() As Int32
        Get
            Return m_width
        End Get
        Set(ByVal value As Int32)
            m_width = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            UserActionLog("frmConfirmation", "btnConfirm_Click", g_ClientCode)
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ChangeColor()
        ' Any value other than exactly "B", including Nothing or "b", gets the sell colour.
        If m_sBuySell = "B" Then
            Me.BackColor = Color.FromArgb(228, 253, 211)
        Else
            Me.BackColor = Color.FromArgb(253, 203, 179)
        End If
    End Sub

    Private Sub frmConfirmation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Try
            Dim intIndex As Int32 = 0
            intIndex = txtMessage.Find("Traded Qty")
            ' Find returns -1 when the text is absent; this test also skips a match at position 0.
            If intIndex > 0 Then
                txtMessage.SelectionStart = intIndex
                ' Selects from the match to the end of the text, e.g. a match at 40 in 100
                ' characters selects 60.
                txtMessage.SelectionLength = txtMessage.Text.Length - intIndex
                txtMessage.SelectionFont = m_BoldFont
                If m_sBuySell = "B" Then
                    txtMessage.SelectionColor = Color.Red
                Else
                    txtMessage.SelectionColor = Color.Blue
                End If
            End If
            lblIsDuplicate.Visible = m_IsDuplicateOrder
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmConfirmation_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If m_width > 0 Then
            Me.Width = m_width
            ' The fixed left position and button offset apply only together with a custom width.
            Me.Left = 200
            btnConfirm.Left = 630
        End If
        txtMessage.SelectionStart = 0
        Application.DoEvents()
    End Sub
End Class
