''' <summary>
''' Lets the user edit a grid's look: line, row-select and resize options, header and cell colours
''' and fonts, the even-row colour and the selected-row colour. On load, the values in gGridSetting,
''' plus the shared selected-row colour, are copied into checkboxes and into the colours of the
''' preview controls. Each colour handler changes only a preview control, so colour picks stay on
''' screen until ApplySetting reads them back. Font picks are written into gGridSetting straight
''' away. Accept and OK both run ApplySetting, which fills gGridSetting, saves the general setting,
''' raises ReturnGridSetting and hands the object to GroupHandler.
''' </summary>
Public Class MWGridSetting
    ''' <summary>
    ''' Carries gGridSetting itself, so handlers receive the same object this form goes on editing.
    ''' </summary>
    Public Event ReturnGridSetting(ByVal ObjMWGridSetting As CMWGridSetting)
    Public MWGroupName As String
    ''' <summary>
    ''' Load reads from it, the font buttons write to it at once, and ApplySetting writes every
    ''' other field.
    ''' </summary>
    Public gGridSetting As New CMWGridSetting()
    ''' <summary>
    ''' Used to preselect the font dialogs and updated after each accepted font pick.
    ''' </summary>
    Public m_MWHeadFont, m_MWCellFont As Font
    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub
    Private Sub MWGridSetting_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' From here on, the checkboxes and preview colours hold the working values that
            ' ApplySetting later reads back.
            ChkColumnLine.Checked = gGridSetting.ColLine
            ChkRowLine.Checked = gGridSetting.RowLine
            chkRowSelect.Checked = gGridSetting.RowSelect
            chkRowResize.Checked = gGridSetting.RowResize
            chkColumnResize.Checked = gGridSetting.ColumnResize
            TxtHeaderSetting.BackColor = gGridSetting.HeaderBColor
            TxtHeaderSetting.ForeColor = gGridSetting.HeaderFColor
            TxtGridSetting.BackColor = gGridSetting.GridBColor
            TxtGridSetting.ForeColor = gGridSetting.GridFcolor
            lblBackColorForEvenRow.BackColor = gGridSetting.GridAlterColor
            ' The even-row preview uses the grid fore colour, so its text looks like cell text.
            lblBackColorForEvenRow.ForeColor = gGridSetting.GridFcolor
            ' This colour lives in the shared GeneralMWSetting rather than in gGridSetting.
            lblRowColor.BackColor = GeneralMWSetting.SelectedRowColor
        Catch ex As Exception
            ' A failure is logged, and any controls set before it keep their new values.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub CmdHeaderBColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderBColor.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            ' On Cancel, the header preview keeps its previous colour.
            If cdxresult = DialogResult.Cancel Then Exit Sub

            TxtHeaderSetting.BackColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdHeaderForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderForeColor.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            If cdxresult = DialogResult.Cancel Then Exit Sub

            TxtHeaderSetting.ForeColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderFont.Click
        Dim cdxresult As DialogResult
        Try
            ' Opening the dialog on the current header font makes it the starting selection.
            FontDialog1.Font = m_MWHeadFont
            cdxresult = FontDialog1.ShowDialog

            If cdxresult = DialogResult.Cancel Then Exit Sub

            ' Unlike colours, the font goes into gGridSetting immediately, so it stays there even
            ' if the form closes without Accept or OK.
            gGridSetting.HeaderFont = FontDialog1.Font
            m_MWHeadFont = FontDialog1.Font
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdGridFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGridFont.Click
        Dim cdxresult As DialogResult
        Try
            FontDialog1.Font = m_MWCellFont
            cdxresult = FontDialog1.ShowDialog

            If cdxresult = DialogResult.Cancel Then Exit Sub

            ' The cell font is written immediately, just as the header font is.
            gGridSetting.GridFont = FontDialog1.Font
            m_MWCellFont = FontDialog1.Font
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdGridForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGridForeColor.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            If cdxresult = DialogResult.Cancel Then Exit Sub

            TxtGridSetting.ForeColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAccept.Click
        Try
            ' Accept applies the settings but leaves the form open for further changes.
            ApplySetting()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The steps run in a fixed order: fill gGridSetting, update and save GeneralMWSetting, raise
    ''' the event, then pass the settings to GroupHandler. An exception in any step skips the later
    ''' ones and is only logged.
    ''' </summary>
    Private Sub ApplySetting()
        Dim i As Integer
        Try
            i = 0
            gGridSetting.GridFcolor = TxtGridSetting.ForeColor
            gGridSetting.GridBColor = TxtGridSetting.BackColor
            gGridSetting.GridAlterColor = lblBackColorForEvenRow.BackColor

            gGridSetting.HeaderBColor = TxtHeaderSetting.BackColor
            gGridSetting.HeaderFColor = TxtHeaderSetting.ForeColor
            gGridSetting.RowLine = ChkRowLine.Checked
            gGridSetting.ColLine = ChkColumnLine.Checked

            gGridSetting.RowSelect = chkRowSelect.Checked
            gGridSetting.RowResize = chkRowResize.Checked
            gGridSetting.ColumnResize = chkColumnResize.Checked

            ' The selected-row colour goes to the shared setting before SaveMyGeneralSetting is
            ' called.
            GeneralMWSetting.SelectedRowColor = lblRowColor.BackColor
            SaveMyGeneralSetting()
            ' Listeners get the object after every field has been filled from the controls.
            RaiseEvent ReturnGridSetting(gGridSetting)
            GroupHandler.SetMWGridSetting(gGridSetting)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        Try
            ' ApplySetting catches its own errors, so the form still closes if applying fails
            ' partway.
            ApplySetting()
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblRowColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRowColor.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            If cdxresult = DialogResult.Cancel Then Exit Sub

            ' The pick only reaches GeneralMWSetting when ApplySetting runs.
            lblRowColor.BackColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TxtGridSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGridSetting.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            If cdxresult = DialogResult.Cancel Then Exit Sub

            ' Clicking the grid preview sets the cell back colour, which ApplySetting copies into
            ' GridBColor.
            TxtGridSetting.BackColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblBackColorForEvenRow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblBackColorForEvenRow.Click
        Dim cdxresult As DialogResult
        Try
            ColorDialog1.FullOpen = True
            cdxresult = ColorDialog1.ShowDialog
            If cdxresult = DialogResult.Cancel Then Exit Sub

            ' This preview's back colour becomes GridAlterColor when ApplySetting runs.
            lblBackColorForEvenRow.BackColor = ColorDialog1.Color
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
