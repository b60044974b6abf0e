' Serves two roles: a dialog that collects a group name and a public or private scope, and, when
' WindowType is ForMappedClient, a compact client picker. In group mode, setting EditGroupName
' reads the existing group's scope and checks the matching option, and OK validates the name
' before returning DialogResult.OK. In mapping mode, Load hides every control already on the form
' and fills a docked list from CTCLClientList. Double-click or Enter then raises ChnageMapClient
' with the chosen entry and closes the form. WindowType must be set before the form loads, because
' Load reads it only at that point.
#Region "Imports"
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Threading
Imports System.Data.SqlClient
#End Region

Public Class frmNewGroup
#Region "Constants & Variables(Private) & Variables(Public) & Structures(Private)"
    Private restricter As New FormBoundsRestricter(Me)
    Private OldGroupName As String
    ''' <summary>
    ''' Created with the form in both modes, but it is added to Controls only in mapping mode, so in
    ''' group mode its handlers never fire.
    ''' </summary>
    Public WithEvents lstMapClientList As New System.Windows.Forms.ListBox 'List for Add Clients to Group
    Dim m_WindowType As Module1.NewGroupWindowType
#End Region
    Public Event ChnageMapClient(ByVal sClientCode As String)
#Region "Properties"
    Public Property WindowType() As Module1.NewGroupWindowType
        Get
            Return m_WindowType
        End Get
        Set(ByVal Value As Module1.NewGroupWindowType)
            m_WindowType = Value
        End Set
    End Property
    Public Property EditGroupName() As String
        Get
            Return OldGroupName
        End Get
        Set(ByVal Value As String)
            OldGroupName = Value
            ' The scope lookup runs as soon as the name is assigned, so g_DSGroupMaster and
            ' g_OrderRequestCode must already describe this group at that moment.
            SetScope()
        End Set
    End Property
#End Region
#Region "SetScope"

    Private Sub SetScope()
        Try
            Dim sCriteria As String

            ' Doubling single quotes keeps a name such as A'B valid inside the filter string as
            ' A''B. The client code on the next line is inserted unescaped.
            sCriteria = "GroupName='" & Replace(OldGroupName, "'", "''") & "'"
            sCriteria = sCriteria & " AND ClientCode='" & g_OrderRequestCode & "'"
            ' Only the first matching row is read. A scope of "V" selects private, and any other
            ' value selects public. An exception here is logged and leaves the options as they
            ' were.
            If GetDataRow(g_DSGroupMaster, sCriteria, "")(0).Item("Scope") = "V" Then
                optPrivate.Checked = True
            Else
                OptPublic.Checked = True
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region
#Region "btnOk_Click"

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Call UserActionLog("frmNewGroup", "btnOk_Click", g_OrderRequestCode)
            ' A name made only of spaces is rejected, but a valid name is passed on untrimmed.
            If Trim(quavotraGroupName.Text) = "" Then
                MsgBox("Please enter the group name", MsgBoxStyle.Exclamation, "Trade Station")
                Exit Sub
            Else

                ' The check gets the upper-cased name. Only a result of 2 (reserved) blocks the
                ' dialog; every other result falls through and closes it with OK.
                Select Case GroupHandler.GroupExists(quavotraGroupName.Text.ToUpper())
                    Case 2
                        MsgBox("Sorry, this is a reserved (system specified) group name", MsgBoxStyle.Exclamation, "Trade Station")
                        Exit Sub
                End Select

            End If

            ' Assigning DialogResult closes a modal form, so the early Exit Sub paths above leave
            ' the dialog open for correction.
            Me.DialogResult = DialogResult.OK

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region
#Region "btnCancel_Click"

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Call UserActionLog("frmNewGroup", "btnCancel_Click", g_OrderRequestCode)
            Me.DialogResult = DialogResult.Cancel

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region
#Region "frmNewGroup_Load"

    Private Sub frmNewGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            ' The list is added after the loop, so it stays visible while every earlier control is
            ' hidden.
            If m_WindowType = NewGroupWindowType.ForMappedClient Then 'Add clients to Group
                Dim Control As System.Windows.Forms.Control
                For Each Control In Me.Controls
                    Control.Visible = False
                Next
                ' Clearing both buttons lets Enter and Escape reach the list's KeyDown handler
                ' instead of triggering the hidden OK or Cancel buttons.
                Me.AcceptButton = Nothing
                Me.CancelButton = Nothing
                Me.Controls.Add(lstMapClientList)
                Me.Height = 124
                Me.Width = 248
                Me.Text = "Client Mapping"
                Me.lstMapClientList.Dock = DockStyle.Fill
                LoadClients()
                lstMapClientList.Focus()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Private Delegate Sub cLoadClients()
    Sub LoadClients()
        Dim ii As Integer = 0
        Try
            ' When called from another thread, the call is re-run synchronously on the UI thread
            ' before the list is touched.
            If Me.InvokeRequired Then 'This check would prevent calling invoke method if the current thread uis same as one which created the 'object
                Dim d As New cLoadClients(AddressOf LoadClients)
                Me.Invoke(d, New Object() {})
                Exit Sub
            End If

            lstMapClientList.Items.Clear()
            For ii = 0 To CTCLClientList.Count - 1
                lstMapClientList.Items.Add(CTCLClientList(ii).ToString)
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region
#Region "quavotraGroupName_LostFocus"

    Private Sub quavotraGroupName_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraGroupName.LostFocus
        Try
            Call UserActionLog("frmNewGroup", "quavotraGroupName_LostFocus", quavotraGroupName.Text)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region
#Region "OptPublic_CheckedChanged"

    Private Sub OptPublic_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptPublic.CheckedChanged
        Try
            Call UserActionLog("frmNewGroup", "OptPublic_CheckedChanged", OptPublic.Checked)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region
#Region "optPrivate_CheckedChanged"

    Private Sub optPrivate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optPrivate.CheckedChanged
        Try
            Call UserActionLog("frmNewGroup", "optPrivate_CheckedChanged", optPrivate.Checked)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

    Private Sub lstMapClientList_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstMapClientList.DoubleClick
        Try
            ' A blank or missing selection is ignored, so the form stays open and no event is
            ' raised.
            If Trim(lstMapClientList.SelectedItem) = "" Then Exit Sub
            RaiseEvent ChnageMapClient(lstMapClientList.SelectedItem)
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lstMapClientList_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstMapClientList.KeyDown
        Try
            ' Enter mirrors a double-click. Escape closes the form without raising
            ' ChnageMapClient, so listeners see no change.
            If e.KeyCode = Keys.Enter Then
                If Trim(lstMapClientList.SelectedItem) = "" Then Exit Sub
                RaiseEvent ChnageMapClient(lstMapClientList.SelectedItem)
                Me.Close()
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
