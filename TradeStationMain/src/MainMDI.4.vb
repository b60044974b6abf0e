' Handles the window-menu actions and session teardown for the terminal's main MDI form. The menu
' handlers log the user action and then rearrange or close the child windows. LogoutTerminal asks
' for confirmation and resets the login and role globals. It then calls ClosseFormsOnLogOff to
' dispose the child forms, stops both timers and ends the process. CloseOnLockTerminal disposes
' order, position and settings windows but only hides the report and dashboard windows. Each
' method catches exceptions and passes the stack trace and exception text to ErrorLog instead of
' rethrowing.
Option Explicit On
Option Strict Off
Imports TradeStationMain.Module1
Imports System.Threading
Imports C1.Win.C1Command
Imports TradeStationMain.GlobalParam
Imports Newtonsoft.Json
Imports CefSharp
Imports CefSharp.WinForms
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Data.SqlClient
Imports Mutual_Fund
Imports TradeStationMain.TradeStationMain

Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These WithEvents fields let this class handle events raised by the referenced windows.
    ''' ObjScript, frmAddScrip and fBulkUpload are set to Nothing by the teardown methods further
    ''' down.
    ''' </summary>
    Public WithEvents ObjScript As GroupExplore
    Public WithEvents m_CategoryImg As System.Drawing.Image

    Private WithEvents ObjWeb As frmwebBrowser

    Private WithEvents objTiker As FrmTicker
    Private WithEvents objMapClient As frmNewGroup
    Public WithEvents objMarketAnalEqu As frmMarketAnalEquity
    Public WithEvents objMarketAnalComm As FrmMarketAnalCommodity
    Public WithEvents objCombinedSnapWindow As CombinedSnapwindow
    Public WithEvents objPriceAlertNew As FrmPriceAlertNew
    Public WithEvents objAddIndices As frmIndices
    Private WithEvents frmAddScrip As frmNewScrip
    Private WithEvents fBulkUpload As frmBulkUpload
    Private WithEvents SimultaneuosOrder As SimultaneousOrder
    Private WithEvents fBasketOrder As frmBasketOrder
    Private WithEvents SpreadOrder As frmSpreadOrder
   


    Private Sub mnuCascade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCascade.Click
        Try
            ' The logged request code is g_OrderRequestCode, which LogoutTerminal clears during
            ' logout.
            UserActionLog("MainMDI", "mnuCascade_Click", g_OrderRequestCode)
            LayoutMdi(System.Windows.Forms.MdiLayout.Cascade)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuTileVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTileVertical.Click
        Try
            UserActionLog("MainMDI", "mnuTileVertical_Click", g_OrderRequestCode)
            LayoutMdi(System.Windows.Forms.MdiLayout.TileVertical)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuTileHorizontal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTileHorizontal.Click
        Try
            UserActionLog("MainMDI", "mnuTileHorizontal_Click", g_OrderRequestCode)
            LayoutMdi(System.Windows.Forms.MdiLayout.TileHorizontal)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCloseAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCloseAll.Click
        Try
            UserActionLog("MainMDI", "mnuCloseAll_Click", g_OrderRequestCode)
            Dim ChildForm As Form
            ' MdiChildren returns an array snapshot, so closing children inside the loop does not
            ' disturb the iteration.
            For Each ChildForm In MdiChildren
                ChildForm.Close()
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuArrangeIcons_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuArrangeIcons.Click
        Try
            LayoutMdi(System.Windows.Forms.MdiLayout.ArrangeIcons)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Answering No leaves the session untouched. Answering Yes tears the session down and
    ''' terminates the application.
    ''' </summary>
    Private Sub LogoutTerminal()
        Try
            UserActionLog("MainMDI", "MnuLogOut_Click", g_OrderRequestCode)
            If MsgBox("Do you want to logout ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Message") = MsgBoxResult.Yes Then
                MDIMenuStatus(False)
                stLogin.ClientCode = ""
                ApplicationClose(True)
                ' These globals are reset to client-role defaults before the process ends: request
                ' number 1, client type 1, Client role and empty codes.
                stLogin.RequestNo = 1
                GlobalParam.iClientType = 1
                GlobalParam.UserRole = UserRole.Client
                GlobalParam.RoleDescription = "Client"
                g_ClientCode = ""
                g_OrderRequestCode = ""
                ' Child forms are disposed here, after the login globals have been reset.
                ClosseFormsOnLogOff()
                g_bMeger = True
                GlobalParam.AppLoginStatus = False
                Timer1.Enabled = False
                Timer2.Enabled = False
                ' DoEvents lets pending window messages run before End terminates the process
                ' outright, so no code after End executes.
                System.Windows.Forms.Application.DoEvents()
                End
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Disposes every MDI child of frmMDI. For the report and group-explorer windows it also clears
    ''' the module references that point to them.
    ''' </summary>
    Public Sub ClosseFormsOnLogOff()
        Try
            ' Only the reference is dropped here; the form is not disposed by this line.
            frmAddScrip = Nothing
            For Each ChildForm As Form In frmMDI.MdiChildren
                ' Both sides are upper-cased, so the name match ignores case.
                If ChildForm.Name.ToUpper = "frmMessages".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmReport".ToUpper Then
                    ChildForm.Dispose()
                    fReports = Nothing
                ElseIf ChildForm.Name.ToUpper = "GroupExplore".ToUpper Then
                    ChildForm.Dispose()
                    ObjScript = Nothing
                ElseIf ChildForm.Name.ToUpper = "frmDashBoard".ToUpper Then
                    ' For the dashboard, the form held in m_frmOFS is disposed rather than
                    ' ChildForm itself.
                    m_frmOFS.Dispose()
                    m_frmOFS = Nothing
                Else
                    ChildForm.Dispose()
                End If
            Next ChildForm
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares for a terminal lock by discarding windows that handle orders, positions, alerts and
    ''' settings, while keeping report views alive by hiding them.
    ''' </summary>
    Private Sub CloseOnLockTerminal()
        Try
            For Each ChildForm As Form In frmMDI.MdiChildren
                ' These checks run inside the loop, so they run only when at least one MDI child
                ' exists. After the first pass each field is Nothing and later passes skip it.
                If aObjChangePassword IsNot Nothing Then
                    aObjChangePassword.Dispose()
                    aObjChangePassword = Nothing
                End If
                If fBulkUpload IsNot Nothing Then
                    fBulkUpload.Dispose()
                    fBulkUpload = Nothing
                End If
                If objMainSetting IsNot Nothing Then
                    objMainSetting.Dispose()
                    objMainSetting = Nothing
                End If
                If ChildForm.Name.ToUpper = "frmReport".ToUpper Then
                    ' The report window is hidden through the fReports reference instead of being
                    ' disposed.
                    fReports.Hide()
                ElseIf ChildForm.Name.ToUpper = "frmBuySell".ToUpper Or ChildForm.Name.ToUpper = "frmFOBuySell".ToUpper Or ChildForm.Name.ToUpper = "frmOrderOdin".ToUpper Or ChildForm.Name.ToUpper = "frmOrderFOOdin".ToUpper Or ChildForm.Name.ToUpper = "GlobalBuySell".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmPriceAlert".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmIntegratedNet".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmOdinNetPosition".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmOrderBook".ToUpper Then
                    ChildForm.Dispose()
                ElseIf ChildForm.Name.ToUpper = "frmClientWebDetail".ToUpper Then
                    ' The client web detail window is closed rather than disposed directly.
                    ChildForm.Close()
                ElseIf ChildForm.Name.ToUpper = "frmMFReport".ToUpper Then
                    ' The mutual-fund report is hidden through the Mutual_Fund module's own
                    ' fReports reference.
                    Mutual_Fund.Module1.fReports.Hide()
                ElseIf ChildForm.Name = "frmDashBoard" Then
                    m_frmOFS.Hide()
                End If
            Next ChildForm
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class
