''' <summary>
''' Dialog with two modes, chosen by WindowType before the form loads: a group-name entry with
''' public or private scope, or a client picker that lists CTCLClientList and reports the chosen
''' entry. Setting EditGroupName looks up the group's row in g_DSGroupMaster for the current client
''' code and preselects the scope option. In the picker mode, Load hides the designer controls and
''' fills a docked list. Double-click or Enter on the list raises ChnageMapClient with that text and
''' then closes the form.
''' </summary>
Public Class frmNewGroup

    ''' <summary>
    ''' Raised with the selected list item's text just before the form closes, so handlers run while
    ''' it is still open.
    ''' </summary>
    Public Event ChnageMapClient(ByVal sClientCode As String)
    ''' <summary>
    ''' Matches LoadClients so the call can be marshalled to the UI thread.
    ''' </summary>
    Private Delegate Sub cLoadClients()

    ''' <summary>
    ''' Name given through EditGroupName; it is also the key SetScope filters on.
    ''' </summary>
    Private OldGroupName As String
    ''' <summary>
    ''' Created in code rather than by the designer; it is only added to the form in the
    ''' mapped-client mode.
    ''' </summary>
    Public WithEvents lstMapClientList As New System.Windows.Forms.ListBox
    ''' <summary>
    ''' Read only in Load, so it must be set before the form is shown.
    ''' </summary>
    Private m_WindowType As NewGroupWindowType

#Region "Properties"
    Public Property WindowType() As NewGroupWindowType
        Get
            Return m_WindowType
        End Get
        Set(ByVal Value As NewGroupWindowType)
            m_WindowType = Value
        End Set
    End Property

    Public Property EditGroupName() As String
        Set(ByVal Value As String)
            OldGroupName = Value
            SetScope()
        End Set
        Get
            Return OldGroupName
        End Get
    End Property
#End Region

    Private Sub SetScope()
        Try
            Dim sResult As DataRow()
            Dim sFilter As String
            ' Embedded quotes are doubled for the filter syntax, so O'Neil becomes
            ' GroupName='O''Neil'.
            sFilter = "GroupName='" & Replace(OldGroupName, "'", "''") & "'"
            sFilter = sFilter & " AND ClientCode='" & g_OrderRequestCode & "'"
            sResult = GetDataRow(g_DSGroupMaster, sFilter)
            ' Only the first matching row is used. If none comes back, the index throws and the
            ' catch logs it, leaving both options unchanged.
            If sResult(0).Item("Scope") = "V" Then
                optPrivate.Checked = True
            Else
                OptPublic.Checked = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim nExists As Short = -1
        Try
            Call UserActionLog("frmNewGroup", "btnOk_Click", g_OrderRequestCode)
            If Trim(quavotraGroupName.Text) = "" Then
                MsgBox("Please enter the group name", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            ' The name is upper-cased before the check. Only a result of 2 blocks the dialog; any
            ' other value is accepted.
            nExists = GroupExists(quavotraGroupName.Text.ToUpper)
            If nExists = 2 Then
                MsgBox("Sorry this is a reserved (system specified) group name", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            End If
            ' On a modal dialog, setting DialogResult closes the form and returns OK to the
            ' caller.
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Call UserActionLog("frmNewGroup", "btnCancel_Click", g_OrderRequestCode)
            DialogResult = Windows.Forms.DialogResult.Cancel
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmNewGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim ctrl As Control
            If m_WindowType = NewGroupWindowType.ForMappedClient Then
                ' Every designer control is hidden, so only the list added below shows.
                For Each ctrl In Me.Controls
                    ctrl.Visible = False
                Next
                ' Clearing these keeps Enter and Escape from firing the hidden buttons, so the
                ' list's KeyDown handler receives them.
                Me.AcceptButton = Nothing
                Me.CancelButton = Nothing

                Me.Controls.Add(lstMapClientList)
                Me.Height = 124
                Me.Width = 248
                Me.Text = "Client Mapping"
                lstMapClientList.Dock = DockStyle.Fill
                LoadClients()
                lstMapClientList.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub LoadClients()
        Dim nCount As Integer = 0
        Try
            ' From a non-UI thread, the method re-invokes itself on the form's thread and returns;
            ' only the UI-thread pass touches the list.
            If InvokeRequired Then
                Dim d As New cLoadClients(AddressOf LoadClients)
                Invoke(d, New Object() {})
                Exit Sub
            End If

            ' Clearing first means repeated calls rebuild the list rather than append duplicates.
            lstMapClientList.Items.Clear()
            For nCount = 0 To CTCLClientList.Count - 1
                lstMapClientList.Items.Add(CTCLClientList.Item(nCount).ToString)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraGroupName_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles quavotraGroupName.LostFocus
        Try
            Call UserActionLog("frmNewGroup", "quavotraGroupName_LostFocus", quavotraGroupName.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub OptPublic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptPublic.CheckedChanged
        Try
            Call UserActionLog("frmNewGroup", "OptPublic_CheckedChanged", CStr(OptPublic.Checked))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub optPrivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrivate.CheckedChanged
        Try
            Call UserActionLog("frmNewGroup", "optPrivate_CheckedChanged", CStr(optPrivate.Checked))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub lstMapClientList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMapClientList.DoubleClick
        Try
            ' CStr of Nothing gives an empty string, so a double-click with no selection does
            ' nothing.
            If Trim(CStr(lstMapClientList.SelectedItem)) <> "" Then
                RaiseEvent ChnageMapClient(CStr(lstMapClientList.SelectedItem))
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lstMapClientList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMapClientList.KeyDown
        Try
            If e.KeyCode = Keys.Enter Then
                If Trim(CStr(lstMapClientList.SelectedItem)) <> "" Then
                    RaiseEvent ChnageMapClient(CStr(lstMapClientList.SelectedItem))
                    Me.Close()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
