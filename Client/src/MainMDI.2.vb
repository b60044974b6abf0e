' Arranges the main window's MDI child forms on menu command and holds event-bound references to
' several child forms. Each layout handler first records the user action, then applies the layout.
' Any exception is written to the error log instead of propagating to the UI.
Imports System.Data.SqlClient
Partial Public Class MainMDI
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so that methods with a Handles clause on these fields receive the child
    ''' forms' events.
    ''' </summary>
    Public WithEvents ObjScript As GroupExplore
    Private WithEvents ObjWeb As frmwebBrowser
    Private WithEvents objTiker As FrmTicker
    Private WithEvents objMapClient As frmNewGroup
    Public WithEvents objMarketAnal As frmMarketAnal
    Public WithEvents objPriceAlert As frmPriceAlert
    Public WithEvents objAddIndices As frmIndices
    Private WithEvents frmAddScrip As frmNewScrip
    Private WithEvents fBulkUpload As frmBulkUpload

#Region "Tag Cascade & Tile Windows"
    Private Sub mnuCascade_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCascade.Click
        Try
            UserActionLog("MainMDI", "mnuCascade_Click", g_OrderRequestCode)
            ' Logging comes before the layout, so the action is recorded even if arranging the
            ' windows fails.
            Me.LayoutMdi(MdiLayout.Cascade)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuTileVertical_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTileVertical.Click
        Try
            UserActionLog("MainMDI", "mnuTileVertical_Click", g_OrderRequestCode)
            Me.LayoutMdi(MdiLayout.TileVertical)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
