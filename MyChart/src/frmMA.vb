''' <summary>
''' Dialog with three roles chosen by the shared CurrentChart value: entering a period for a study
''' (for moving averages also a type code and a line color), picking one study to modify, or picking
''' several studies to remove. Inputs and results pass through shared globals (cStudyValue1 to
''' cStudyValue5, cMALineColor) rather than return values. Callers load them, show the form modally,
''' then read them back, and ModifyStudy treats a zero in the value it checks as a cancel. In modify
''' mode the form opens a nested dialog for the chosen study and writes the edited values into
''' StudyValue. In delete mode it removes the ticked entries from StudyName and StudyValue in place,
''' so both lists must be set before OK is pressed in those modes.
''' </summary>
Public Class frmMA
    ''' <summary>
    ''' Labels shown in the picker list; row i is numbered i+1, so the first entry appears as "1. "
    ''' followed by its text.
    ''' </summary>
    Private m_objdisplayStudy As ArrayList     'To display list of indicator
    ''' <summary>
    ''' Study keys such as "MA" or "RSI" that ModifyStudy switches on; index i matches row i of the
    ''' picker list and of m_objStudyValue.
    ''' </summary>
    Private m_objStudyName As ArrayList
    ''' <summary>
    ''' StudyValues records parallel to m_objStudyName; ModifyStudy overwrites an entry here and
    ''' delete mode removes entries at the same indices as the names.
    ''' </summary>
    Private m_objStudyValue As ArrayList
    ''' <summary>
    ''' Created with the form but only placed on it in modify or delete mode.
    ''' </summary>
    Private WithEvents m_lstStudyName As ListBox = New ListBox

    Public Property DisplayStudy() As ArrayList
        Get
            Return m_objdisplayStudy
        End Get
        Set(ByVal Value As ArrayList)
            m_objdisplayStudy = Value
            ' Rows are appended to whatever the list already holds, and only while the list
            ' reports itself visible.
            If m_lstStudyName.Visible Then
                For i As Integer = 0 To m_objdisplayStudy.Count - 1
                    m_lstStudyName.Items.Add(CStr(i + 1) & ". " & m_objdisplayStudy(i))
                Next
            End If
        End Set
    End Property
    Public Property StudyName() As ArrayList
        Get
            Return m_objStudyName
        End Get
        Set(ByVal Value As ArrayList)
            m_objStudyName = Value
        End Set
    End Property
    Public Property StudyValue() As ArrayList
        Get
            Return m_objStudyValue
        End Get
        Set(ByVal Value As ArrayList)
            m_objStudyValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets up the controls for the mode in CurrentChart. Single-period studies hide the type
    ''' combo. Modify and delete hide the period entry and show the picker list. Any other value,
    ''' including an empty string, selects the moving-average mode, which shows the line color and
    ''' turns the type code in cStudyValue2 into combo text.
    ''' </summary>
    Private Sub frmMA_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ClrElm(Me)
            ' Prefills the period from the shared value the caller loaded, so an edit starts from
            ' the study's current setting.
            quavotraPeriod.Text = cStudyValue1
            btnCancel.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            btnOk.Anchor = AnchorStyles.Left Or AnchorStyles.Bottom
            Label5.Visible = False
            lblLineColor.Visible = False
            If CurrentChart = "Momentum" Then
                Me.Text = "Momentum"
                ComboBox1.Visible = False
                Label2.Visible = False
            ElseIf CurrentChart = "MFI" Then
                Me.Text = "MFI"
                ComboBox1.Visible = False
                Label2.Visible = False
            ElseIf CurrentChart = "PRC" Then
                Me.Text = "Price Rate of Change"
                ComboBox1.Visible = False
                Label2.Visible = False
            ElseIf CurrentChart = "RSI" Then
                Me.Text = "Relative Strength Index"
                ComboBox1.Visible = False
                Label2.Visible = False
            ElseIf CurrentChart = "WR" Then
                Me.Text = "Williams %R"
                ComboBox1.Visible = False
                Label2.Visible = False
            ElseIf CurrentChart = "Modify" Then
                Me.Text = "Modify Study"
                ComboBox1.Visible = False
                Label1.Visible = False
                Label2.Visible = False
                quavotraPeriod.Visible = False
                Label3.Visible = False
                Me.Controls.Add(m_lstStudyName)
                m_lstStudyName.Location = New Point(1, 1)
                m_lstStudyName.Width = Me.Width - 9
                ' Grows the form by 200 pixels and fits the list to the new height; for example, a
                ' form 150 pixels tall becomes 350 and the list 290.
                Me.Height = Me.Height + 200
                m_lstStudyName.Height = Me.Height - 60
            ElseIf CurrentChart = "Delete" Then
                Me.Text = "Remove Study"
                ComboBox1.Visible = False
                Label1.Visible = False
                Label2.Visible = False
                quavotraPeriod.Visible = False
                Label3.Visible = False
                Me.Controls.Add(m_lstStudyName)
                ' Several rows can be ticked at once for removal; modify mode keeps the list's
                ' default single selection.
                m_lstStudyName.SelectionMode = SelectionMode.MultiSimple
                m_lstStudyName.Location = New Point(1, 1)
                m_lstStudyName.Width = Me.Width - 9
                Me.Height = Me.Height + 200
                m_lstStudyName.Height = Me.Height - 60
            Else
                Label5.Visible = True
                lblLineColor.Visible = True
                lblLineColor.BackColor = cMALineColor
                ' Codes 0 to 5 map to the six combo entries, and OK maps the text back to the same
                ' numbers.
                If cStudyValue2 = 0 Then
                    ComboBox1.Text = "Simple"
                ElseIf cStudyValue2 = 1 Then
                    ComboBox1.Text = "Exponential"
                ElseIf cStudyValue2 = 2 Then
                    ComboBox1.Text = "Weighted"
                ElseIf cStudyValue2 = 3 Then
                    ComboBox1.Text = "Triangular"
                ElseIf cStudyValue2 = 4 Then
                    ComboBox1.Text = "TimeSeries"
                ElseIf cStudyValue2 = 5 Then
                    ComboBox1.Text = "Variable"
                Else
                    ComboBox1.Text = "Simple"
                    lblLineColor.BackColor = Color.Blue
                End If
            End If
        Catch ex As Exception
            ErrorLog(Me.Name, "frmMA_Load", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the dialog according to the mode: modify opens a nested editor for the selected
    ''' study, delete removes the ticked rows, and any other mode validates the period and publishes
    ''' the entries to the shared globals.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If CurrentChart = "Modify" Then      'For Modify Study
                Dim index As Integer
                Dim chartName As String = ""
                'Find which study is selected from the list
                index = m_lstStudyName.SelectedIndex
                ' With no row selected the index is -1, so the lookup throws, and the Catch logs
                ' it before Finally closes the form.
                chartName = CStr(m_objStudyName(index))
                ModifyStudy(index, chartName)
            ElseIf CurrentChart = "Delete" Then  'For Delete Study
                Dim index As Integer
                ' Walks from the last row down, so each RemoveAt shifts only rows already visited
                ' and the two parallel lists stay aligned with the remaining row indices.
                For index = m_lstStudyName.Items.Count - 1 To 0 Step -1
                    'Find which study is selected from the list
                    If m_lstStudyName.GetSelected(index) = True Then
                        m_objStudyName.RemoveAt(index)
                        m_objStudyValue.RemoveAt(index)
                    End If
                Next
            Else                                   'For Add New Study
                ' If the combo text matches none of these, cStudyValue2 keeps its previous value.
                If ComboBox1.Text = "Simple" Then
                    cStudyValue2 = 0
                ElseIf ComboBox1.Text = "Exponential" Then
                    cStudyValue2 = 1
                ElseIf ComboBox1.Text = "Weighted" Then
                    cStudyValue2 = 2
                ElseIf ComboBox1.Text = "Triangular" Then
                    cStudyValue2 = 3
                ElseIf ComboBox1.Text = "TimeSeries" Then
                    cStudyValue2 = 4
                ElseIf ComboBox1.Text = "Variable" Then
                    cStudyValue2 = 5
                End If
                If Not IsNumeric(quavotraPeriod.Text) Then
                    MsgBox("Not a valid numberic value", MsgBoxStyle.Exclamation)
                    quavotraPeriod.Text = cStudyValue1
                    ' Zeroing the period makes callers such as ModifyStudy, which only store
                    ' values when cStudyValue1 is nonzero, treat the result as a cancel.
                    cStudyValue1 = 0
                    quavotraPeriod.Focus()
                    Exit Sub
                End If
                ' The text is compared as a number, and an in-range fraction is rounded by CInt
                ' below; for example, "2.5" passes this check and is stored as 2.
                If (quavotraPeriod.Text < 2) Or (quavotraPeriod.Text > 50) Then
                    MsgBox("Value should be between " & 2 & " to " & 50)
                    ' cStudyValue1 is left unchanged here, so a caller still sees the value it
                    ' loaded.
                    Exit Sub
                End If
                cStudyValue1 = CInt(quavotraPeriod.Text)
                ' The color comes from the label, where lblLineColor_Click stores the pick.
                cMALineColor = lblLineColor.BackColor
            End If

        Catch ex As Exception
            ErrorLog(Me.Name, "Button1_Click", ex.ToString)
        Finally
            ' This Finally block also runs after the Exit Sub calls above, so the dialog closes
            ' with OK even after a validation message.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Close()
        End Try
    End Sub

    ''' <summary>
    ''' Zeroing the shared values lets callers read the dialog as cancelled.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            cStudyValue1 = 0
            cStudyValue2 = 0
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Close()
        Catch ex As Exception
            ErrorLog(Me.Name, "Button2_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the chosen study's stored parameters into the shared globals, opens the matching
    ''' dialog modally, and writes the returned values back at the same index when the checked value
    ''' is nonzero. CurrentChart selects the mode of the nested form, so it is set before that form
    ''' is created and loaded.
    ''' </summary>
    Private Sub ModifyStudy(ByVal iStudyIndex As Integer, ByVal sStudyName As String)
        Try
            Dim typTemp As StudyValues = m_objStudyValue.Item(iStudyIndex)
            If sStudyName = "MA" Then
                CurrentChart = ""
                ' CurrentChart is empty here, so the nested form's Load takes the moving-average
                ' branch and shows the type combo and line color.
                Dim frmma As New frmMA
                CurrentChart = ""
                cStudyValue1 = typTemp.StudyValue1
                cStudyValue2 = typTemp.StudyValue2
                cMALineColor = typTemp.LineColor
                frmma.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    typTemp.StudyValue2 = cStudyValue2
                    typTemp.LineColor = cMALineColor
                    ' The updated record is written back at the same index so the list holds the
                    ' edited values.
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "BAND" Then
                CurrentChart = ""
                Dim frmBand As New frmBand
                cStudyValue1 = typTemp.StudyValue1
                cStudyValue2 = typTemp.StudyValue2
                frmBand.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    typTemp.StudyValue2 = cStudyValue2
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If

            ElseIf sStudyName = "ATR" Then
                ' This study reuses frmBand with a CurrentChart value of its own and stores only
                ' the first parameter.
                CurrentChart = "Average True Range"
                Dim frmBand As New frmBand
                cStudyValue1 = typTemp.StudyValue1
                frmBand.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "STOC" Then
                Dim frmStoch As New frmStoch
                cStudyValue1 = typTemp.StudyValue1
                cStudyValue2 = typTemp.StudyValue2
                cStudyValue3 = typTemp.StudyValue3
                frmStoch.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    typTemp.StudyValue2 = cStudyValue2
                    typTemp.StudyValue3 = cStudyValue3
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "MACD" Then
                Dim frmMacd As New frmMACD
                cStudyValue1 = typTemp.StudyValue1
                cStudyValue2 = typTemp.StudyValue2
                cStudyValue3 = typTemp.StudyValue3
                cStudyValue4 = typTemp.StudyValue4
                cStudyValue5 = typTemp.StudyValue5
                frmMacd.ShowDialog()
                ' This branch tests cStudyValue3 rather than cStudyValue1 to decide whether to
                ' store the results.
                If cStudyValue3 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    typTemp.StudyValue2 = cStudyValue2
                    typTemp.StudyValue3 = cStudyValue3
                    typTemp.StudyValue4 = cStudyValue4
                    typTemp.StudyValue5 = cStudyValue5
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "Momentum" Then
                ' Single-period studies reuse this form; the CurrentChart value hides the type
                ' combo and sets the title in Load.
                CurrentChart = "Momentum"
                Dim frmMa As New frmMA
                cStudyValue1 = typTemp.StudyValue1
                frmMa.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "MFI" Then
                CurrentChart = "MFI"
                Dim frmMa As New frmMA
                Dim IStudycount As Integer = 0
                cStudyValue1 = typTemp.StudyValue1
                frmMa.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "PRC" Then
                CurrentChart = "PRC"
                Dim frmMa As New frmMA
                cStudyValue1 = typTemp.StudyValue1
                frmMa.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "RSI" Then
                CurrentChart = "RSI"
                Dim frmMa As New frmMA
                cStudyValue1 = typTemp.StudyValue1
                frmMa.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "STD" Then
                Dim frmStddev As New frmStd
                cStudyValue1 = typTemp.StudyValue1
                cStudyValue2 = typTemp.StudyValue2
                cStudyValue3 = typTemp.StudyValue3
                frmStddev.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    typTemp.StudyValue2 = cStudyValue2
                    typTemp.StudyValue3 = cStudyValue3
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            ElseIf sStudyName = "WR" Then
                CurrentChart = "WR"
                Dim frmMa As New frmMA
                cStudyValue1 = typTemp.StudyValue1
                frmMa.ShowDialog()
                If cStudyValue1 <> 0 Then
                    typTemp.StudyValue1 = cStudyValue1
                    m_objStudyValue.Item(iStudyIndex) = typTemp
                End If
            End If
            ' Reset so that a later frmMA opens in the moving-average mode unless a caller sets
            ' another value.
            CurrentChart = ""
        Catch ex As Exception
            ErrorLog(Me.Name, "ModifyStudy", ex.ToString)
        End Try
    End Sub

    Private Sub lblLineColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLineColor.Click

        Try
            ' The picked color stays on the label until OK copies it to cMALineColor.
            ColorDialog1.ShowDialog()
            lblLineColor.BackColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(Me.Name, "lblLineColor_Click", ex.ToString)
        End Try
    End Sub


End Class
