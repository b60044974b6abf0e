''' <summary>
''' Acts as a modal dialog with two modes. In the normal mode it closes with OK only after checking
''' the group name, and setting EditGroupName first sets the public or private option from the group
''' master data for a rename. In the mapped-client mode, chosen by setting WindowType before the
''' form loads, the load handler hides every designer control and shows only a list of client codes
''' filled by LoadClients. Picking a code by double-click or Enter raises ChnageMapClient with that
''' code and closes the form. Handlers log user actions and pass caught exceptions to ErrorLog
''' rather than letting them escape.
''' </summary>
Public Class frmNewGroup
    ''' <summary>
    ''' Name of the group being edited, written through EditGroupName and read by SetScope to find
    ''' the group's row.
    ''' </summary>
    Dim OldGroupName As String

    ''' <summary>
    ''' Built with the form but only added to Controls in the mapped-client mode; WithEvents lets
    ''' its DoubleClick and KeyDown handlers attach.
    ''' </summary>
    Public WithEvents lstMapClientList As New ListBox
    Dim m_WindowType As NewGroupWindowType
    ''' <summary>
    ''' Carries the client code the user picked from the mapping list.
    ''' </summary>
    Public Event ChnageMapClient(ByVal sClientCode As String)
    ''' <summary>
    ''' Lets LoadClients call itself again on the UI thread.
    ''' </summary>
    Private Delegate Sub cLoadClients()

#Region "Public properties"
    Public Property WindowType() As NewGroupWindowType
        Get
            WindowType = m_WindowType
        End Get
        Set(ByVal value As NewGroupWindowType)
            m_WindowType = value
        End Set
    End Property

    'this property will be set if form is used as RENAME GROUP
    Public Property EditGroupName() As String
        Get
            EditGroupName = OldGroupName
        End Get
        Set(ByVal value As String)
            ' The name is stored before SetScope runs because SetScope builds its filter from it.
            OldGroupName = value
            SetScope()
        End Set
    End Property
#End Region


#Region "SetScope"
    'purpose : set the scope for the Group selected for the edit
    'called by : this window . EditGroupName Property
    'calls to : nu

    Private Sub SetScope()
        Dim SearchString As String
        Dim drScope As DataRow()

        Try
            ' Doubling single quotes keeps a name such as O'Neil from ending the quoted literal
            ' early in the row filter.
            SearchString = "GroupName='" & Replace(OldGroupName, "'", "''") & "'"
            SearchString = SearchString & " AND ClientCode='" & g_OrderRequestCode & "'"
            ' Filters the group master rows by group name and the current request code.
            drScope = GetDataRow(g_DSGroupMaster, SearchString)

            ' A scope of "V" marks the group private; any other value selects public. With no
            ' matching row, drScope(0) throws, the error is logged and neither option is changed.
            If drScope(0).Item("Scope") = "V" Then
                optPrivate.Checked = True
            Else
                OptPublic.Checked = True
            End If
        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try
    End Sub
#End Region

#Region "btnOk_Click"
    'purpose : return dialog result to caller as OK
    'called by : this window . btnOk button procedure
    'calls to : nu
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            UserActionLog("frmNewGroup", "btnOk_Click", g_OrderRequestCode)

            ' A name of only spaces trims to empty and is rejected, leaving the dialog open.
            If Trim(quavotraGroupName.Text) = "" Then
                MsgBox("Please enter the group name", MsgBoxStyle.Exclamation, "Message")
                Exit Sub
            Else

                ' The check uses the upper-cased name; only a return value of 2 blocks the name as
                ' reserved.
                If GroupHandler.GroupExists(quavotraGroupName.Text.ToUpper) = 2 Then
                    MsgBox("Sorry this is a reserved (system specified) group name", MsgBoxStyle.Exclamation, "Message")
                    Exit Sub
                End If
                ' Setting DialogResult on a modal form closes it and hands OK back to ShowDialog.
                Me.DialogResult = DialogResult.OK
            End If
        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try
    End Sub
#End Region

#Region "btnCancel_Click"
    'purpose : return dialog result to caller as Cancel
    'called by : this window . btnCancel button procedure
    'calls to : nu

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            UserActionLog("frmNewGroup", "btnCancel_Click", g_OrderRequestCode)
            Me.DialogResult = DialogResult.Cancel
        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try
    End Sub
#End Region

#Region " Loading"
    'purpose: form load procedure
    'called by:

    Private Sub frmNewGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' Only the mapped-client mode changes the layout; other modes keep the designer
            ' controls.
            If m_WindowType = NewGroupWindowType.ForMappedClient Then
                'MANAGE CONTROLS
                For Each cControl As Control In Me.Controls
                    cControl.Visible = False
                Next
                ' With no accept or cancel button, Enter and Escape reach lstMapClientList_KeyDown
                ' instead of closing the form through a button.
                Me.AcceptButton = Nothing
                Me.CancelButton = Nothing
                ' The list is added after the hiding loop, so it stays visible while every earlier
                ' control is hidden.
                Me.Controls.Add(Me.lstMapClientList)
                Me.Height = 230
                Me.Width = 150
                Me.Text = "Client Mapping"
                lstMapClientList.Dock = DockStyle.Fill
                LoadClients()
                lstMapClientList.Focus()
            End If

        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)

        End Try
    End Sub

    Public Sub LoadClients()
        Dim iCnt As Integer = 0
        Try
            ' When called from a worker thread, Invoke runs this same method synchronously on the
            ' form's thread, where the else branch fills the list.
            If Me.InvokeRequired = True Then
                Dim LoadClient As New cLoadClients(AddressOf LoadClients)
                Me.Invoke(LoadClient)
            Else

                ' Clearing first means repeated calls rebuild the list rather than appending
                ' duplicates.
                lstMapClientList.Items.Clear()
                For iCnt = 0 To CTCLClientList.Count - 1
                    lstMapClientList.Items.Add(CTCLClientList.Item(iCnt).ToString)
                Next
            End If

        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)

        End Try
    End Sub
#End Region ' Loading

#Region " quavotraGroupName_LostFocus "
    Private Sub quavotraGroupName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraGroupName.LostFocus
        Try

            UserActionLog("frmNewGroup", "quavotraGroupName_LostFocus", quavotraGroupName.Text)

        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try
    End Sub
#End Region

#Region "Add For UserAction Log"
    Private Sub OptPublic_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptPublic.CheckedChanged

        Try

            UserActionLog("frmNewGroup", "OptPublic_CheckedChanged", CStr(OptPublic.Checked))

        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try

    End Sub

    Private Sub optPrivate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPrivate.CheckedChanged
        Try

            UserActionLog("frmNewGroup", "optPrivate_CheckedChanged", CStr(optPrivate.Checked))
        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try

    End Sub
#End Region '  End Add For UserAction Log

#Region " lstMapClientList_DoubleClick 14 Jul 2010 "

    Private Sub lstMapClientList_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstMapClientList.DoubleClick
        Try
            ' With nothing selected the trimmed text is empty, so no event is raised and the form
            ' stays open.
            If Trim(CStr(lstMapClientList.SelectedItem)) <> "" Then
                ' The event is raised before Close, so handlers get the code while the form still
                ' exists.
                RaiseEvent ChnageMapClient(CStr(lstMapClientList.SelectedItem))
                Me.Close()
            End If
        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try

    End Sub

#End Region ' lstMapClientList_DoubleClick 14 Jul 2010 

#Region " lstMapClientList_KeyDown 14 Jul 2010  "
    Private Sub lstMapClientList_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMapClientList.KeyDown
        Try
            ' Enter behaves like a double-click on the selected item; Escape closes the form
            ' without raising the event.
            If e.KeyCode = Keys.Enter Then

                If Trim(CStr(lstMapClientList.SelectedItem)) <> "" Then
                    RaiseEvent ChnageMapClient(CStr(lstMapClientList.SelectedItem))
                    Me.Close()
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If

        Catch objException As System.Exception
            ' Display the necessary message
            ErrorLog(objException.StackTrace, objException.ToString)
        End Try
    End Sub

#End Region ' lstMapClientList_KeyDown 14 Jul 2010 

End Class
