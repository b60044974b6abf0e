' Handles part of the market watch form: toolbar picture boxes, grid context-menu actions, a
' column-resize flag, HTML form building and parsing of a pipe-delimited credential string.
' Hovering a picture box shows the hand cursor and leaving it restores the default. The menu items
' resize grid columns, open cover orders through OpenSuperMultipleOrder, or open a Tickview for
' the selected grid row. PreparePOSTForm builds HTML that posts itself, and RedirectAndPOST
' returns that markup unchanged. SuccessConf fills the shared g_AuothDateial object. The
' non-cursor methods that have a Try block send caught exceptions to Module1.ErrorLog, while the
' cursor handlers discard theirs.
Imports C1.Win.C1FlexGrid
Imports System
Imports System.Collections
Imports System.Text
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Web.UI
Imports System.Web.UI.WebControls
Imports System.Web.HttpUtility
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Web.Script
Imports System.Web.Script.Serialization

Imports CefSharp.WinForms
Imports CefSharp
Imports System.Net.Http
Imports Newtonsoft.Json
Imports System.Web.UI.Page

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    Public Enum FromEvent
        SaveImage = 0
        MenuSave = 1
        MDIMenuSave = 2
        MWClose = 3
        LogoutOrClose = 4
    End Enum
    Private Delegate Sub cUpdateOpenInt(ByVal iRowNo As Integer, ByVal IntrRate As UInt32)
    Private Delegate Sub cbUpdateBcastBidOffer(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal BidQty As Long, ByVal dBidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal RowPosition As Long)
    Private Delegate Sub cbUpdateBcastF1(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal TotalQty As Long, ByVal HeighRate As Double, ByVal LowRate As Double, ByVal OpenRate As Double, ByVal CloseRate As Double, ByVal AvgRate As Double, ByVal Time As Date, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long)
    Private Delegate Sub cbUpdatePremium(ByVal scripcode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub cbUpdateTuchLine(ByVal ScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, ByVal LastRate As Double, ByVal LastQty As Long, ByVal TotalQty As Long, ByVal Time As Date, ByVal BidQty As Long, ByVal BidRate As Double, ByVal OffQty As Long, ByVal OffRate As Double)
    Public Delegate Sub cpUpdateIndiceScrip(ByVal dLastRate As Double, ByVal dPreviousClose As Double, ByVal RowNo As Integer, ByVal dChange As Double, ByVal dPerCnage As Double, ByVal dtTime As Date)
    Public Delegate Sub uUpdateMarketWatch()

    Private Sub PictureBox1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Each Pic* hover/leave pair below follows this pattern: hover sets the hand cursor and leave
    ''' sets the default, so the cursor only reverts when the pointer leaves that same control.
    ''' </summary>
    Private Sub PicMarketDepth_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicMarketDepth.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PicMarketDepth_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicMarketDepth.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PicChart_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicChart.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PicChart_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicChart.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PicAddScrip_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicAddScrip.MouseHover

        Try
            Cursor = Cursors.Hand

        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicAddScrip_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicAddScrip.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub pctExpend_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles pctExpend.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub


    Private Sub pctExpend_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles pctExpend.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicExcel_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicExcel.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicExcel_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicExcel.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicOptionCalc_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicOptionCalc.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicOptionCalc_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicOptionCalc.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicAddMktWatch_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicAddMktWatch.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicAddMktWatch_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicAddMktWatch.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicLoadGroup_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicLoadGroup.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicLoadGroup_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicLoadGroup.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicSave_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles PicSave.MouseHover
        Try
            Cursor = Cursors.Hand
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PicSave_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles PicSave.MouseLeave
        Try
            Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Any user column resize sets m_IsSaveGroup to True. The event arguments are not read, so a
    ''' resize of any column sets the flag.
    ''' </summary>
    Private Sub Grid_AfterResizeColumn(ByVal sender As Object, ByVal e As RowColEventArgs) Handles Grid.AfterResizeColumn
        Try
            m_IsSaveGroup = True
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The result is exactly what PreparePOSTForm returns. If that call throws, the error is logged
    ''' and the function returns Nothing, because no Return statement runs.
    ''' </summary>
    Public Function RedirectAndPOST(ByVal destinationUrl As String, ByVal data As System.Collections.Specialized.NameValueCollection) As String
        Try
            Dim htmlForm As String = PreparePOSTForm(destinationUrl, data)
            Return htmlForm
        Catch err As Exception
            Module1.ErrorLog(err.StackTrace, err.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Returns a form named and identified as "PostForm", followed by a script that submits it.
    ''' Once the markup is loaded into a browser page, the fields are posted to url without user
    ''' action. On any exception, for example a null data or a null value, the error is logged and
    ''' Nothing is returned.
    ''' </summary>
    Public Function PreparePOSTForm(ByVal url As String, ByVal data As System.Collections.Specialized.NameValueCollection) As String
        Try
            Dim formID As String = "PostForm"

            Dim strForm As New StringBuilder()

            strForm.Append("<form id='" & formID & "' name='" & formID & "' action=")
            strForm.Append("'" & HtmlAttributeEncode(url) & "'")
            strForm.Append(" method='post' >")
            Dim key As String
            ' Each key becomes one hidden input. Both name and value are trimmed and then
            ' attribute-encoded inside single quotes. For example, key "a" with value " 1 " gives
            ' name='a' value='1'. For a key with several values, NameValueCollection.Get returns
            ' them joined by commas.
            For Each key In data
                strForm.Append("<input type='hidden' name=")
                strForm.Append("'" & HtmlAttributeEncode(key.Trim()) & "' ")
                strForm.Append(" value= ")
                strForm.Append("'" & HtmlAttributeEncode(data.[Get](key).Trim()) & "' ")
                strForm.Append("/>")
            Next key

            strForm.Append("</form>")
            Dim strScript As New StringBuilder()

            strScript.Append("<script language='javascript' type='text/javascript'>")
            ' The script looks the form up by its name on the document object, so the formID used
            ' here must match the name written into the form tag above.
            strScript.Append("var v" & formID & " = document." & formID & ";")
            strScript.Append("v" & formID & ".submit();")
            strScript.Append("</script>")

            Return strForm.ToString() & strScript.ToString()
        Catch err As Exception
            Module1.ErrorLog(err.StackTrace, err.ToString)
        End Try
    End Function


    Private Sub PHMap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PHMap.Click
    End Sub


    ''' <summary>
    ''' Splits msg on "|" and assigns the first four fields in order. For example, "A|B|C|D" sets
    ''' ClientCode A, Token B, TokenSecret C and ConsumerKey D. Extra fields are ignored.
    ''' </summary>
    Public Sub SuccessConf(msg As String)
        Try
            Dim arr As Array = msg.Split("|")
            ' With fewer than four fields, indexing past the end throws after the earlier fields
            ' have already been assigned. The exception is logged, and UpdateDateTime keeps its
            ' previous value.
            If arr IsNot Nothing Then
                ' The shared object is created only on first use, so later calls overwrite the
                ' fields of the same instance.
                If g_AuothDateial Is Nothing Then g_AuothDateial = New AuothDetails
                g_AuothDateial.ClientCode = arr(0)
                g_AuothDateial.Token = arr(1)
                g_AuothDateial.TokenSecret = arr(2)
                g_AuothDateial.ConsumerKey = arr(3)
                g_AuothDateial.UpdateDateTime = GetDate()
            End If
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Cover buy passes 0 and cover sell passes 1 to OpenSuperMultipleOrder, both with the
    ''' character 'C'.
    ''' </summary>
    Private Sub mnuCoverBuy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnucoverbuy.Click
        Try
            OpenSuperMultipleOrder(0, "C"c)
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCoverSell_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnucoversell.Click
        Try
            OpenSuperMultipleOrder(1, "C"c)
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnufittoheader_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnufittoheader.Click
        Try
            Grid.AutoResize = False
            ' Measures only row 0, the header row, across every column with 2 pixels of extra
            ' space, so widths fit the captions rather than the data. AutoResize is off during the
            ' call and turned back on afterwards.
            Grid.AutoSizeCols(0, 0, 0, Grid.Cols.Count - 1, 2, AutoSizeFlags.None)
            Grid.AutoResize = True
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuFittosize_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuFittosize.Click
        Try
            Grid.AutoResize = False
            ' Measures rows 1 through the last row, leaving out the header row, so widths follow
            ' cell contents. Headers wider than their data may be clipped.
            Grid.AutoSizeCols(1, 0, Grid.Rows.Count - 1, Grid.Cols.Count - 1, 2, AutoSizeFlags.None)
            Grid.AutoResize = True
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuticklistnew_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuticklistnew.Click
        ' The timestamp is set before the selection checks, so it is updated even when no tick
        ' view opens.
        g_LastKPressTime = Module1.GetDate()

        Cursor = Cursors.WaitCursor
        Dim chartingfont As New System.Drawing.Font("Microsoft Sans Serif", 8.0F, FontStyle.Bold)

        Try
            Dim iRow As Integer = Grid.Selection.r1
            ' A first selected row of -1 means no selection, and nothing opens.
            If Not Grid.Selection.r1 = -1 Then
                ' A row without a token leaves the method. The Finally block still runs, so the
                ' cursor is restored.
                If Grid.Rows(iRow).Item(cTOKEN) Is Nothing Then
                    Exit Sub
                End If
                ' The token is converted with CInt, and exchange and exchange type are read as
                ' strings from the first selected row. A non-numeric token throws and is logged.
                ' The view opens as an MDI child of frmMDI.
                Dim frmObjtick As New Tickview With {.Scripcode = CInt(Grid.Rows.Item(iRow).Item(cTOKEN)), .Exchange = CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCH)), .ExchType = CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE)), .MdiParent = frmMDI}
                frmObjtick.Show()
            End If
        Catch ex As Exception
            Module1.ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            chartingfont.Dispose()
            Cursor = Cursors.Default
        End Try
    End Sub

End Class
