' Shows a web chart for one instrument in an embedded browser control inside a Windows Forms
' window. The instrument comes either from the ScripAdd1 selection event or from properties set
' before UpdateChartDetail is called. OpenMyChart sets the caption, GenerateURL looks the scrip up
' in the scrip master data set to choose a chart type and build the query string, and the browser
' then navigates to that address. Shared fields track every chart form: ChartArr holds them in
' activation order, m_ChartOpenCount counts them, and m_AddScripSetting remembers whether
' maximizing a chart hid the main window's scrip add panel. Move, resize and close events save the
' geometry through ChartPosition.
Imports System.Web
Imports Functions
Public Class FrmWebChart
    Dim sURL As String
    Dim oChrome As NewChromeControl
    ''' <summary>
    ''' Holds the state of the main window's scrip add panel across a maximize. Visible means a
    ''' chart hid a shown panel and must show it again, Invisible means the panel was already
    ''' hidden, and None means nothing is recorded.
    ''' </summary>
    Public Enum AddScripSetting
        None = 0
        Visible = 1
        Invisible = 2
    End Enum

    ''' <summary>
    ''' Lists the open chart forms with the most recently activated one at index 0. Activated
    ''' reorders the list and FormClosing removes the form.
    ''' </summary>
    Public Shared ChartArr As New ArrayList
    Private Shared OpenCount As Long
    ''' <summary>
    ''' FormClosing decrements this count and treats zero as the last chart closing, which is when
    ''' the saved panel state is restored.
    ''' </summary>
    Public Shared m_ChartOpenCount As Short = 0
    ''' <summary>
    ''' This is shared, so the panel state one maximized chart records is seen by every chart form.
    ''' </summary>
    Private Shared m_AddScripSetting As FrmWebChart.AddScripSetting
    Private m_Exch As Char
    Private m_ExchType As Char
    Private m_ScripCode As Long
    Private m_Symbol As String
    Private m_Open As Double
    Private m_PClose As Double

    ''' <summary>
    ''' Load applies MyLeft and MyTop as the starting position, unless both are zero.
    ''' </summary>
    Private m_Left As Short
    Private m_top As Short
    Public Property MyLeft() As Short
        Get
            Return m_Left
        End Get
        Set(ByVal value As Short)
            m_Left = value
        End Set
    End Property
    Public Property MyTop() As Short
        Get
            Return m_top
        End Get
        Set(ByVal value As Short)
            m_top = value
        End Set
    End Property

    Public Property Exchange() As Char
        Get
            Return m_Exch
        End Get
        Set(ByVal value As Char)
            m_Exch = value
        End Set
    End Property

    Public Property ExchType() As Char
        Get
            Return m_ExchType
        End Get
        Set(ByVal value As Char)
            m_ExchType = value
        End Set
    End Property

    Public Property ScripCode() As Long
        Get
            Return m_ScripCode
        End Get
        Set(ByVal value As Long)
            m_ScripCode = value
        End Set
    End Property

    Public Property Symbol() As String
        Get
            Return m_Symbol
        End Get
        Set(ByVal value As String)
            m_Symbol = value
        End Set
    End Property

    Public Property Open() As Double
        Get
            Return m_Open
        End Get
        Set(ByVal value As Double)
            m_Open = value
        End Set
    End Property

    Public Property PreClose() As Double
        Get
            Return m_PClose
        End Get
        Set(ByVal value As Double)
            m_PClose = value
        End Set
    End Property
    Private Sub FrmWebChart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ScripAdd1.MarketAnalyasisToolVisible = False

            ' The test uses Or, so one positive coordinate is enough to apply both. For example,
            ' MyTop 0 and MyLeft 150 places the form at left 150, top 0.
            If Me.MyTop > 0 Or Me.MyLeft > 0 Then
                Me.Top = Me.MyTop
                Me.Left = Me.MyLeft
            End If

            ' The browser control is only created here. OpenMyChart and UpdateChartDetail
            ' therefore need Load to have run first; before that oChrome is Nothing and the call
            ' ends in the error log.
            oChrome = New NewChromeControl
            PnlWebChart.Controls.Add(oChrome)
            oChrome.Dock = DockStyle.Fill

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String) Handles ScripAdd1.OnScripAdd
        Try
            OpenMyChart(Exch, ExchType, Scripcode, Symbol, ScripFullName)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub OpenMyChart(Exch As String, ExchType As String, Scripcode As String, Symbol As String, ScripFullName As String)

        Try

            ' For symbol ABC and code 1234 the caption becomes "Chart For ABC(1234)".
            Me.Text = "Chart For " & Symbol & "(" & Scripcode & ")"
            sURL = GenerateURL(Exch, ExchType, Scripcode, Symbol)
            oChrome.pURL = sURL
            oChrome.Navigate()


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Reloads the chart from the Exchange, ExchType, Symbol and ScripCode properties. A ScripCode
    ''' of zero means no instrument is set, so nothing happens. The scrip add control is filled
    ''' first so its selection matches the chart, and the Char and Long values are converted to
    ''' strings for OpenMyChart.
    ''' </summary>
    Public Sub UpdateChartDetail()
        Try
            If Me.ScripCode <> 0 Then


                ScripAdd1.fillScripAddControl(Me.Exchange, Me.ExchType, Me.Symbol, (Me.ScripCode))

                OpenMyChart(Me.Exchange, Me.ExchType, Me.ScripCode, Me.Symbol, "")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Re-formats an expiry string and URL-encodes it. The input is parsed as dd-MMM-yyyy with the
    ''' current culture, written as dd MMM yyyy, and its spaces are turned into hyphens. Input that
    ''' does not parse returns an empty string.
    ''' </summary>
    Public Function getexpiryval(inputDateString As String) As String
        Try
            Dim urlFriendlyDateString As String = ""
            Dim parsedDate As Date
            If Date.TryParseExact(inputDateString, "dd-MMM-yyyy", Nothing, System.Globalization.DateTimeStyles.None, parsedDate) Then


                urlFriendlyDateString = HttpUtility.UrlEncode(parsedDate.ToString("dd MMM yyyy").Replace(" ", "-"))

                Console.WriteLine($"Original Date: {inputDateString}")
                Console.WriteLine($"Formatted and URL Encoded Date: {urlFriendlyDateString}")
            Else
                Console.WriteLine("Invalid date format.")
            End If

            Return urlFriendlyDateString
        Catch ex As Exception

        End Try

    End Function
    ''' <summary>
    ''' Builds the chart address from the exchange code, the exchange type and the master row's
    ''' CpType, where "XX" marks a non-option. Type "C" gives an overview chart. Codes N or B give
    ''' futures or options for "D", and future-curcom or options-curcom for "U". Code M gives
    ''' future-curcom or options-curcom. Any other combination, or a lookup that returns Nothing,
    ''' leaves an empty string.
    ''' </summary>
    Private Function GenerateURL(Exch As String, ExchType As String, Scripcode As String, Symbol As String) As String
        GenerateURL = ""
        Try
            Dim exchcustom As String
            ' An exchange code not listed below keeps the NSE default.
            exchcustom = "NSE"
            Select Case Exch
                Case "N"
                    exchcustom = "NSE"
                Case "B"
                    exchcustom = "BSE"
                Case "M"
                    exchcustom = "MCX"
            End Select
            Dim strFilter As String
            ' The filter matches on all three keys, and only the first returned row is used.
            strFilter = "Exch='" & Exch & "' AND Exchtype='" & ExchType & "' AND Scripcode='" & Scripcode & "'"
            Dim row() As DataRow
            row = GetDataRow(g_DSScripMaster, strFilter, "")
            If row Is Nothing Then Exit Function
            Dim asset As String = row(0).Item("Name")
            ' The Expiry column is read as an unsigned integer, passed through
            ' MyFunc.SecondsFrom1980ToDt and formatted dd-MMM-yyyy before getexpiryval reformats
            ' it. This runs for every instrument, even though only the derivative addresses use
            ' it.
            Dim expiry As String = Format(MyFunc.SecondsFrom1980ToDt(CUInt(row(0).Item("Expiry"))), "dd-MMM-yyyy")
            Dim expiryformat As String = getexpiryval(expiry)
            If ExchType = "C" Then
                ' Cash charts send the whole Name URL-encoded. The derivative branches below send
                ' only the first space-separated word, so a Name of "ABC XYZ" becomes "ABC".
                GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=overview&period=1&exchange=" & exchcustom.ToLower() & "&exchType=" & ExchType & "&range=d&symbol=" & HttpUtility.UrlEncode(row(0).Item("Name").ToString()) & "&scripCode=" & Scripcode & "&appName=iiflmarkets&appVer&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
            Else
                If (Exch = "N" Or Exch = "B") AndAlso ExchType = "D" AndAlso row(0).Item("CpType") = "XX" Then
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=futures&period=1&range=d&exchange=" & exchcustom.ToLower() & "&exchType=" & ExchType & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&expiry_date=" & expiryformat & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
                ElseIf (Exch = "N" Or Exch = "B") AndAlso ExchType = "D" AndAlso row(0).Item("CpType") <> "XX" Then
                    ' A CpType of "CE" gives option_type ce, and any other non-XX value gives pe.
                    ' The strike comes from the StrikeRate column.
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=options&period=1&range=d&exchange=" & exchcustom.ToLower() & "&exchType=" & ExchType & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&expiry_date=" & expiryformat & "&option_type=" & IIf(row(0).Item("CpType") = "CE", "ce", "pe") & "&strike_price=" & row(0).Item("StrikeRate") & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
                ElseIf (Exch = "N" Or Exch = "B") And (ExchType = "U" AndAlso row(0).Item("CpType") = "XX") Then
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=future-curcom&period=1&range=d&exchange=" & exchcustom.ToLower() & "&exchType=" & ExchType & "&expiry_date=" & expiryformat & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"

                ElseIf (Exch = "N" Or Exch = "B") And (ExchType = "U" AndAlso row(0).Item("CpType") <> "XX") Then
                    ' Unlike the futures branch above, this branch sends the single-letter
                    ' exchange code, such as "N", rather than the lowercased name "nse".
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=options-curcom&period=1&range=d&exchange=" & Exch & "&exchType=" & ExchType & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&expiry_date=" & expiryformat & "&option_type=" & IIf(row(0).Item("CpType") = "CE", "ce", "pe") & "&strike_price=" & row(0).Item("StrikeRate") & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
                ElseIf Exch = "M" AndAlso row(0).Item("CpType") = "XX" Then
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=future-curcom&period=1&range=d&exchange=" & Exch & "&exchType=" & ExchType & "&expiry_date=" & expiryformat & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
                ElseIf Exch = "M" AndAlso row(0).Item("CpType") <> "XX" Then
                    GenerateURL = "https://charts.tradehost.example/ChartIQ_8.3/advance.html?type=options-curcom&option_type=" & IIf(row(0).Item("CpType") = "CE", "ce", "pe") & "&strike_price=" & row(0).Item("StrikeRate") & "&period=" & "1" & "&range=" & "d" & "&exchange=" & Exch & "&exchType=" & ExchType & "&expiry_date=" & expiryformat & "&symbol=" & asset.Split(" ")(0) & "&scripCode=" & Scripcode & "&appName=iiflmarkets&appVer=" & My.Application.Info.Version.ToString & "&osName=WINDOWS&loginId=" & g_OrderRequestCode & "&searchFlag=False"
                End If
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
        Return GenerateURL
    End Function
    ''' <summary>
    ''' Saves the geometry and lowers the open count. When the last chart closes, it shows the scrip
    ''' add panel again if a chart had hidden it and clears the recorded state. It then zeroes the
    ''' scrip code, drops the form from ChartArr and disposes it.
    ''' </summary>
    Private Sub FrmWebChart_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            Call ChartPosition(Me.Height, Me.Width, Me.Left, Me.Top)
            m_ChartOpenCount -= 1
            If m_ChartOpenCount = 0 Then
                If (m_AddScripSetting = AddScripSetting.Visible) Then
                    frmMDI.mnuAddNewScrip.Checked = True
                    frmMDI.ScripAdd1.Visible = True
                    frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                End If
                m_AddScripSetting = AddScripSetting.None
            End If
            m_ScripCode = 0
            ChartArr.Remove(Me)
            Me.Dispose()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the position on every move, so the last place is kept even if the form is never
    ''' resized.
    ''' </summary>
    Private Sub FrmWebChart_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Move
        Try
            Call ChartPosition(Me.Height, Me.Width, Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FrmWebChart_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            Call ChartPosition(Me.Height, Me.Width, Me.Left, Me.Top)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' On maximize, the panel state is recorded only while it is None, so later maximizes do not
    ''' overwrite it. A checked menu means the panel is hidden and Visible is recorded; otherwise
    ''' Invisible is recorded. Returning to Normal shows the panel again only for Visible, then
    ''' resets to None. Minimizing changes nothing.
    ''' </summary>
    Private Sub FrmWebChart_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Try
            If Me.WindowState = FormWindowState.Maximized Then
                If m_AddScripSetting = AddScripSetting.None Then
                    If frmMDI.mnuAddNewScrip.Checked = True Then
                        ' Pending window messages are processed before the panel is hidden.
                        Application.DoEvents()
                        m_AddScripSetting = AddScripSetting.Visible
                        frmMDI.mnuAddNewScrip.Checked = False
                        frmMDI.ScripAdd1.Visible = False
                        frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                    Else
                        m_AddScripSetting = AddScripSetting.Invisible
                    End If
                End If
            ElseIf (Me.WindowState = FormWindowState.Normal) Then
                If m_AddScripSetting = AddScripSetting.Visible Then
                    frmMDI.mnuAddNewScrip.Checked = True
                    frmMDI.ScripAdd1.Visible = True
                    frmMDI.ScripAdd1.MenuStripMktTool.Visible = False
                End If
                m_AddScripSetting = AddScripSetting.None
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Moves this form to the front of ChartArr. For example, [A, B, C] with B activated becomes
    ''' [B, A, C]. ArrayList.Remove ignores an item that is absent, so a form not yet listed is
    ''' simply inserted at index 0.
    ''' </summary>
    Private Sub FrmWebChart_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Try
            If ChartArr.Count <= 0 Then
                ChartArr.Add(Me)

            Else
                If ChartArr(0).Equals(Me) = False Then
                    ChartArr.Remove(Me)
                    ChartArr.Insert(0, Me)
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
