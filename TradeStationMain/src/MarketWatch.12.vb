' Extends the market watch form with the scrip detail panel, default scrip loading, charts, order
' launching and resize handling. Every handler reads the grid row picked by Grid.Selection.r1 and
' uses the shared column constants such as cTOKEN, cEXCH and cEXCHTYPE. The detail panel state
' lives in m_IsExtended and p_bExtend, and ShowScripDetail applies it. PopulateDefaultGrid builds
' a filter over g_DSScripMaster, fills the grid, adds to the shared scrip total and requests
' rates, in that order. Each routine catches its own exceptions and passes them to ErrorLog.
#Region "Imports"

Imports C1.Win.C1FlexGrid
Imports System
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.Windows.Forms
Imports System.Threading.Thread
Imports Functions
Imports System.Web

#End Region

Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

    'Basic add coulom

#Region "Declaration"

#End Region

#Region "Show Extended Details"

    ''' <summary>
    ''' Copies one grid row into the detail labels. A row with exchange type "U" shows rates to four
    ''' decimals, and all other rows show two. If any cell fails to convert, the labels after it
    ''' keep their old text and the error is only logged.
    ''' </summary>
    Private Sub FillDateInScripDetail(ByVal iRowNu As Long)
        Try

            If Grid.Rows(iRowNu).Item(cEXCHTYPE) = "U" Then
                lblLastRate.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cLASTRATE)), "#,#0.0000")
            Else
                lblLastRate.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cLASTRATE)), "#,#0.00")
            End If
            lblChange.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cCHANGE)), "##,0.00")
            lblOpen.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cOPEN)), "#,#0.00")
            lblWavgRate.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cWAVGRATE)), "#,#0.00")
            lblValue.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cVALUE)), "#0.00")

            ' A change below zero is shown in red. Zero or above is shown in green with a "+"
            ' prefix. For example, change 2.5 and percent 1.234 give "+2.50 (1.23%)".
            If Grid.Rows(iRowNu).Item(cCHANGE) < 0 Then
                lblPriceChange.ForeColor = Color.Red
                If Grid.Rows(iRowNu).Item(cEXCHTYPE) = "U" Then
                    lblPriceChange.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cCHANGE)), "#0.0000") & " (" & Format(CDbl(Grid.Rows(iRowNu).Item(cPCHG)), "#0.00") & "%)"
                Else
                    lblPriceChange.Text = Format(CDbl(Grid.Rows(iRowNu).Item(cCHANGE)), "#0.00") & " (" & Format(CDbl(Grid.Rows(iRowNu).Item(cPCHG)), "#0.00") & "%)"
                End If
            Else
                lblPriceChange.ForeColor = Color.Green
                If Grid.Rows(iRowNu).Item(cEXCHTYPE) = "U" Then
                    lblPriceChange.Text = "+" & Format(CDbl(Grid.Rows(iRowNu).Item(cCHANGE)), "#0.0000") & " (" & Format(CDbl(Grid.Rows(iRowNu).Item(cPCHG)), "#0.00") & "%)"
                Else
                    lblPriceChange.Text = "+" & Format(CDbl(Grid.Rows(iRowNu).Item(cCHANGE)), "#0.00") & " (" & Format(CDbl(Grid.Rows(iRowNu).Item(cPCHG)), "#0.00") & "%)"
                End If
            End If
            lblScripName.Text = CStr(Grid.Rows(iRowNu).Item(cSCRIPNAME))
            ' Exchange "M" with type "U" must be tested before plain "M", or it would always read
            ' "MCX Code".
            If Grid.Rows(iRowNu).Item(cEXCH) = "B" Then
                Label2.Text = "BSE Code"
            ElseIf Grid.Rows(iRowNu).Item(cEXCH) = "N" Then
                Label2.Text = "NSE Code"
            ElseIf Grid.Rows(iRowNu).Item(cEXCH) = "M" And Grid.Rows(iRowNu).Item(cEXCHTYPE) = "U" Then
                Label2.Text = "MCX-SX Code"
            ElseIf Grid.Rows(iRowNu).Item(cEXCH) = "M" Then
                Label2.Text = "MCX Code"
            Else
                Label2.Text = "Scrip Code"
            End If
            lblCategory.Text = CStr(Grid.Rows(iRowNu).Item(cCATEGORY))
            lblToken.Text = CStr(Grid.Rows(iRowNu).Item(cTOKEN))
            lblExpiry.Text = CStr(Grid.Rows(iRowNu).Item(cExpiry))
            lblSeries.Text = CStr(Grid.Rows(iRowNu).Item(cSERIES))
            lblOpenInt.Text = CStr(Grid.Rows(iRowNu).Item(cOpenInterest))
            lblPremium.Text = CStr(Grid.Rows(iRowNu).Item(cPremium))
            lblTime.Text = CStr(Grid.Rows(iRowNu).Item(cTIME))
            lblLastQty.Text = CStr(Grid.Rows(iRowNu).Item(cLASTQTY))
            lblTotalQty.Text = CStr(Grid.Rows(iRowNu).Item(cTOTQTY))
            lblTotalBidQty.Text = CStr(Grid.Rows(iRowNu).Item(cTotalBidQty))
            lblTotalOffQty.Text = CStr(Grid.Rows(iRowNu).Item(cTotalOffQty))
            lblLotSize.Text = CStr(Grid.Rows(iRowNu).Item(cLotSize))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pctExpend_Click(sender As System.Object, e As System.EventArgs) Handles pctExpend.Click
        Try
            ' Asks for the opposite of the panel's current state, so each click toggles the detail
            ' panel through ShowScripDetail.
            p_bExtend = Not m_IsExtended
            ShowScripDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Default Order Grid"

    ''' <summary>
    ''' sScripDetail holds "Exch,ExchType,ScripCode" entries separated by "|".
    ''' </summary>
    Public Sub PopulateDefaultGrid(sScripDetail As String)
        Dim CompleteScripDetailArray() As String
        Dim FilterString As String = ""
        Try

            Cursor = Cursors.WaitCursor
            CompleteScripDetailArray = sScripDetail.Split("|")
            ' The loop stops one short of the last split segment, so each entry is expected to end
            ' with "|". For example, "B,C,500325|N,C,2885|" yields two OR-joined clauses.
            For intCntr As Int16 = 0 To CompleteScripDetailArray.GetUpperBound(0) - 1

                FilterString = FilterString & "(Exch='" & CompleteScripDetailArray(intCntr).Split(",")(0) & "' AND ExchType='" & CompleteScripDetailArray(intCntr).Split(",")(1)
                FilterString = FilterString & "' AND ScripCode='" & CompleteScripDetailArray(intCntr).Split(",")(2) & "') OR"
            Next intCntr

            ' Cuts the trailing "OR" from the last clause. If no entry was read, the string is
            ' empty, Substring throws, and the error is logged.
            FilterString = FilterString.Substring(0, FilterString.Length - 2)
            Dim drRows() As DataRow = GetDataRow(g_DSScripMaster, FilterString, "")

            FillGridFromDS(drRows, 0, False, -1)
            ' UpperBound + 1 equals the number of matched rows, which is added to the count kept
            ' across all market watch windows.
            g_TotalScripsInAllMW = g_TotalScripsInAllMW + drRows.GetUpperBound(0) + 1
            ' Rates are requested only after the rows are in the grid, so the incoming prices have
            ' rows to update.
            RequestForRate(drRows, True)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

#End Region

    Private Sub MyHeaderText(ByRef GroupName As String)
        Try
            ' Row 0 of the grid is the header, so Rows.Count - 1 is the scrip count. For example,
            ' 11 rows gives "[10 Scrips]". The title uses mGroupName, not the GroupName argument.
            Me.Text = "Market Watch :: " & Me.mGroupName & " :: [" & CStr((Grid.Rows.Count - 1)) & " Scrips] "
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblLargeView_Click(sender As System.Object, e As System.EventArgs) Handles mnuIntraDayChart.Click
        Try
            ' r1 >= 1 skips the header row. With no data row selected, an empty chart window opens
            ' instead.
            If (Grid.Rows.Count > 1 AndAlso Grid.Selection.r1 >= 1) Then
                Dim selectedRow As Row = Grid.Rows(Grid.Selection.r1)
                OpenWebChart(CLng(selectedRow(cTOKEN)), CChar(selectedRow(cEXCH)), CChar(selectedRow(cEXCHTYPE)), CStr(selectedRow(cSYMBOL)), GeneralMWSetting.OptionForChartOpen)
                selectedRow = Nothing
            Else
                Dim sfrm As New FrmWebChart
                sfrm.StartPosition = FormStartPosition.CenterParent
                sfrm.Show()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#Region "After News Read"

    Private Sub AfterNewsRead(Scripcode As String, Exch As String, Exchttype As String)
        Try
            ' Looks up the scrip master rows matching the trimmed exchange, exchange type and
            ' scrip code.
            Dim drRows() As DataRow = GetDataRow(g_DSScripMaster, "Exch='" & Trim(Exch) & "' AND ExchType='" & Trim(Exchttype) & "' AND ScripCode='" & Trim(Scripcode) & "'", "")
            If drRows.Length > 0 Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub AfterNewsReadFind(Scripcode As String, Exch As String, Exchttype As String)
        Try
            ' Uses the same trimmed three-key lookup as AfterNewsRead.
            Dim drRows() As DataRow = GetDataRow(g_DSScripMaster, "Exch='" & Trim(Exch) & "' AND ExchType='" & Trim(Exchttype) & "' AND ScripCode='" & Trim(Scripcode) & "'", "")
            If drRows.Length > 0 Then
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Resize Form End"

    Private Sub MarketWatch_ResizeEnd(sender As Object, e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' When the form is shrunk to within 70 pixels of the grid panel while the detail panel
            ' is open, the panel is collapsed. m_IsExtended is reset so the next toggle opens it
            ' again.
            If ((Me.Height <= Container.Panel1.Height + 70) AndAlso (Container.Panel2Collapsed = False)) Then
                m_IsExtended = False
                Container.Panel2Collapsed = True
                pctExpend.Image = ImageList5.Images(1)
                lbldetail.Text = "evrera Find"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

#End Region

#Region "Context Menu Item"

    Private Sub mnuBuySM_Click(sender As Object, e As System.EventArgs) Handles mnuBuySM.Click
        Try
            ' Order type 0 makes OpenSuperMultipleOrder price from the offer rate, with scope "S".
            OpenSuperMultipleOrder(0, "S"c)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuSellSM_Click(sender As Object, e As System.EventArgs) Handles mnuSellSM.Click
        Try
            ' Order type 1 prices from the bid rate.
            OpenSuperMultipleOrder(1, "S"c)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub OpenSuperMultipleOrder(OrderType As Short, OrderScope As Char)
        Dim iScripToken As Long
        Dim dPrice As Double = 0
        ' Returns before any grid access when the user is not logged in.
        If GlobalParam.AppLoginStatus = False Then Exit Sub
        Try
            If (Grid.Rows(Grid.Selection.r1).Item(cTOKEN)) Is Nothing Then
                Exit Sub
            End If

            iScripToken = CLng(Trim(Grid.Rows(Grid.Selection.r1).Item(cTOKEN)))
            ' Type 0 takes the offer rate and any other value takes the bid rate. A rate of zero
            ' or less falls back to the previous close, so a scrip with no live quote still gets a
            ' price.
            If OrderType = 0 Then
                dPrice = Grid.Rows(Grid.Selection.r1).Item(cOFFRATE)
            Else
                dPrice = Grid.Rows(Grid.Selection.r1).Item(cBIDRATE)
            End If
            If dPrice <= 0 Then
                dPrice = Grid.Rows(Grid.Selection.r1).Item(cPRCLOSE)
            End If

            SuperMiltipleOrder(OrderType, iScripToken, CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCH)), CStr(Grid.Rows(Grid.Selection.r1).Item(cEXCHTYPE)), False, CDbl(dPrice), 0, CStr(OrderScope), False, False)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


#End Region

    Private Sub lbldetail_Click(sender As Object, e As System.EventArgs) Handles lbldetail.Click
        Try
            ' Uses the same toggle as pctExpend_Click, so the label and the image both open and
            ' close the panel.
            p_bExtend = Not m_IsExtended
            ShowScripDetail()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


End Class
