' Shows the selected grid row in the scrip-detail labels, seeds the watch grid from a
' pipe-delimited scrip list, and lets the user drag GroupBox19 as a splitter between the grid and
' the detail panels. Dragging runs on shared state: MouseDown starts TimerResizeForm, each tick
' lays out Panel1, GroupBox19 and Panels 2 to 4 from ViewTop, UpdateViewSize recomputes ViewTop
' from the mouse, and MouseUp stops the timer. ShowScripDetail and m_IsExtended decide whether the
' detail area is open, and every handler logs exceptions through ErrorLog instead of rethrowing.
Option Explicit On
Imports System.Threading
Imports System.Windows.Forms.Application

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

#Region " Constants "

#End Region

#Region "Delegate"
    ''' <summary>
    ''' Callback signatures that take either a grid row with an open-interest value, or a scrip code
    ''' with its exchange and exchange-type characters.
    ''' </summary>
    Private Delegate Sub cUpdateOpenInt(ByVal iRowNo As Integer, ByVal IntrRate As UInteger)
    Private Delegate Sub cbUpdateBcastBidOffer(ByVal ScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub cbUpdateBcastF1(ByVal ScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub cbUpdatePremium(ByVal scripcode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
#End Region

#Region "Events"
    Public Delegate Sub cpUpdateIndiceScrip(ByVal dLastRate As Double, ByVal dPreviousClose As Double, ByVal RowNo As Integer, ByVal dPerCnage As Double, ByVal dtTime As Date)

#End Region

    ' <summary>
    ''  It will fill the datein scripdetial tab
    ''  </summary>
    ''<remarks></remarks>
    Private Sub FillDateInScripDetail(ByVal iRowNu As Long)
        ' Every label is read from row iRowNu of Grid, so a bad row index or column lookup jumps
        ' to the handler and leaves the remaining labels holding their old text.
        Try
            ' The "##.00" pattern prints two decimals but makes the integer digits optional, so
            ' 0.5 shows as ".50" and 1234.5 as "1234.50".
            lblLastRate.Text = Format(Grid.Rows(iRowNu)(cLASTRATE), "##.00")
            lblPriceChange.Text = Format(Grid.Rows(iRowNu)(cCHANGE), "##.00") & " (" & Format(Grid.Rows(iRowNu)(cPCHG), "##.00") & "%)"
            ' Only a negative change turns red; a zero or positive change is green.
            If Grid.Rows(iRowNu)(cCHANGE) < 0 Then
                lblPriceChange.ForeColor = Color.Red
            Else
                lblPriceChange.ForeColor = Color.Green
            End If

            lblScripName.Text = CType(Grid.Rows(iRowNu)(cSCRIPNAME), String)
            ' Exchange code B, N or M becomes a BSE, NSE or MCX prefix before the token; any other
            ' code leaves just a leading space.
            If Grid.Rows(iRowNu)(cEXCH) = "B" Then
                lblScripDetail.Text = "BSE " & Grid.Rows(iRowNu)(cTOKEN)
            ElseIf Grid.Rows(iRowNu)(cEXCH) = "N" Then
                lblScripDetail.Text = "NSE " & Grid.Rows(iRowNu)(cTOKEN)
            ElseIf Grid.Rows(iRowNu)(cEXCH) = "M" Then
                lblScripDetail.Text = "MCX " & Grid.Rows(iRowNu)(cTOKEN)
            Else
                lblScripDetail.Text = " " & Grid.Rows(iRowNu)(cTOKEN)
            End If


            lblLastTradeInfo.Text = Grid.Rows(iRowNu)(cLASTQTY) & "@" & Format(Grid.Rows(iRowNu)(cLASTRATE), "##.00")
            lblCategory.Text = CType(Grid.Rows(iRowNu)(cCATEGORY), String)
            lblToken.Text = CType(Grid.Rows(iRowNu)(cTOKEN), String)
            lblExpiry.Text = CType(Grid.Rows(iRowNu)(cExpiry), String)
            lblSeries.Text = CType(Grid.Rows(iRowNu)(cSERIES), String)
            lblOpenInt.Text = CType(Grid.Rows(iRowNu)(cOpenInterest), String)
            lblPremium.Text = CType(Grid.Rows(iRowNu)(cPremium), String)
            lblTime.Text = CType(Grid.Rows(iRowNu)(cTIME), String)
            lblChange.Text = Format(Grid.Rows(iRowNu)(cCHANGE), "##.00")
            lblLastQty.Text = CType(Grid.Rows(iRowNu)(cLASTQTY), String)
            lblOpen.Text = Format(Grid.Rows(iRowNu)(cOPEN), "##.00")
            lblWavgRate.Text = Format(Grid.Rows(iRowNu)(cWAVGRATE), "##.00")
            lblTotalQty.Text = CType(Grid.Rows(iRowNu)(cTOTQTY), String)
            lblValue.Text = Format(Grid.Rows(iRowNu)(cVALUE), "##.00")
            lblTotalBidQty.Text = CType(Grid.Rows(iRowNu)(cTotalBidQty), String)
            lblTotalOffQty.Text = CType(Grid.Rows(iRowNu)(cTotalOffQty), String)
            lblLotSize.Text = CType(Grid.Rows(iRowNu)(cLotSize), String)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ' <summary>
    ''  It will resize the panel.
    ''  </summary>
    ''<remarks></remarks>
    Private Sub MarketWatch_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ResizeEnd

        Try
            ' Collapses the detail area when an extended form has been shrunk to within 150 pixels
            ' below Panel1's bottom edge; with Panel1.Top 200 and Height 100, any height up to 450
            ' snaps to 335.
            If m_IsExtended AndAlso Me.Height <= Panel1.Height + Panel1.Top + 150 Then
                Me.Height = Panel1.Height + Panel1.Top + 35
                ShowScripDetail(False)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pctExpend_Click(ByVal sender As Object, ByVal e As EventArgs) Handles pctExpend.Click
        Try
            ShowScripDetail(Not m_IsExtended)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This is called to populate the initial watch.
    ''' </summary>
    ''' <param name="sScripDetail">Delimited string of scrips of a watch. Delimiter is pipe(|).
    ''' Format of scrip to be Exch,ExchType,ScripCode</param>
    ''' <remarks></remarks>
    Public Sub PopulateDefaultGrid(ByVal sScripDetail As String)
        Dim sScripCodes As String = ""
        Dim drDefaultRows() As DataRow
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Each entry is Exch,ExchType,ScripCode and becomes one parenthesised filter clause
            ' joined by OR; an entry with fewer than three comma parts, including an empty
            ' sScripDetail, throws here and is logged without filling the grid.
            Dim sScrip() As String = sScripDetail.Split("|")
            For iCount As Short = 0 To sScrip.GetUpperBound(0)
                sScripCodes += "(Exch='" + sScrip(iCount).Split(",")(0) + "' AND ExchType='" + sScrip(iCount).Split(",")(1) + "' AND ScripCode='" + sScrip(iCount).Split(",")(2) + "') OR"
            Next
            ' Drops the trailing "OR", so "B,C,500112|N,C,22" yields "(Exch='B' AND ExchType='C'
            ' AND ScripCode='500112') OR(Exch='N' AND ExchType='C' AND ScripCode='22') " for
            ' GetDataRow.
            sScripCodes = sScripCodes.Substring(0, sScripCodes.Length - 2)
            drDefaultRows = GetDataRow(g_DSScripMaster, sScripCodes)
            FillGridFromDS(drDefaultRows, 0, False, -1)
            RequestForRate(drDefaultRows, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub UpdateViewSize()
        Try
            ViewTop = Cursor.Position.Y
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            ' Once the splitter sits 70 pixels above the form's bottom, the detail area is closed
            ' and the drag is ended through the MouseUp handler, which stops the timer.
            If GroupBox19.Top = Me.Height - 70 Then
                ShowScripDetail(False)
                GroupBox19_MouseUp(0, Nothing)
            End If
            ' ViewTop is placed so that Panel1 and GroupBox19 stack above the cursor and Panels 2
            ' to 4 start at the cursor's client Y; for a cursor at 400 with heights 30 and 20,
            ' ViewTop is 350.
            ViewTop = Me.PointToClient(Cursor.Position).Y - Panel1.Height - GroupBox19.Height
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub TimerResizeForm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerResizeForm.Tick
        Try
            ' First pass stacks Panel1, GroupBox19 and Panels 2 to 4 from ViewTop and stretches
            ' Panels 2 to 4 to 10 pixels short of the form height less ViewTop.
            Grid.Height = Me.Height - Panel1.Height - GroupBox19.Height - Panel2.Height - 70
            Panel1.Top = ViewTop
            GroupBox19.Top = ViewTop + Panel1.Height
            Panel2.Top = ViewTop + GroupBox19.Height + Panel1.Height
            Panel3.Top = ViewTop + GroupBox19.Height + Panel1.Height
            Panel4.Top = ViewTop + GroupBox19.Height + Panel1.Height
            Panel2.Height = Me.Height - ViewTop - 10
            Panel3.Height = Me.Height - ViewTop - 10
            Panel4.Height = Me.Height - ViewTop - 10

            UpdateViewSize()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            ' Second pass runs only while ViewTop is below the first 100 pixels, and ends the grid
            ' where Panel1 begins so the grid fills the space above the splitter.
            If ViewTop > 100 Then
                Panel1.Top = ViewTop
                Grid.Height = Panel1.Top - Grid.Top
                GroupBox19.Top = Panel1.Top + Panel1.Height
                Panel2.Top = GroupBox19.Height + GroupBox19.Top
                Panel3.Top = GroupBox19.Height + GroupBox19.Top
                Panel4.Top = GroupBox19.Height + GroupBox19.Top

                Panel3.Height = Me.Height - Panel3.Top - 40
            End If
            UpdateViewSize()


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub GroupBox19_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox19.MouseDown
        Try
            ' Starting the timer begins the drag; the layout then follows the mouse on each tick
            ' until MouseUp stops it.
            TimerResizeForm.Start()
            UpdateViewSize()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            UpdateViewSize()
            TimerResizeForm.Start()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub GroupBox19_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles GroupBox19.MouseUp
        Try
            TimerResizeForm.Stop()
            UpdateViewSize()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

        Try
            TimerResizeForm.Stop()
            UpdateViewSize()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub GroupBox19_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox19.Enter

    End Sub
End Class
