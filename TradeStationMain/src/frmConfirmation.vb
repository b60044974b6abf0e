Public Class frmConfirmation
    Dim m_sBuySell As String
    Dim m_sExchtype As String
    Dim m_sproduct As String
    ''' <summary>
    ''' -1 means no custom width; only a positive value is applied in Load and kept by Activated.
    ''' </summary>
    Private m_width As Int32 = -1
    ''' <summary>
    ''' Shared, so one font instance serves every dialog and is never rebuilt per showing.
    ''' </summary>
    Private Shared ReadOnly m_BoldFont As New System.Drawing.Font("Courier New", 8.35!, System.Drawing.FontStyle.Bold)

    Private m_IsDuplicateOrder As Boolean
    Public Property IsDuplicateOrder() As Boolean
        Get
            Return m_IsDuplicateOrder
        End Get
        Set(ByVal Value As Boolean)
            m_IsDuplicateOrder = Value
        End Set
    End Property

    Public Property Exchtype() As String
        Get
            Exchtype = m_sExchtype
        End Get
        Set(ByVal Value As String)
            m_sExchtype = Value
        End Set
    End Property
    Public Property product() As String
        Get
            product = m_sproduct
        End Get
        Set(ByVal Value As String)
            m_sproduct = Value
        End Set
    End Property


    Property BuySell() As String
        Get
            BuySell = m_sBuySell
        End Get
        Set(ByVal Value As String)
            m_sBuySell = Value
            ' Setting the side recolors the form at once, and any value other than "B" gives red.
            ChangeColor()
        End Set
    End Property

    Public Property MyWidth() As Int32
        Get
            MyWidth = m_width
        End Get
        Set(ByVal Value As Int32)
            m_width = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Me.DialogResult = DialogResult.Cancel
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            UserActionLog("frmConfirmation", "btnConfirm_Click", g_ClientCode)
            ' Setting DialogResult on a modal form closes it and hands OK back to the ShowDialog
            ' caller.
            Me.DialogResult = DialogResult.OK
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub ChangeColor()

        Try

            If m_sBuySell = "B" Then
                Me.BackColor = Color.Green
            Else

                Me.BackColor = Color.Red

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every activation, so the size, pledge box and duplicate flag are recomputed each
    ''' time the dialog regains focus.
    ''' </summary>
    Private Sub frmConfirmation_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Dim lPos As Integer = 0
        Dim m_bPreferred As Boolean

        Try
            lPos = txtMessage.Find("Traded Qty")
            m_bPreferred = txtMessage.Find("I hereby") >= 0

            ' Find returns -1 when the phrase is absent, and a match at index 0 is also left
            ' unstyled.
            If lPos > 0 Then

                txtMessage.SelectionStart = lPos
                ' The selection runs to the end of the text, so everything from "Traded Qty"
                ' onward is bolded and colored.
                txtMessage.SelectionLength = txtMessage.Text.Length - lPos
                txtMessage.SelectionFont = m_BoldFont


                If m_sBuySell = "B" Then
                    ' Text colour contrasts with the background: a buy on green gets red text, and
                    ' a sell on red gets blue.
                    txtMessage.SelectionColor = Color.Red
                Else
                    txtMessage.SelectionColor = Color.Blue
                End If
            End If

            ' Every test is an exact, case-sensitive string match, and And evaluates all of them.
            If m_bPreferred = True And
               m_sBuySell = "B" And
                m_sExchtype = "Cash" And g_IsNONPOAClient And
                m_sproduct = "D" Then
                chkpledge.Visible = True
                chkpledge.Location = New Point(8, 135)
                ' The extra height makes room for the pledge box at y 135; this branch sets width
                ' 337 even when MyWidth is positive.
                Me.Height = 300
                Me.Width = 337
            Else
                chkpledge.Visible = False
                ' A positive MyWidth from Load is kept; otherwise the width returns to 337.
                If m_width <= 0 Then Me.Width = 337
                Me.Height = 231
            End If
            lblIsDuplicate.Visible = m_IsDuplicateOrder
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try
    End Sub

    Private Sub frmConfirmation_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' The default of -1 keeps the designer width.
            If m_width > 0 Then
                Me.Width = m_width
                Me.Left = 200
                ' The fixed left positions 200 and 630 are applied only in the wide layout.
                btnConfirm.Left = 630
            End If
            txtMessage.SelectionStart = 0
            ' Lets pending window messages run before Load returns.
            Application.DoEvents()
        Catch exp As Exception
            ErrorLog(exp.StackTrace, exp.ToString)
        End Try

    End Sub
End Class
