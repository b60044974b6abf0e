''' <summary>
''' Lets the user edit a market-watch grid's appearance: Load copies the caller-supplied
''' gGridSetting into checkboxes and the colours of preview controls. Colour pickers change only
''' those preview controls, while the font pickers write into gGridSetting at once. ApplySetting,
''' run by Accept (form stays open) or OK (form closes), copies the previews back, saves the
''' selected-row colour through the general settings, raises ReturnGridSetting and hands the same
''' object to GroupHandler. The caller must assign gGridSetting and both font fields before the form
''' loads, since Load and the font dialogs read them.
''' </summary>
Public Class MWGridSetting
    Public MWGroupName As String
    ''' <summary>
    ''' Shared with the caller. Colour and checkbox edits reach it only in ApplySetting, but font
    ''' edits reach it as soon as a font dialog is confirmed.
    ''' </summary>
    Public gGridSetting As New CMWGridSetting
    Public m_MWHeadFont As Font 'To see previous Font in FontDialog
    Public m_MWCellFont As Font 'To see previous Font in FontDialog
    Public Event ReturnGridSetting(ByVal ObjMWGridSetting As CMWGridSetting)

    Private Sub CmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills every control from gGridSetting. Afterwards the controls, not gGridSetting, hold the
    ''' pending colour and checkbox choices until ApplySetting reads them back.
    ''' </summary>
    Private Sub MWGridSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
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
            ' Uses the grid text colour on the alternate-row preview so it shows cell text on the
            ' even-row background. ApplySetting reads only this label's back colour.
            lblBackColorForEvenRow.ForeColor = gGridSetting.GridFcolor
            ' The selected-row colour lives in GeneralMWSetting, not in the per-grid object, and
            ' is saved separately in ApplySetting.
            lblRowColor.BackColor = GeneralMWSetting.SelectedRowColor
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdHeaderBColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderBColor.Click
        Try
            ColorDialog1.FullOpen = True
            ' Any result other than Cancel is taken as acceptance. The choice is kept only in the
            ' preview control until ApplySetting copies it.
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                TxtHeaderSetting.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdHeaderForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderForeColor.Click
        Try
            ColorDialog1.FullOpen = True
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                TxtHeaderSetting.ForeColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdHeaderFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdHeaderFont.Click
        Try
            ' Seeds the dialog with the last chosen header font so it opens on the current choice
            ' rather than a default.
            FontDialog1.Font = m_MWHeadFont 'To see previous Font in FontDialog
            If (FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                ' Written straight into gGridSetting, not staged in a control like the colours.
                gGridSetting.HeaderFont = FontDialog1.Font
                m_MWHeadFont = FontDialog1.Font 'To see previous Font in FontDialog
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdGridFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGridFont.Click
        Try
            FontDialog1.Font = m_MWCellFont 'To see previous Font in FontDialog
            If (FontDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                ' Same immediate write as the header font, using m_MWCellFont to remember the
                ' choice for the next opening.
                gGridSetting.GridFont = FontDialog1.Font
                m_MWCellFont = FontDialog1.Font 'To see previous Font in FontDialog
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdGridForeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdGridForeColor.Click
        Try
            ColorDialog1.FullOpen = True
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                TxtGridSetting.ForeColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies without closing, so the user can keep adjusting and re-apply.
    ''' </summary>
    Private Sub CmdAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdAccept.Click
        Try
            ApplySetting()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Copies preview colours and checkbox states into gGridSetting, then stores the selected-row
    ''' colour and saves the general settings. It then notifies ReturnGridSetting subscribers and
    ''' GroupHandler with the same instance. The field copies must come first so both receivers see
    ''' the edited values. Errors are logged and swallowed here, so callers never see them.
    ''' </summary>
    Private Sub ApplySetting()
        Try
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

            GeneralMWSetting.SelectedRowColor = lblRowColor.BackColor
            SaveMyGeneralSetting()
            RaiseEvent ReturnGridSetting(gGridSetting)
            GroupHandler.SetMWGridSetting(gGridSetting)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub cmdok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdok.Click
        Try
            ApplySetting()
            ' Runs even if ApplySetting failed, because ApplySetting catches its own exceptions.
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblRowColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRowColor.Click
        Try
            ColorDialog1.FullOpen = True
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                lblRowColor.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Clicking the grid preview picks its background. Its text colour comes from CmdGridForeColor
    ''' instead.
    ''' </summary>
    Private Sub TxtGridSetting_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TxtGridSetting.Click
        Try
            ColorDialog1.FullOpen = True
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                TxtGridSetting.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picks the alternate (even) row background that ApplySetting stores as GridAlterColor.
    ''' </summary>
    Private Sub lblBackColorForEvenRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBackColorForEvenRow.Click
        Try
            ColorDialog1.FullOpen = True
            If (ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.Cancel) Then
                lblBackColorForEvenRow.BackColor = ColorDialog1.Color
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
