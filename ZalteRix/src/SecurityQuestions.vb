' Runs a security-question check for a client code through an asynchronous web service. The user
' enters a code, the form asks the service for questions, then shows them one at a time with the
' right answer shuffled among three other options, and stores each pick as "questionID|answer" in
' Arr_Ans. On submit the whole array goes to the service, and the completion handler either raises
' ValidateClient and closes the form or requests a fresh question set. The questions DataSet, the
' current index and the answer array are shared by all the handlers and are reset only when a new
' question set arrives.
Imports ZalteRix.TLService
Imports System.Data.SqlClient
Imports System.IO
Imports System.Data
Imports System.Security.Cryptography


Public Class SecurityQuestions

    Dim Clientcode As String = ""
    ''' <summary>
    ''' Holds the current question set, with columns ID, Question, Answer, Option1, Option2 and
    ''' Option3; row 0 also supplies the ClientCode sent on submit.
    ''' </summary>
    Dim m_ds As New DataSet

    ''' <summary>
    ''' Has one slot per question, sized when a question set arrives and indexed by the question's
    ''' position in m_ds.
    ''' </summary>
    Dim Arr_Ans As String()

    Dim m_TotalNumberOfQuestion As Integer = 0
    ''' <summary>
    ''' Zero-based index of the row shown on screen.
    ''' </summary>
    Dim m_CurrentQuestion As Integer = 0
    ''' <summary>
    ''' Raised once for each real submit and sent with every question request, so the service can
    ''' count attempts.
    ''' </summary>
    Public m_Verificationcount As Int16 = 0
   
    Public WithEvents WebRefTL As New Service
    Dim ServiceHeader As New SecuredHeader

    Public Event ValidateClient(ByVal ClientCode As String, ByVal IsValidate As Boolean)
    Public Event WriteError(ByVal Ex As Exception)

    Private g_TLVerifiedClient As Hashtable

    'Placeholder: set to the DES key and IV shared with the service
    Private KEY_64() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}
    Private IV_64() As Byte = {&H0, &H0, &H0, &H0, &H0, &H0, &H0, &H0}

    Public Property TLVerifiedCli() As Hashtable
        Get
            Return g_TLVerifiedClient
        End Get
        Set(ByVal Value As Hashtable)
            g_TLVerifiedClient = Value
        End Set
    End Property


    ''' <summary>
    ''' Sets the service credentials and a cookie container once, before any call, so the async
    ''' requests carry the same header and cookies.
    ''' </summary>
    Private Sub SecurityQuestions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ServiceHeader.UserName = "TTUser"
            ServiceHeader.Password = Encryption("<service-password>")
            WebRefTL.SecuredHeaderValue = ServiceHeader
            WebRefTL.CookieContainer = New System.Net.CookieContainer()

            lblmsg.Visible = True
            txtClientCode.Visible = True
            btnClientcode.Visible = True
            gbSecurityQ.Visible = False

        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' DES-encrypts the text as written by StreamWriter with the class key and IV, then returns it
    ''' as Base64. An empty input returns an empty string without encrypting.
    ''' </summary>
    Public Function Encryption(ByVal value As String) As String
        ' Purpose:Encrypt the string 64-bit
        If value <> "" Then
            Dim des As DESCryptoServiceProvider = New DESCryptoServiceProvider
            Dim ms As New MemoryStream
            Dim encstream As New CryptoStream(ms, des.CreateEncryptor(KEY_64, IV_64), CryptoStreamMode.Write)
            Dim sw As New StreamWriter(encstream)
            sw.Write(value)
            sw.Flush()
            ' Writes the padded final block, without which the ciphertext would be cut short.
            encstream.FlushFinalBlock()
            ms.Flush()
            ' GetBuffer can be longer than the data written, so only ms.Length bytes are encoded.
            Return Convert.ToBase64String(ms.GetBuffer, 0, CInt(ms.Length))
        Else
            Return String.Empty
        End If
    End Function


    ''' <summary>
    ''' Saves the pick for the shown question and loads the next row. With 3 questions, the first
    ''' click moves to index 1 and Next stays, because 2 &lt;= 1 is false. The second click moves to
    ''' index 2, where 2 &lt;= 2 shows Submit and hides Next.
    ''' </summary>
    Private Sub btnNext_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            Dim str_ans As String = ""
            If rdbopt1.Checked Then
                str_ans = rdbopt1.Text
            ElseIf rdbopt2.Checked Then
                str_ans = rdbopt2.Text
            ElseIf rdbopt3.Checked Then
                str_ans = rdbopt3.Text
            ElseIf rdbopt4.Checked Then
                str_ans = rdbopt4.Text
            End If
            If str_ans = "" Then
                MsgBox("You must be select any option")
                Exit Sub
            End If
            Dim row As DataRow
            m_CurrentQuestion += 1
            ' The index was already raised, so m_CurrentQuestion - 1 is the slot of the question
            ' just answered; lblQnumber still shows its ID because it is only updated below.
            Arr_Ans(m_CurrentQuestion - 1) = lblQnumber.Text & "|" & Trim(str_ans)
            row = m_ds.Tables(0).Rows(m_CurrentQuestion)
            lblQuestions.Text = row("Question")
            rdbopt1.Text = row("Answer")
            rdbopt2.Text = row("Option1")
            rdbopt3.Text = row("Option2")
            rdbopt4.Text = row("Option3")
            ShuffleOptions()
            lblQnumber.Text = row("ID")
            ' Clears the selection so the next question needs a fresh pick.
            Radiostate(False)
            If m_TotalNumberOfQuestion - 1 <= m_CurrentQuestion Then
                btnsubmit.Visible = True
                btnsubmit.Enabled = True
                btnNext.Visible = False
            End If
        Catch ex As Exception

            RaiseEvent WriteError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Stores the last answer at m_CurrentQuestion, which is the final row once Next has hidden
    ''' itself. The button is disabled until the reply arrives, and the attempt count is rolled back
    ''' if no option was chosen.
    ''' </summary>
    Private Sub btnsubmit_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnsubmit.Click
        Try
            btnsubmit.Enabled = False
            m_Verificationcount += 1
            Dim str_ans As String = ""
            If rdbopt1.Checked Then
                str_ans = rdbopt1.Text
            ElseIf rdbopt2.Checked Then
                str_ans = rdbopt2.Text
            ElseIf rdbopt3.Checked Then
                str_ans = rdbopt3.Text
            ElseIf rdbopt4.Checked Then
                str_ans = rdbopt4.Text
            End If
            If str_ans = "" Then
                MsgBox("You must be select any option")
                btnsubmit.Enabled = True
                m_Verificationcount -= 1
                Exit Sub
            End If
            Radiostate(False)
            Arr_Ans(m_CurrentQuestion) = lblQnumber.Text & "|" & Trim(str_ans)
            ' Runs asynchronously; the result comes back in WebRefTL_TLSecurityCheckCompleted.
            Me.WebRefTL.TLSecurityCheckAsync(Arr_Ans, m_ds.Tables(0).Rows(0)("ClientCode"))
        Catch ex As Exception

            RaiseEvent WriteError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' On success, reports the code from lblClientCode as validated. On failure, clears the answers
    ''' and asks for a new question set, passing the attempt count so the service can reply
    ''' "OverLimit".
    ''' </summary>
    Private Sub WebRefTL_TLSecurityCheckCompleted(ByVal sender As Object, ByVal e As ZalteRix.TLService.TLSecurityCheckCompletedEventArgs) Handles WebRefTL.TLSecurityCheckCompleted

        Try
            If e.Result = True Then
                MsgBox("Your Validation Is SuccessFully Completed")

                RaiseEvent ValidateClient(Trim(lblClientCode.Text), True)
                Me.Close()
            Else
                MsgBox("Sorry your validation is not successfully done. Please ReAttempt.")
                System.Array.Clear(Arr_Ans, 0, Arr_Ans.Length - 1)
                Me.WebRefTL.TLSecurityQuestionAsync(Trim(txtClientCode.Text), m_Verificationcount)
            End If
            btnsubmit.Visible = False
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try

    End Sub


    ''' <summary>
    ''' Refuses a code already present in either list. Otherwise, it records the code in
    ''' Module1.g_TLVerifyCli before the request, so the same code cannot be started twice; that
    ''' entry is removed only when the service returns nothing or "NoRecord".
    ''' </summary>
    Private Sub btnClientcode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClientcode.Click
        Try
            If txtClientCode.Text <> "" Then
                If Module1.g_TLVerifyCli.ContainsKey(Trim(txtClientCode.Text)) OrElse g_TLVerifiedClient.ContainsKey(Trim(txtClientCode.Text)) Then
                    MsgBox("You have already done the verification for this clientcode.")
                    Exit Sub
                Else
                    Module1.g_TLVerifyCli.Add(Trim(txtClientCode.Text), "")
                    btnClientcode.Enabled = False
                    lblClientCode.Text = Trim(txtClientCode.Text)
                    Me.WebRefTL.TLSecurityQuestionAsync(Trim(txtClientCode.Text), m_Verificationcount)
                End If
            Else
                MsgBox("Clientcode can't be blank")
                btnClientcode.Enabled = True
            End If
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Branches on DataSetName. A "Question" set with rows loads the first question and resets the
    ''' index and answers. "OverLimit" and "failedValidation" report the code as not validated and
    ''' close the form. A null result or "NoRecord" lets the user enter a code again. A "Question"
    ''' set with no rows matches no branch and leaves the form unchanged.
    ''' </summary>
    Private Sub WebRefTL_TLSecurityQuestionCompleted(ByVal sender As Object, ByVal e As ZalteRix.TLService.TLSecurityQuestionCompletedEventArgs) Handles WebRefTL.TLSecurityQuestionCompleted

        Try
            If Not e.Result Is Nothing AndAlso e.Result.DataSetName <> "NoRecord" Then
                If e.Result.DataSetName = "Question" AndAlso (e.Result.Tables.Count <> 0 AndAlso e.Result.Tables(0).Rows.Count <> 0) Then
                    m_ds = e.Result
                    m_TotalNumberOfQuestion = m_ds.Tables(0).Rows.Count
                    m_CurrentQuestion = 0
                    ReDim Arr_Ans(m_ds.Tables(0).Rows.Count - 1)
                    lblQnumber.Text = m_ds.Tables(0).Rows(0)("ID")
                    lblQuestions.Text = m_ds.Tables(0).Rows(0)("Question")
                    rdbopt1.Text = m_ds.Tables(0).Rows(0)("Answer")
                    rdbopt2.Text = m_ds.Tables(0).Rows(0)("Option1")
                    rdbopt3.Text = m_ds.Tables(0).Rows(0)("Option2")
                    rdbopt4.Text = m_ds.Tables(0).Rows(0)("Option3")
                    ShuffleOptions()
                    gbSecurityQ.Visible = True
                    Radiostate(False)
                    txtClientCode.Visible = False
                    btnClientcode.Visible = False
                    ' With a single question, Submit appears at once, because there is no next
                    ' row.
                    btnNext.Visible = m_TotalNumberOfQuestion > 1
                    btnsubmit.Visible = m_TotalNumberOfQuestion <= 1
                    btnsubmit.Enabled = True
                ElseIf e.Result.DataSetName = "OverLimit" Then
                    MsgBox("You have cross the maximum attempt limit")
                    RaiseEvent ValidateClient(Trim(txtClientCode.Text), False)
                    Me.Close()
                    m_TotalNumberOfQuestion = 0
                ElseIf e.Result.DataSetName = "failedValidation" Then
                    RaiseEvent ValidateClient(Trim(txtClientCode.Text), False)
                    Me.Close()
                    MsgBox("Validation Failed")
                End If
            Else
                MsgBox("Either Clientcode is not correct or Clientcode does not exist")
                Module1.g_TLVerifyCli.Remove(Trim(txtClientCode.Text))
                btnClientcode.Enabled = True
                btnClientcode.Visible = True
            End If
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try
    End Sub


    ' The answer is always set on the first option; the four texts are then dealt out in a random
    ' order, so the place of the right answer tells nothing.
    Private Sub ShuffleOptions()
        Dim opts() As RadioButton = {rdbopt1, rdbopt2, rdbopt3, rdbopt4}
        Dim rnd As New Random
        ' Walks down from the last option, swapping each with a random option at or before it (j
        ' in 0..i). Any of the 24 orders can result, so the right answer can land in any button.
        For i As Integer = 3 To 1 Step -1
            Dim j As Integer = rnd.Next(i + 1)
            Dim sText As String = opts(i).Text
            opts(i).Text = opts(j).Text
            opts(j).Text = sText
        Next
    End Sub

    ''' <summary>
    ''' Unchecks all four options so a pick cannot carry over to the next question, which the
    ''' empty-answer checks in Next and Submit rely on.
    ''' </summary>
    Public Sub Radiostate(ByVal sState As Boolean)
        Try
            Me.rdbopt1.Checked = False
            Me.rdbopt2.Checked = False
            Me.rdbopt3.Checked = False
            Me.rdbopt4.Checked = False
        Catch ex As Exception
            RaiseEvent WriteError(ex)
        End Try

    End Sub

End Class
