''' <summary>
''' Shows an update-progress or update-notice window whose layout depends on a mode set through
''' FormType before the form loads. On Load the version label is filled in and SetForm places, shows
''' or hides the labels, the progress bar and the OK button for that mode, and swaps the top label's
''' font. Callers bracket each phase with StartDownloading/StopDownloading and
''' StartInstalling/StopInstalling. Two timers tick separate second, minute and hour counters into
''' the elapsed-time labels. OK closes the form and clears the shared FrmDownload reference.
''' </summary>
Public Class frmDownloadProgress
    ''' <summary>
    ''' Selected layout mode, read only by SetForm, so it must be set before Load or SetForm must be
    ''' called again after changing it.
    ''' </summary>
    Private m_FormType As DownLoadFrmType
    ''' <summary>
    ''' Link text shown in lblUrl, used only in the download-and-install and other-files modes.
    ''' </summary>
    Private m_URl As String
    ''' <summary>
    ''' Font that SetForm last gave to LblTopMsg1, kept so the next SetForm call can dispose it.
    ''' </summary>
    Private m_TopFont As Font
    ''' <summary>
    ''' Elapsed install time, advanced by TimeInstalling and reset by StartInstalling.
    ''' </summary>
    Dim SecondForInstall As Int16 = 0
    Dim MinuteForInstall As Int16 = 0
    Dim HourInstall As Int16 = 0

    ''' <summary>
    ''' Elapsed download time, kept apart from the install counters so both phases can be timed and
    ''' shown at once.
    ''' </summary>
    Dim SecondForDownload As Int16 = 0
    Dim MinuteForDownload As Int16 = 0
    Dim HourForDownload As Int16 = 0
    Public WriteOnly Property FormType() As DownLoadFrmType
        Set(ByVal value As DownLoadFrmType)
            m_FormType = value
        End Set
    End Property

    Public WriteOnly Property URl() As String
        Set(ByVal value As String)
            m_URl = value
        End Set
    End Property

    ''' <summary>
    ''' Applies the layout for m_FormType. Each branch sets the form size and the position and
    ''' visibility of the labels, the bar and the OK button.
    ''' </summary>
    Public Sub SetForm()
        Try
            Dim RegularFont As Font = Nothing

            ' Set in every mode, but seen only where the branch below makes LblBotmsg1 visible.
            LblBotmsg1.Text = "If you still have a problem while updating, you can use the following link to update " & vbCrLf & "Trade Station"

            If m_FormType = DownLoadFrmType.DownLadAND_INSTALL Then
                RegularFont = New Font("Arial", 9, FontStyle.Regular)
                Me.Width = 470
                Me.Height = 310
                LblTopMsg1.Visible = True
                LblTopMsg1.Left = 13
                LblTopMsg1.Top = 81

                ProgressBar1.Visible = True
                ProgressBar1.Left = 15
                ProgressBar1.Top = 99

                LblDownloading.Visible = True
                LblDownloading.Left = 13
                LblDownloading.Top = 138

                lblInstalling.Visible = True
                lblInstalling.Left = 13
                lblInstalling.Top = 152

                LblBotmsg1.Visible = True
                LblBotmsg1.Left = 13
                LblBotmsg1.Top = 221

                lblUrl.Visible = True
                lblUrl.Left = 10
                lblUrl.Top = 250
                lblUrl.Text = m_URl

                ' OK stays hidden in both progress modes, while the three message modes below show
                ' it.
                Cmdok.Visible = False
            ElseIf m_FormType = DownLoadFrmType.DownLoadScripMaster Then
                RegularFont = New Font("Arial", 9, FontStyle.Regular)
                Me.Width = 470
                Me.Height = 200
                LblTopMsg1.Visible = True
                LblTopMsg1.Left = 13
                LblTopMsg1.Top = 81

                ProgressBar1.Visible = True
                ProgressBar1.Left = 15
                ProgressBar1.Top = 99

                LblDownloading.Visible = True
                LblDownloading.Left = 13
                LblDownloading.Top = 138

                lblInstalling.Visible = True
                lblInstalling.Left = 13
                lblInstalling.Top = 152

                LblBotmsg1.Visible = False

                lblUrl.Visible = False

                Cmdok.Visible = False

            ElseIf m_FormType = DownLoadFrmType.DownloadOtherFiles Then
                ' The other-files and exe-message modes use bold text for the top message, and the
                ' other three use regular text.
                RegularFont = New Font("Arial", 9, FontStyle.Bold)
                Me.Width = 470
                Me.Height = 295

                LblTopMsg1.Visible = True
                LblTopMsg1.Left = 13
                LblTopMsg1.Top = 72
                LblTopMsg1.Text = "There are new updates available for Trader Station. These files will be " & vbCrLf & "updated automatically after this message."

                ProgressBar1.Visible = False
                LblDownloading.Visible = False
                lblInstalling.Visible = False

                LblBotmsg1.Visible = True
                LblBotmsg1.Left = 13
                LblBotmsg1.Top = 118

                lblUrl.Visible = True
                lblUrl.Left = 10
                lblUrl.Top = 150
                lblUrl.Text = m_URl

                Cmdok.Visible = True
                Cmdok.Left = 370
                Cmdok.Top = 227
            ElseIf m_FormType = DownLoadFrmType.MessageWindowExe Then
                RegularFont = New Font("Arial", 9, FontStyle.Bold)
                LblTopMsg1.Text = "Updates have been sucessfully downloaded and installed." & vbCrLf & vbCrLf & " Trade Station has been updated to Latest version." & vbCrLf & vbCrLf & " Please restart the application."
                Me.Width = 470
                Me.Height = 295

                LblTopMsg1.Visible = True
                LblTopMsg1.Left = 13
                LblTopMsg1.Top = 81

                ProgressBar1.Visible = False
                LblDownloading.Visible = False
                lblInstalling.Visible = False

                LblBotmsg1.Visible = False

                lblUrl.Visible = False

                Cmdok.Visible = True
                Cmdok.Left = 370
                Cmdok.Top = 227
            ElseIf m_FormType = DownLoadFrmType.MessageWindowScrip Then
                RegularFont = New Font("Arial", 9, FontStyle.Regular)
                Me.Width = 470
                Me.Height = 200

                LblTopMsg1.Visible = True
                LblTopMsg1.Left = 13
                LblTopMsg1.Top = 81
                LblTopMsg1.Text = "Download Completed Sucessfully"

                ProgressBar1.Visible = False
                LblDownloading.Visible = False
                lblInstalling.Visible = False

                LblBotmsg1.Visible = False

                lblUrl.Visible = False

                Cmdok.Visible = True
                Cmdok.Left = 370
                ' Placed higher than in the other message modes because this form is only 200
                ' tall.
                Cmdok.Top = 140
            End If

            ' Fallback when m_FormType matches none of the five modes, so the label still gets a
            ' fresh font.
            If RegularFont Is Nothing Then RegularFont = New Font("Arial", 9, FontStyle.Regular)
            LblTopMsg1.Font = RegularFont
            ' Disposes the font from a previous SetForm call, unless it is the same object that is
            ' now on the label.
            If m_TopFont IsNot Nothing AndAlso m_TopFont IsNot LblTopMsg1.Font Then m_TopFont.Dispose()
            m_TopFont = LblTopMsg1.Font

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmDownloadProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LblVersion.Text = "Version " + Application.ProductVersion.Substring(0, Application.ProductVersion.LastIndexOf(".", Application.ProductVersion.LastIndexOf(".") - 1))
            Call SetForm()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub Cmdok_Click(sender As Object, e As EventArgs) Handles Cmdok.Click
        Try
            Me.Close()
            ' Drops the shared FrmDownload reference so it no longer points at this closed form.
            FrmDownload = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TimeDownload_Tick(sender As Object, e As EventArgs) Handles TimeDownload.Tick
        Try

            ' Each tick counts as one second in the display.
            SecondForDownload += 1

            If SecondForDownload = 60 Then
                SecondForDownload = 0
                MinuteForDownload += 1
            End If

            ' Example: at 00:59:59 a tick rolls seconds to 0 and minutes to 60. This check then
            ' rolls minutes to 0 and hours to 1, giving 01:00:00.
            If MinuteForDownload = 60 Then
                MinuteForDownload = 0
                HourForDownload += 1
            End If

            ' PadLeft gives two-digit fields, for example 00:05:07.
            LblDownloading.Text = HourForDownload.ToString.PadLeft(2, "0") & ":" & MinuteForDownload.ToString.PadLeft(2, "0") & ":" & SecondForDownload.ToString.PadLeft(2, "0") & " " & "Downloading........"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TimeInstalling_Tick(sender As Object, e As EventArgs) Handles TimeInstalling.Tick
        Try

            ' Same rollover as the download timer, on its own counters.
            SecondForInstall += 1

            If SecondForInstall = 60 Then
                SecondForInstall = 0
                MinuteForInstall += 1
            End If

            If MinuteForInstall = 60 Then
                MinuteForInstall = 0
                HourInstall += 1
            End If

            lblInstalling.Text = HourInstall.ToString.PadLeft(2, "0") & ":" & MinuteForInstall.ToString.PadLeft(2, "0") & ":" & SecondForInstall.ToString.PadLeft(2, "0") & " " & "Installing........"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resets the install counters so each run starts at 00:00:00. The label shows the new count
    ''' only after the first tick.
    ''' </summary>
    Public Sub StartInstalling()
        Try
            SecondForInstall = 0
            MinuteForInstall = 0
            HourInstall = 0
            TimeInstalling.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Stops counting but leaves the counters and the label unchanged, so the last elapsed time
    ''' stays shown.
    ''' </summary>
    Public Sub StopInstalling()
        Try
            TimeInstalling.Stop()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same as StartInstalling, for the download timer and its counters.
    ''' </summary>
    Public Sub StartDownloading()
        Try
            SecondForDownload = 0
            MinuteForDownload = 0
            HourForDownload = 0
            TimeDownload.Start()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like StopInstalling, this leaves the final download time on LblDownloading.
    ''' </summary>
    Public Sub StopDownloading()
        Try
            TimeDownload.Stop()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
