' Handles the market watch grid's menus, buttons and drag-and-drop for adding scrips, opening
' charts, order windows and web pages. Each grid row past the header lines up with an entry in
' m_ScripCodes1 one index lower, so adds and inserts keep the two in step. New scrips are found in
' g_DSScripMaster through a filter string and passed to FillGridFromDS, then RequestForRate. The
' child forms ObjWeb and objAddCommScrip1 are kept in fields that are set back to Nothing when the
' form is disposed or closed. OpenHeckylWedget stores the exchange type in g_ExchTypeForHeck, and
' CallHeckyl reads it later to pick a page.
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Math
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json
Imports System.Security.Cryptography
Imports RemoteServer
Partial Public Class MarketWatch
    Inherits System.Windows.Forms.Form

#Region " Fields "

#End Region
#Region " Event Procedures "
    Private Sub mnuT1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuT1.Click
        Try
            ' Row 0 is the header, so only a selected data row with a token goes on to the
            ' request.
            Dim i As Integer = Grid.Selection.r1
            If i <= 0 Then Exit Try
            If Grid.Rows(i)(cTOKEN) Is Nothing Then
                Exit Try
            End If
            With Grid
                ' The three chart menus differ only in the fourth argument (1, 2 or 3). CLng and
                ' CStr throw on cells that will not convert, and the Catch logs the error.
                SendPreDayChartReq(CLng(.Rows(i)(cTOKEN)), CStr(.Rows(i)(cEXCH)), CStr(.Rows(i)(cEXCHTYPE)), 1, bCtrlIsPress, CStr(.Rows(i)(cSYMBOL)))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuT2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuT2.Click
        Try
            Dim i As Integer = Grid.Selection.r1
            If i <= 0 Then Exit Try
            If Grid.Rows(i)(cTOKEN) Is Nothing Then
                Exit Try
            End If
            With Grid
                SendPreDayChartReq(CLng(.Rows(i)(cTOKEN)), CStr(.Rows(i)(cEXCH)), CStr(.Rows(i)(cEXCHTYPE)), 2, bCtrlIsPress, CStr(.Rows(i)(cSYMBOL)))
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuT3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuT3.Click
        Try
            Dim i As Integer = Grid.Selection.r1
            If i <= 0 Then Exit Try
            If Grid.Rows(i)(cTOKEN) Is Nothing Then
                Exit Try
            End If
            With Grid
                SendPreDayChartReq(CLng(.Rows(i)(cTOKEN)), CStr(.Rows(i)(cEXCH)), CStr(.Rows(i)(cEXCHTYPE)), 3, bCtrlIsPress, CStr(.Rows(i)(cSYMBOL)))
            End With
            Exit Sub
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuAddBankRow_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAddBankRow.Click
        Try
            ' The placeholder "-1|Z|Z" goes into m_ScripCodes1 at sLast - 1 so the list keeps
            ' matching grid row minus one after the insert. For example, if row 4 is selected, a
            ' grid row goes in at 4 and the list entry at 3.
            If Grid.Selection.r1 <= 0 Then Exit Try
            Dim sLast As Short = CShort(Grid.Selection.r1)
            Grid.Rows.Insert(sLast)
            m_ScripCodes1.Insert(sLast - 1, "-1|Z|Z")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuCorporateDetail_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCorporateDetail.Click
        Try
            Dim I_token As Long = 0
            Dim I_symbol As String = 0

            If Grid.Rows(Grid.Selection.r1)(cSYMBOL) Is Nothing Then
                Exit Try
            End If

            ' Only one identifier is sent: exchange "N" sends the symbol and any other exchange
            ' sends the token. The identifier not chosen keeps its starting value.
            If Grid.Rows(Grid.Selection.r1)(cEXCH).ToString.ToUpper = "N" Then
                I_symbol = Grid.Rows(Grid.Selection.r1)(cSYMBOL)
            Else
                I_token = Grid.Rows(Grid.Selection.r1)(cTOKEN)
            End If

            ' The browser form is made once and then reused. ObjWeb_Disposed clears the field, so
            ' the next click builds a fresh form.
            If ObjWeb Is Nothing Then
                ObjWeb = New frmwebBrowser
                ObjWeb.MdiParent = frmMDI
                ObjWeb.lblClientCode.Visible = False
                ObjWeb.quavotraClientCode.Visible = False
                ObjWeb.btnShow.Visible = False
                ObjWeb.WebDisplay.Dock = DockStyle.Fill
            End If

            ' The symbol is escaped with Uri.EscapeDataString because it becomes a query value.
            ObjWeb.WebDisplay.Navigate("http://www.solroria.com/Markets/Company/TT-Company-Search.aspx?" & _
                                         "bcode=" & I_token & "&nsymb=" & Uri.EscapeDataString(I_symbol) & "&compnm=0")
            ObjWeb.Show()

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ObjWeb_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles ObjWeb.Disposed
        Try
            ' Clearing the field is what lets later callers detect a closed browser by testing it
            ' against Nothing.
            ObjWeb = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
                Handles Grid.DragEnter
        Try
            ' Only text payloads are accepted. m_IsSaveGroup is still set on every drag entry,
            ' whatever the payload.
            If e.Data.GetDataPresent(DataFormats.Text) = True Then
                e.Effect = DragDropEffects.Copy
            Else
                e.Effect = DragDropEffects.None
            End If

            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub Grid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) _
            Handles Grid.DragDrop
        Try
            If e.Data.GetDataPresent(DataFormats.Text) = True Then
                ' Is the element already in the list?
                Dim index As Integer = m_ScripCodes1.IndexOf(e.Data.GetData(DataFormats.Text).ToString)

                ' The dropped text is matched exactly against m_ScripCodes1. A match at list index
                ' 3 selects grid row 4, because of the header offset.
                If index >= 0 Then      ' Yes, so exit now
                    Grid.Row = index + 1
                    Exit Try
                End If

                Dim strFilter As String

                '00501|x|i
                strFilter = "ScripCode='" & (Split(e.Data.GetData(DataFormats.Text).ToString, "|"))(0) & "'"
                ' The dropped text is split on "|" into scrip code, exchange and exchange type.
                ' For example, "00501|N|C" gives ScripCode='00501' And Exch='N' And ExchType='C'.
                strFilter = strFilter & " And Exch='" & (Split(e.Data.GetData(DataFormats.Text).ToString, "|"))(1) & "'"
                strFilter = strFilter & " And ExchType='" & (Split(e.Data.GetData(DataFormats.Text).ToString, "|"))(2) & "'"
                Dim objRowSel As DataRow() = GetDataRow(g_DSScripMaster, strFilter, "")

                If objRowSel IsNot Nothing AndAlso objRowSel.GetUpperBound(0) >= 0 Then
                    ' The new row is placed before the selected row: a selection at row 5 gives
                    ' position 4. With no data row selected, the position is 0.
                    index = Grid.Selection.r1
                    If index > 0 Then
                        index -= 1
                    Else
                        index = 0
                    End If

                    FillGridFromDS(objRowSel, index, False, -1)
                    RequestForRate(objRowSel, True)
                End If
            End If

            m_IsSaveGroup = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub mnuAddCommodityScrip_Click(ByVal sender As Object, ByVal e As EventArgs) _
         Handles mnuAddCommodityScrip.Click
        Try
            g_LastKPressTime = GetDate()
            ' The add-scrip form is reused while open. Its FormClosing handler clears the field so
            ' it is rebuilt next time. clearBuffer runs before every show.
            If objAddCommScrip1 Is Nothing Then objAddCommScrip1 = New frmAddScrip
            objAddCommScrip1.MdiParent = frmMDI
            objAddCommScrip1.MultiSelect = True
            objAddCommScrip1.ShowInTaskbar = False
            objAddCommScrip1.clearBuffer()

            objAddCommScrip1.Show()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub objAddCommScrip1_AddScrips(ByVal sScripCodes As System.Collections.ArrayList) _
            Handles objAddCommScrip1.AddScrips
        Dim i As Integer = -1
        Dim iCount As Integer = 0
        Dim objRowSel() As DataRow
        Dim iLast As Integer = 0
        Dim strSel As String = ""
        Dim n_iToMove As Long = -1

        Try

            If g_OrderRequestCode.ToUpper = "GUEST" Then
                ' The guest block applies once the list holds five or more entries.
                If m_ScripCodes1.Count >= 5 Then
                    MsgBox("With guest login id you cannot add or delete a scrip from the market watch", MsgBoxStyle.Information, "Trade Station")
                    Exit Try
                End If
            End If

            Cursor = Cursors.WaitCursor
            For iNo As Integer = 0 To sScripCodes.Count - 1
                ' Codes already in the list are left out of the filter, and the last one found is
                ' kept in n_iToMove. If every selected code is present, the grid just moves to
                ' that row and nothing is added.
                i = m_ScripCodes1.IndexOf(sScripCodes.Item(iNo))
                If i < 0 Then
                    strSel &= sScripCodes.Item(iNo) & ","
                    iCount += 1
                Else
                    n_iToMove = i
                End If

                i = -1
            Next
            If strSel.Length <= 0 Then
                If n_iToMove >= 0 Then Grid.Row = n_iToMove + 1
                Exit Try
            End If
            ' The trailing comma is dropped, then GetScripFromString turns the list into one IN
            ' filter.
            strSel = strSel.Substring(0, strSel.Length - 1)

            strSel = GetScripFromString(strSel)

            objRowSel = GetDataRow(g_DSScripMaster, strSel, "")
            ' iCount now holds the insert position instead of a count, worked out the same way as
            ' in the drag-drop handler.
            iCount = Grid.Selection.r1
            If iCount > 0 Then
                iCount -= 1
            Else
                iCount = 0
            End If
            If objRowSel.GetUpperBound(0) >= 0 Then
                Dim RightsMsg As String
                For iRow As Integer = 0 To objRowSel.GetUpperBound(0)
                    ' A single row without broadcast rights stops the whole batch, so nothing is
                    ' added. Exit Sub still runs the Finally block, which resets the cursor. An
                    ' exchange pair not listed below gets the bare trimmed prefix as its message.
                    If RightsForBCast(objRowSel(iRow)(cEXCH), objRowSel(iRow)("ExchType")) = False Then
                        RightsMsg = "You do not have rights for "
                        If objRowSel(iRow)(cEXCH) = "B" And objRowSel(iRow)("ExchType") = "C" Then
                            RightsMsg = RightsMsg & "BSE Cash"
                        ElseIf objRowSel(iRow)(cEXCH) = "B" And objRowSel(iRow)("ExchType") = "D" Then
                            RightsMsg = RightsMsg & "BSE Derivative"
                        ElseIf objRowSel(iRow)(cEXCH) = "N" And objRowSel(iRow)("ExchType") = "C" Then
                            RightsMsg = RightsMsg & "NSE Cash"
                        ElseIf objRowSel(iRow)(cEXCH) = "N" And objRowSel(iRow)("ExchType") = "D" Then
                            RightsMsg = RightsMsg & "NSE Derivative"
                        ElseIf objRowSel(iRow)(cEXCH) = "M" And objRowSel(iRow)("ExchType") = "D" Then
                            RightsMsg = RightsMsg & "MCX"
                        ElseIf objRowSel(iRow)(cEXCH) = "N" And objRowSel(iRow)("ExchType") = "X" Then
                            RightsMsg = RightsMsg & "NCDX"
                        ElseIf objRowSel(iRow)(cEXCH) = "B" And objRowSel(iRow)("ExchType") = "U" Then
                            RightsMsg = RightsMsg & "BSE Currency"
                        ElseIf objRowSel(iRow)(cEXCH) = "N" And objRowSel(iRow)("ExchType") = "U" Then
                            RightsMsg = RightsMsg & "NSE Currency"
                        End If
                        MsgBox(Trim(RightsMsg))
                        Exit Sub
                    End If
                Next
            End If
            FillGridFromDS(objRowSel, iCount, False, n_iToMove)
            RequestForRate(objRowSel, True)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Public Function GetScripFromString(ByVal ScripString As String) As String
        Try
            Dim strScripCode As String = ""
            Dim strsplit() As String
            Dim i As Long

            ' Input of two or fewer non-blank characters returns an empty filter.
            If ScripString.Trim.Length <= 2 Then
                GetScripFromString = ""
                Exit Try
            End If

            strsplit = ScripString.Split(",")

            For i = 0 To strsplit.GetUpperBound(0)
                ' Each entry becomes one quoted key. Normally the parts are joined in order, but a
                ' first part of "P" is moved to the end. For example, "00501|N|C,P|x|y" gives
                ' ScripCode + Exch + ExchType in('00501NC','xyP').
                If strsplit(i).Split("|")(0) = "P" Then
                    strScripCode += "'" & strsplit(i).Split("|")(1) & strsplit(i).Split("|")(2) & strsplit(i).Split("|")(0) & "',"
                Else
                    strScripCode += "'" & strsplit(i).Split("|")(0) & strsplit(i).Split("|")(1) & strsplit(i).Split("|")(2) & "',"
                End If
            Next

            ' This strips the trailing comma from the last quoted key.
            If strScripCode.Length > 2 Then strScripCode = strScripCode.Substring(0, strScripCode.Length - 1)

            GetScripFromString = "ScripCode + Exch + ExchType in(" & strScripCode & ")"

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
            GetScripFromString = ""
        End Try
    End Function

    Private Sub objAddCommScrip1_FormClosing(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.FormClosingEventArgs) _
                        Handles objAddCommScrip1.FormClosing
        Try
            objAddCommScrip1 = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnBuy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuy.Click
        Try
            ' Both buttons need a data row past the header to be selected. Buy passes 0 and sell
            ' passes 1 as the first argument of OpenBuyWindow.
            If Grid.Rows.Count <= 1 Then Exit Try
            If Grid.Selection.r1 <= 0 Then Exit Try
            frmMDI.OpenBuyWindow(0, "D", False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnSell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSell.Click
        Try
            If Grid.Rows.Count <= 1 Then Exit Try
            If Grid.Selection.r1 <= 0 Then Exit Try
            frmMDI.OpenBuyWindow(1, "D", False, False)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PictureBox1.Click
        Try
            ' The picture box reuses the remove-scrip menu handler, so both run the same removal.
            mnuRemoveScrip_Click(sender, e)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
#Region " Functions "


    Public Sub ShowScripDetail()
        Try
            If Grid.Rows.Count <= 0 Then Exit Try
            ' This check rejects only negative selections, and the exchange cell must be
            ' non-empty.
            If Grid.Selection.r1 < 0 Then Exit Try
            If Grid.Rows(Grid.Selection.r1)(cEXCH) Is Nothing Then Exit Try
            If Grid.Rows(Grid.Selection.r1)(cEXCH) = "" Then Exit Try

            If p_bExtend = True Then
                ' m_IsExtended stops the form from being resized twice. The height before
                ' expanding is kept in h_PreviousHeight, and collapsing restores it.
                If m_IsExtended = False Then
                    h_PreviousHeight = CShort(Me.Height)

                    If Me.Height < 531 Then
                        Me.Height = 531
                    End If

                    ' The detail panel gets the bottom part of the form. At the minimum height of
                    ' 531, the splitter sits at 531 - 325 = 206.
                    Container.SplitterDistance = Me.Height - 325
                    Container.Panel2Collapsed = False
                    lbldetail.Text = "evrera Find"
                    pctExpend.Image = ImageList5.Images(0)
                End If

                m_IsExtended = True

                ' The key joins exchange, exchange type and token, so "N", "C" and 22 give "NC22".
                m_ExtendScrip = Grid.Rows(Grid.Selection.r1)(cEXCH) & _
                                Grid.Rows(Grid.Selection.r1)(cEXCHTYPE) & _
                                Grid.Rows(Grid.Selection.r1)(cTOKEN)
                FillDateInScripDetail(Grid.Selection.r1)
                MyMarketDpth.TokenNo = Grid.Rows(Grid.Selection.r1)(cTOKEN)
                MyMarketDpth.Exchange = Grid.Rows(Grid.Selection.r1)(cEXCH)
                MyMarketDpth.ExchType = Grid.Rows(Grid.Selection.r1)(cEXCHTYPE)
                MyMarketDpth.Symbol = Grid.Rows(Grid.Selection.r1)(cSYMBOL)
                ' The depth control's properties are all set before BestBid_OI_Req runs. DoEvents
                ' then lets the form repaint after the layout change.
                MyMarketDpth.BestBid_OI_Req()
                System.Windows.Forms.Application.DoEvents()
            ElseIf p_bExtend = False Then
                If m_IsExtended = True Then
                    Container.Panel2Collapsed = True
                    lbldetail.Text = "evrera Find"
                    pctExpend.Image = ImageList5.Images(1)

                    Me.Height = h_PreviousHeight
                End If

                m_IsExtended = False
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub OpenHeckylWedget(ByVal Exch As String, ByVal Exchtype As String, ByVal scripcode As String)
        Try
            Dim secid As String
            Dim Sc_SScatMenu As New ScripMasterForHashTbl
            ' g_ExchTypeForHeck is stored here for CallHeckyl to read later. The scrip is looked
            ' up in g_ScripInHash under the trimmed exchange, exchange type and scrip code joined
            ' together.
            g_ExchTypeForHeck = Exchtype
            Sc_SScatMenu = g_ScripInHash(Trim(Exch) & Trim(Exchtype) & Trim(scripcode))
            secid = Sc_SScatMenu.ISIN
            My.Forms.MainMDI.SendRequestForAuoth()
            If Exchtype = "C" Then
                secid = secid
            ElseIf Exchtype = "D" Then
                ' For exchange type "D", the identifier is the first space-separated word of the
                ' scrip name. For "C", it stays the ISIN.
                secid = Sc_SScatMenu.Name.ToString.Trim.Split(" "c)(0)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub
    Public Sub CallHeckyl(ByVal status As Byte)
        Dim strHrefHeckyl As String
        Try
            ' A new browser form is always created here, replacing any form held in ObjWeb.
            ' SendRequestForAuoth runs before the link is built from the values in g_AuothDateial.
            ObjWeb = New frmwebBrowser
            ObjWeb.WebDisplay.Navigate("about:blank")

            My.Forms.MainMDI.SendRequestForAuoth()


            ' Only status 1 goes to a page. The page is chosen from the exchange type saved by
            ' OpenHeckylWedget, "C" or "D".
            If status = 1 Then


                If g_ExchTypeForHeck = "C" Then


                    strHrefHeckyl = "https://find.solroria.com/Find10/default.aspx?mode=3&region=1&asset=S"

                    strHrefHeckyl += "&consumerkey=" & g_AuothDateial.ConsumerKey & "&token=" & g_AuothDateial.Token & _
                    "&tokensecret=" & g_AuothDateial.TokenSecret

                ElseIf g_ExchTypeForHeck = "D" Then

                    strHrefHeckyl = "https://find.solroria.com/Find20/fnomainaccount/BELDAVEXAuthBridge?"

                    strHrefHeckyl += "&consumerkey=" & g_AuothDateial.ConsumerKey & "&token=" & g_AuothDateial.Token & _
                    "&tokensecret=" & g_AuothDateial.TokenSecret

                End If
                ' The second argument True asks the WebBrowser control to open the page in a new
                ' window.
                ObjWeb.WebDisplay.Navigate(strHrefHeckyl, True)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region
End Class
