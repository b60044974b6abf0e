''' <summary>
''' Shows a running-account authorisation agreement and records whether the user agrees and how
''' often they want their account settled. On load, the rich text box is filled with the agreement
''' text, and different fonts are applied to the heading lines and the body. The two option buttons
''' enable Continue, and they show or hide the settlement choice. Continue builds a
''' Custom.RunningAuthorization from that choice, the client code and the login machine details,
''' turns it into a byte array, sends it through WebSerMethod and closes the form. Exit stops the
''' whole application rather than just this form.
''' </summary>
Public Class frmRunningAccount
    Dim m_CloseFlag As Boolean = False
    Private Sub frmRunningAccount_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If m_CloseFlag = True Then
            Else
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub frmRunningAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The first settlement option is the default, so Continue sends the index-0 value
            ' unless the user picks another entry.
            cmbOption.SelectedIndex = 0
            rtxtMessage.Text = "        RUNNING ACCOUNT AUTHORISATION" + vbCrLf + vbCrLf
            ' Selects everything written so far, which is the heading plus its two line breaks, so
            ' the right alignment and 15pt bold apply to the heading only.
            rtxtMessage.Select(0, rtxtMessage.Text.Length)
            rtxtMessage.SelectionAlignment = HorizontalAlignment.Right
            rtxtMessage.SelectionFont = New Font("Arial", 15, FontStyle.Bold)
            rtxtMessage.Text += "Authorisation to evrera" + vbCrLf + vbCrLf
            ' The selection start is worked out from the heading text's length plus 2, not found
            ' by searching, so changing the heading's wording or its leading spaces moves where
            ' the 11pt bold lands.
            rtxtMessage.Select("RUNNING ACCOUNT AUTHORISATION".Length + 2, "Authorisation to evrera".Length)
            rtxtMessage.SelectionFont = New Font("Arial", 11, FontStyle.Bold)
            rtxtMessage.Text += "a) I would like to keep securities purchased by me with you as collateral for giving me exposure limits in my trading account/margin obligation. I authorize you not to transfer shares/securities purchased by me to my demat beneficiary account and keep them with yourselves. I also authorise you to pledge these shares/ securities with the Clearing Member/ Exchange/ Custodian, at your discretion. In case any of the shares/ securities are sold in subsequent settlements, you may take this as a standing instruction to adjust against my previous purchase positions." + vbCrLf + vbCrLf
            rtxtMessage.Text += "b) Whenever I require delivery of any shares/securities, I shall send you a written request. I understand that such payout of securities will be made subject to your risk management policies." + vbCrLf + vbCrLf
            rtxtMessage.Text += "c) In case there is a debit balance in my account, you are authorized to sell at any point of time the shares/ securities held by me/held on my behalf, at your sole discretion. Any profit or loss made on such transactions will be to my account as it would have occurred on normal purchase/ sale made by me. I also agree to pay the balance amount, if any after deducting credit of sale of shares." + vbCrLf + vbCrLf
            rtxtMessage.Text += "d) I also request you not to issue cheques /make payments settlement wise unless specifically demanded by me, as pay-in and payout are very close and therefore exchange of cheque becomes unnecessary paper work." + vbCrLf + vbCrLf
            rtxtMessage.Text += "e) I/We understand and agree that no interest will be payable to me/us on the amounts or securities so retained with you." + vbCrLf + vbCrLf
            rtxtMessage.Text += "f) I further authorise you to set off/ adjust any of my debits/dues in any segment of any Exchange with credits of any other segment(s) of any Exchange(s) in my account within the period of settlement of my account (Securities and Funds) as opted by me.." + vbCrLf + vbCrLf
            rtxtMessage.Text += "g) I/we understand that this authorization shall be valid for a period of one year from the date hereof or until revoked by me/us or fresh authorization provided by me/us. I/we undertake to clear all my dues arising during the validity of this authorization else the member shall recover all my/our dues in my/our ledger till date  " + vbCrLf + vbCrLf
            rtxtMessage.Text += "h) I also note that I may revoke the authorisation at any time by giving you written notice at least seven days in advance to your office. I also undertake to clear all my dues to you before serving revocation of this authorisation else the member will recover all my dues in my ledger till date and then effect the revocation." + vbCrLf + vbCrLf
            rtxtMessage.Text += "i) I also undertake to bring any dispute arising from Statement of accounts or settlement so made to your notice within seven working days from the date of receipt of funds/securities or Statement as the case may be." + vbCrLf + vbCrLf
            rtxtMessage.Text += "I /We further wish to have settlement of my account (funds and securities) once in a month / once in a quarter. I understand that settlement amount shall be subject to retention of requisite securities/ funds towards outstanding obligations and margins in my account calculated in the manner specified by SEBI/ Exchange and details mentioned in the ""Statement of Account"" at the time of settlement. I authorise you to send the statement of account on funds and securities as on the date of settlement to my internet trading account or e-mail id registered with you. I understand that I can obtain a copy of the same from any of your Branch offices. " + vbCrLf + vbCrLf
            rtxtMessage.Text += "So kindly maintain my account as a running account basis for funds and securities."
            ' Formats everything from the first "a)" to the end as regular 11pt, so all clauses
            ' and the closing paragraphs share the body font. The only "a)" in the text is clause
            ' a) itself.
            rtxtMessage.Select(rtxtMessage.Text.IndexOf("a)"), rtxtMessage.Text.Length - rtxtMessage.Text.IndexOf("a)"))
            rtxtMessage.SelectionFont = New Font("Arial", 11, FontStyle.Regular)
            ' Replaces the body-wide selection with the first character, so the whole agreement is
            ' not left highlighted.
            rtxtMessage.Select(0, 1)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Try
            End
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Try
            Dim objRunningAuthorization As New Custom.RunningAuthorization
            Dim arr() As Byte
            m_CloseFlag = True

            ' The client code comes from the shared g_OrderRequestCode, and the network and
            ' machine identifiers come from the login details held in GlobalParam.stLogin.
            objRunningAuthorization.ClientCode = g_OrderRequestCode
            objRunningAuthorization.LocalIP = GlobalParam.stLogin.LocalIP
            objRunningAuthorization.MACAddress = GlobalParam.stLogin.MACAddress
            objRunningAuthorization.MachineID = GlobalParam.stLogin.MachineID
            objRunningAuthorization.PublicIP = GlobalParam.stLogin.PublicIP
            objRunningAuthorization.SourceApplication = Application.ProductVersion

            ' Index 0 sends 81, and any other index sends 77. This includes -1, and it also
            ' applies when the combo box is hidden because the user chose Disagree.
            objRunningAuthorization.SettlementType = CByte(IIf(cmbOption.SelectedIndex = 0, 81, 77))
            ' Only a checked Agree button sends 89, so Disagree sends 78.
            objRunningAuthorization.AgreeOrDisAgree = CByte(IIf(optAgreeAndAuthorize.Checked = True, 89, 78))

            ' BuildByteArr receives the still-unassigned array along with the populated object,
            ' and its return value is what gets sent.
            arr = Functions.MyFunc.BuildByteArr(arr, objRunningAuthorization)

            ' If building or sending throws, the Catch logs the error and skips Me.Close, so the
            ' form stays open for another try.
            WebSerMethod.RunningAccountAuthorization(arr)

            Me.Close()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub optAgreeAndAuthorize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAgreeAndAuthorize.CheckedChanged
        Try
            lblMessage.Visible = True
            cmbOption.Visible = True
            ' Continue stays disabled until one of the two option buttons is checked, so a choice
            ' always exists before anything is sent.
            btnContinue.Enabled = optAgreeAndAuthorize.Checked Or optDisagree.Checked
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub optDisagree_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optDisagree.CheckedChanged
        Try
            btnContinue.Enabled = optAgreeAndAuthorize.Checked Or optDisagree.Checked
            ' Choosing Disagree hides the settlement prompt and combo box that Agree shows, but
            ' the combo box's selected index is still packed into the request.
            lblMessage.Visible = False
            cmbOption.Visible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
