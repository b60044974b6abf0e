' Shows the market depth and quote details of one scrip at a time. The scrip's exchange, segment
' and code are held in fields that drive the title, the layout and the filtering of incoming data.
' Picking a scrip in the embedded scrip bar zeroes the labels, points the depth control at the new
' scrip, requests scrip detail and pivot levels, and then lays the window out for its segment.
' Most feed entry points come in pairs: a public method that calls Invoke, and a _NonInvoke twin
' that does the work on the UI thread. The expander picture opens and closes the splitter's second
' pane, and that state is kept in the shared g_marketDepthPos.
Imports System.ComponentModel
Imports FenleLio.TcpWraper
Imports CefSharp


Public Class FrmNewMarketDepth
    ''' <summary>
    ''' Exchange code of the shown scrip. Only "N", "B" and "M" pick titles and layouts; any other
    ''' value falls through to the default branches.
    ''' </summary>
    Dim m_sExch As String
    Dim sSymbol As String
    ''' <summary>
    ''' Scrip code as text. SetResistance and PopulateDataFNO compare it as a string, while SetDPR
    ''' and Set52WeekHighLow convert it with CDbl and compare it as a number.
    ''' </summary>
    Dim sTokenNo As String
    Dim m_sExchType As String
    Dim sFullName As String
    Dim scategory As String
    Private dLastRate As Double

    Private BtnTest As New Button

    ''' <summary>
    ''' Start position, read once in _Load. The caller must set it before the form is shown.
    ''' </summary>
    Dim m_iLeft As Short
    Dim m_iTop As Short

    ''' <summary>
    ''' True while the splitter's second pane is open. _Load overwrites it from g_marketDepthPos, so
    ''' a value set before loading does not last.
    ''' </summary>
    Private sISExtended As Boolean

    Public m_scripcodeexchexchtype As New ArrayList

    Public Property ISExtended() As Boolean
        Get
            ISExtended = sISExtended
        End Get
        Set(ByVal value As Boolean)
            sISExtended = value
        End Set
    End Property


    Public Property MyLeft() As Short
        Get
            Return m_iLeft
        End Get
        Set(ByVal Value As Short)
            m_iLeft = Value
        End Set
    End Property


    Public Property MyTop() As Short
        Get
            Return m_iTop
        End Get
        Set(ByVal Value As Short)
            m_iTop = Value
        End Set
    End Property


    Public Property Exchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property

    Public Property Symbol() As String
        Get
            Symbol = sSymbol
        End Get
        Set(ByVal value As String)
            sSymbol = value
        End Set
    End Property

    Public Property FullName() As String
        Get
            FullName = sFullName
        End Get
        Set(ByVal value As String)
            sFullName = value
            ' The label reads TokenNo, so TokenNo must be set first or the label shows the
            ' previous code.
            lblFullname.Text = sFullName & "( " & TokenNo & " )"
        End Set
    End Property

    Public Property TokenNo() As String
        Get
            TokenNo = sTokenNo
        End Get
        Set(ByVal value As String)
            sTokenNo = value
        End Set
    End Property

    Public Property ExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            ' The title reads m_sExch and sSymbol at this moment, so Exchange and Symbol must
            ' already hold the new scrip, as ScripAdd1_OnScripAdd arranges.
            m_sExchType = Value


            ' A combination that matches no branch, such as "M" with "C", leaves the previous
            ' scrip's title and label captions in place.
            If m_sExch = "N" And (m_sExchType = "C" Or m_sExchType = "D" Or m_sExchType = "U") Then
                Me.Text = "NSE :: " & sSymbol & " :: Market Depth"
                Me.Label1.Text = "52W H"
                Me.Label16.Text = "52W L"

            ElseIf m_sExch = "N" And m_sExchType = "P" Then
                Me.Text = "NSE Spread:: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "B" And m_sExchType = "P" Then
                Me.Text = "BSE Spread :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "B" Then
                Me.Text = "BSE :: " & sSymbol & " :: Market Depth"
                Me.Label1.Text = "52W H"
                Me.Label16.Text = "52W L"
            ElseIf m_sExch = "M" And m_sExchType = "D" Then
                Me.Text = "MCX :: " & sSymbol & " :: Market Depth"
                Me.Label1.Text = "LT H"
                Me.Label16.Text = "LT L"
            ElseIf m_sExch = "N" And m_sExchType = "X" Then
                Me.Text = "NCDEX :: " & sSymbol & " :: Market Depth"
                Me.Label1.Text = "LT H"
                Me.Label16.Text = "LT L"
            End If
        End Set
    End Property
    Public Property Category() As String
        Get
            Return scategory
        End Get
        Set(ByVal Value As String)
            scategory = Value
            Me.lblCategory.Text = Value
        End Set
    End Property


    Public Property LastRate() As Double
        Get
            Return dLastRate
        End Get
        Set(ByVal Value As Double)
            dLastRate = Value
        End Set
    End Property

    Private Sub _Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try


            ' The difference is the title bar plus the borders. The minimum size is applied only
            ' when that difference is more than 12 px.
            If Me.Height - Me.ClientSize.Height > 12 Then
                MinimumSize = New System.Drawing.Size(290, 206)
            End If

            Me.Left = CInt(Me.MyLeft)
            Me.Top = CInt(Me.MyTop)
            ' MarketDepthSize reads ISExtended, so this line must run before it.
            ISExtended = g_marketDepthPos.IsExtended
            ' The scrip bar's name box gets focus so that the user can type a scrip straight away.
            Me.ScripAdd1.TxtScripNameCash.Focus()

            MarketDepthSize()
            If ISExtended = True Then
                Me.pctExpend.BackgroundImage = HideUnhide.Images.Item(0)
                Me.Splitter.Panel2Collapsed = False
            Else
                ' The splitter is 10 px narrower than the form.
                pctExpend.BackgroundImage = HideUnhide.Images.Item(1)
                Me.Splitter.Panel2Collapsed = True
                Me.Splitter.Width = (Me.Width - 10)
            End If

            ScripAdd1.MarketAnalyasisToolVisible = False


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the width and the splitter size from the segment and the extended state. B or N cash, M
    ''' with D, and N with X share one layout: 720 wide with the divider at 310 when extended, 400
    ''' otherwise. B or N spreads keep the second pane open even when not extended. For example, N
    ''' with D falls into the last branch, which hides Panel3.
    ''' </summary>
    Private Sub MarketDepthSize()
        Try
            If (Me.ExchType = "C" And Me.Exchange = "N") Or (Me.ExchType = "D" And Me.Exchange = "M") Or (Me.ExchType = "X" And Me.Exchange = "N") Then
                If (Me.ISExtended = True) Then
                    Me.Width = 720
                    Me.Splitter.Size = New System.Drawing.Size(715, 147)
                    Me.Splitter.SplitterDistance = 310
                    Me.Splitter.Panel2Collapsed = False
                Else
                    Me.Width = 400
                    Me.Splitter.Size = New System.Drawing.Size(400, 147)
                End If

            ElseIf (Me.ExchType = "C" And Me.Exchange = "B") Then
                If (Me.ISExtended = True) Then
                    Me.Width = 720
                    Me.Splitter.Size = New System.Drawing.Size(715, 147)
                    Me.Splitter.SplitterDistance = 310
                    Me.Splitter.Panel2Collapsed = False
                Else
                    Me.Width = 400
                    Me.Splitter.Size = New System.Drawing.Size(400, 147)
                End If
            ElseIf Me.ExchType = "P" And (Me.Exchange = "B" Or Me.Exchange = "N") Then
                If (Me.ISExtended = True) Then
                    Me.Width = 720
                    Me.Splitter.Size = New System.Drawing.Size(715, 147)
                    Me.Splitter.SplitterDistance = 310
                    Me.Splitter.Panel2Collapsed = False
                Else
                    ' Not extended, a spread is still 500 wide with the second pane showing.
                    Me.Width = 500
                    Me.Splitter.Size = New System.Drawing.Size(500, 147)
                    Me.Splitter.SplitterDistance = 310
                    Me.Splitter.Panel2Collapsed = False
                End If
            Else
                Me.Panel3.Visible = False
                ' Extended, as the expander lays it out: the splitter undocked and wider than the
                ' form.
                If (Me.ISExtended = False) Then
                    Me.Width = 400
                    Me.Splitter.Size = New System.Drawing.Size(400, 147)
                Else
                    Me.Splitter.Dock = DockStyle.None
                    Me.Splitter.IsSplitterFixed = False
                    Me.Width = 540
                    Me.Splitter.Size = New System.Drawing.Size(692, 147)
                    Me.Splitter.SplitterDistance = 310
                End If

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub FrmNewMarketDepth_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        Try
            ' Each move writes the position into the shared record, so it stays current even if
            ' the window is never resized.
            g_marketDepthPos.Left = Me.Left
            g_marketDepthPos.Top = Me.Top
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FrmNewMarketDepth_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ResizeEnd
        Try
            ' If the form is dragged narrower than 523 while extended (for example to 500), the
            ' second pane is collapsed and the flag cleared, so that the expander image and the
            ' tooltip match.
            If Me.Width < 523 And ISExtended = True Then
                Splitter.Panel2Collapsed = True
                pctExpend.BackgroundImage = HideUnhide.Images.Item(1)
                ISExtended = False
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FrmNewMarketDepth_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The reopen flag is cleared before MarketDepthPosition is called.
            g_marketDepthPos.ShouldOpen = False
            MarketDepthPosition(True)
            ScripAdd1.MarketAnalyasisToolVisible = False
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' ExchType here is the scrip bar's segment name, compared without regard to case, not an
    ''' exchange type code. The form only ever widens: a 400 wide form given "options" becomes 475,
    ''' while one of 500 stays 500. Unknown names change nothing.
    ''' </summary>
    Private Sub ScripAdd1_OnExchTypeChange(ExchType As String) Handles ScripAdd1.OnExchTypeChange
        Try
            If ExchType.ToUpper = "EQUITY" Then
                If Me.Width < 336 Then
                    Me.Width = 336
                End If
            ElseIf ExchType.ToUpper = "FUTURES" Then
                If Me.Width < 369 Then
                    Me.Width = 369
                End If
            ElseIf ExchType.ToUpper = "OPTIONS" Then
                If Me.Width < 475 Then
                    Me.Width = 475
                End If
            ElseIf ExchType.ToUpper = "CURRENCY" Then
                If Me.Width < 370 Then
                    Me.Width = 370
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String, ByVal Category As String) Handles ScripAdd1.OnScripAdd
        Try
            ' Assigning 0 to Text shows "0" until fresh data arrives for the new scrip.
            Me.lbl52h.Text = 0
            Me.lbl52l.Text = 0
            Me.lblatp.Text = 0
            Me.lblChangeP.Text = 0
            Me.lbldpr.Text = 0
            ' Overwritten below with the full name and code once the new scrip is set.
            Me.lblFullname.Text = 0
            Me.lblHigh.Text = 0
            Me.LblLastRate.Text = 0
            Me.lbllow.Text = 0
            Me.lblopen.Text = 0
            Me.lblpClose.Text = 0
            Me.lblTotalQty.Text = 0
            Me.lblvalue.Text = 0
            ' TokenNo, Exchange and Symbol must be set before ExchType, because the ExchType
            ' setter builds the title from them.
            Me.TokenNo = Scripcode
            Me.Exchange = Exch
            Me.Symbol = Symbol
            Me.ExchType = ExchType

            ' A scrip code that is not numeric throws here, and the catch skips everything after
            ' this line.
            Me.MarketDepth.TokenNo = CType(Scripcode, Double)
            Me.MarketDepth.Exchange = Exch
            Me.MarketDepth.Symbol = Symbol
            Me.MarketDepth.ExchType = ExchType

            ' The depth control already holds the new code, exchange, symbol and type when this
            ' request is made.
            Me.MarketDepth.BestBid_OI_Req()

            lblFullname.Text = ScripFullName & " ( " & Scripcode & " ) "
            Me.lblCategory.Text = Category
            ' The detail answer reaches SetScripDetailInfoEquity, which drops it unless its
            ' exchange, type and code match the properties set above.
            ReqForScripDetail(CLng(Scripcode), Exch, ExchType)
            'Set Resistance and Support values (asked for B or N with C only)
            GetResistance(CInt(Scripcode), Exch, ExchType)
            ' Runs last, because MarketDepthSize and the segment test read the Exchange and
            ' ExchType just set.
            SegmentLayout()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Lays the window out for its segment, for a scrip picked in its scrip bar or shown from a
    ''' watch row of another segment, as a new window of the segment is: the splitter sized by
    ''' MarketDepthSize, and no open interest or pivot levels of the scrip shown before (only an OI
    ''' message of the shown scrip and a pivot answer, asked for B or N cash, write them).
    ''' </summary>
    Friend Sub SegmentLayout()
        ' Runs first so that its splitter size stands, while the widths below replace the one it
        ' set, leaving 715 or 540 whatever the extended state.
        MarketDepthSize()
        ' And binds tighter than Or, so this matches B or N with C, M with D, and N with X.
        ' Only these get the pivot panel and the 715 wide layout, on the docked fixed splitter.
        If (m_sExch = "B" Or m_sExch = "N") And m_sExchType = "C" Or (m_sExch = "M" And m_sExchType = "D") Or (m_sExch = "N" And m_sExchType = "X") Then
            Me.Splitter.Dock = DockStyle.Fill
            Me.Splitter.IsSplitterFixed = True
            Panel3.Visible = True
            Me.Width = 715
        Else
            Me.Splitter.Dock = DockStyle.None
            Me.Splitter.IsSplitterFixed = False
            Me.Panel3.Visible = False
            Me.Width = 540
        End If
        ' Levels of 0 are skipped by checkResistanceWithLastRate, so no stale highlight survives
        ' the change of scrip. CDbl can also parse "0" there.
        Me.lbl_open_interest.Text = ""
        Me.lblResistanceVal2.Text = 0
        Me.lblResistanceVal1.Text = 0
        Me.lblPivotVal.Text = 0
        Me.lblSupportVal1.Text = 0
        Me.lblSupportVal2.Text = 0
    End Sub

    ''' <summary>
    ''' Its signature must match PopulateOtherLabels_NonInvoke, because Invoke passes the argument
    ''' array to it in order.
    ''' </summary>
    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, _
                                               ByVal LastRate As Double, ByVal LastQty As Long, ByVal Close As Double, ByVal Heigh As Double, _
                                                ByVal Open As Double, ByVal TotalQty As Long, ByVal Low As Double, ByVal AvgRate As Double, ByVal dtTime As String)
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char, _
                                                  ByVal LastRate As Double, ByVal LastQty As Long, ByVal Close As Double, ByVal Heigh As Double, _
                                                   ByVal Open As Double, ByVal TotalQty As Long, ByVal Low As Double, ByVal AvgRate As Double, ByVal dtTime As String)

        Try
            Dim uUP As uPopulateOtherLabels = AddressOf Me.PopulateOtherLabels_NonInvoke
            ' Invoke is synchronous: the feed thread waits until the UI thread has updated the
            ' labels. If the window has no handle yet, the call throws and is logged.
            Me.Invoke(uUP, New Object() {iScripCode, Exch, _
                                 ExchType, _
                                 LastRate, _
                                 LastQty, _
                                 Close, _
                                 Heigh, _
                                 Open, _
                                 TotalQty, _
                                 Low, _
                                 AvgRate, dtTime})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Turns one quote into label text: it fills missing OHLC from the broadcast cache, computes
    ''' the percentage change, colours the last-rate label, computes the traded value by segment,
    ''' and finally recolours the pivot levels. No scrip check is made here, so the caller must send
    ''' only quotes for the shown scrip.
    ''' </summary>
    Public Sub PopulateOtherLabels_NonInvoke(ByVal iScripCode As UInteger, _
                                                ByVal Exch As Char, _
                                                 ByVal ExchType As Char, _
                                                 ByVal LastRate As Double, _
                                                 ByVal LastQty As Long, _
                                                  ByVal Close As Double, _
                                                  ByVal Heigh As Double, _
                                                   ByVal Open As Double, _
                                                    ByVal TotalQty As Long, _
                                                     ByVal Low As Double, _
                                                      ByVal AvgRate As Double, _
                                                       ByVal dtTime As String)
        Try
            Dim Change As Double
            Dim ouput As String = "#,##0.00"

            Dim sScripKey As String
            ' This starts as an empty instance and is replaced only when the scrip master holds
            ' the key.
            Dim ctrScripMasterHashTbl As New ScripMasterForHashTbl

            ' "HH" is the 24-hour clock. An empty time is left empty. An unparsable time throws,
            ' and the update is dropped after logging.
            If dtTime <> "" Then dtTime = Format(Convert.ToDateTime(dtTime), "HH:mm:ss")
            ' A Close of 0 is taken to mean the message carries no OHLC. The cached broadcast,
            ' keyed as code, exchange and type (for example "12345NC"), supplies Close, Open,
            ' High, Low and average rate, replacing even non-zero values passed in. With no cache
            ' entry, the update is dropped and no label changes.
            If Close = 0 Then
                If alBCastdata1.ContainsKey(iScripCode & Exch & ExchType) = True Then
                    Dim crnt As BcastData = alBCastdata1.Item(iScripCode & Exch & ExchType)
                    Close = crnt.Close
                    Open = crnt.Open
                    Heigh = crnt.High
                    Low = crnt.Low
                    AvgRate = crnt.AvgRate
                Else
                    Exit Sub
                End If
            End If

            ' Segment U shows four decimals on every exchange. All other segments show two.
            If ExchType.ToString.ToUpper = "U" Then
                ouput = "#,##0.0000"
            End If

            ' The cached Close may also be 0, so the division is guarded again.
            If Close = 0 Then
                Change = 0
            Else
                Change = LastRate - Close
                ' For example, LastRate 105 against Close 100 gives (105 - 100) / 100 * 100 = 5.
                Change = (Change / Close) * 100
            End If


            ' A change of exactly 0 takes the red branch, the same as a fall.
            If Change > 0 Then

                LblLastRate.BackColor = Color.Green
                LblLastRate.ForeColor = System.Drawing.Color.White

                LblLastRate.Text = CStr(LastQty) & "@ Rs" & Format(LastRate, ouput) & " at " & dtTime & ", %:" & Format(Change, ouput)
            Else

                LblLastRate.BackColor = Color.Red
                LblLastRate.ForeColor = System.Drawing.Color.White

                LblLastRate.Text = CStr(LastQty) & "@ Rs" & Format(LastRate, IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00")) & " at " & dtTime & ", %:" & Format(Change, IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))

            End If
            lblChangeP.Text = Format(Change, ouput)


            lblopen.Text = Format(Open, ouput)
            lblHigh.Text = Format(Heigh, ouput)

            ' Quantity is a whole number, so no decimals are shown.
            lblTotalQty.Text = Format(TotalQty, "#,##0")
            lblpClose.Text = Format(Close, ouput)
            lbllow.Text = Format(Low, ouput)
            lblatp.Text = Format(AvgRate, ouput)
            ' And binds tighter than OrElse, so this matches M in any segment, or N with X.
            If Exch = "M" OrElse Exch = "N" And ExchType = "X" Then

                ' This key is exchange, type and then code (for example "MD12345"), a different
                ' order from the broadcast cache key above.
                sScripKey = CStr(Exch) & ExchType & CStr(iScripCode)
                If g_ScripInHash.ContainsKey(sScripKey) = True Then
                    ctrScripMasterHashTbl = g_ScripInHash.Item(sScripKey)
                    If CStr(Exch) = "M" Then
                        ' M value is average rate × price ratio × quantity × lot × general ratio ÷
                        ' 1000, shown with a K suffix. For example, 200 × 1 × 10 × 100 × 1 ÷ 1000
                        ' gives "200.0000K".
                        lblvalue.Text = Format(AvgRate * (ctrScripMasterHashTbl.PriceNumerator / ctrScripMasterHashTbl.PriceDenominator) * TotalQty * ctrScripMasterHashTbl.MktLot * (ctrScripMasterHashTbl.GeneralNumerator / ctrScripMasterHashTbl.GeneralDenumerator) / 1000, "#0.0000") & "K"
                    ElseIf CStr(Exch) = "N" And ExchType = "X" Then
                        ' N with X uses the price ratio and lot but not the general ratio, divides
                        ' by 100000, and adds no suffix.
                        lblvalue.Text = Format(AvgRate * (ctrScripMasterHashTbl.PriceNumerator / ctrScripMasterHashTbl.PriceDenominator) * TotalQty * ctrScripMasterHashTbl.MktLot / 100000, "#0.00")
                    End If
                Else
                    ' Without a scrip master entry, the value falls back to quantity × average
                    ' rate ÷ 1000 with a K suffix, as for other segments.
                    lblvalue.Text = Format(CDbl(TotalQty) * AvgRate / 1000, ouput) & " K"
                End If
            Else
                lblvalue.Text = Format(CDbl(TotalQty) * AvgRate / 1000, ouput) & " K"

            End If


            ' Pivot colours are refreshed on every quote, because SetResistance only writes the
            ' level values.
            checkResistanceWithLastRate(LastRate, CStr(Exch), CStr(ExchType))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Uses the same segment test as SegmentLayout, so labels in a hidden pivot panel are left
    ''' alone. Each level turns the darker shade when the last rate is at or above it and it is not
    ''' 0. For example, R1 "250.00" with a last rate of 251 goes darker. Label text is parsed back
    ''' with CDbl, so it must stay numeric.
    ''' </summary>
    Public Sub checkResistanceWithLastRate(ByVal lastRate As Double, ByVal sExch As String, ByVal sExchType As String)
        Try
            If (sExch = "N" Or sExch = "B") And (sExchType = "C") Or (sExch = "M" And sExchType = "D") Or (sExch = "N" And sExchType = "X") Then
                If (lastRate >= CDbl(lblResistanceVal2.Text) And CDbl(lblResistanceVal2.Text) <> 0) Then
                    lblResistanceVal2.BackColor = ColorTranslator.FromHtml("#008001")
                    lblResistanceVal2.ForeColor = System.Drawing.Color.White
                Else
                    lblResistanceVal2.BackColor = ColorTranslator.FromHtml("#00BF00")
                    lblResistanceVal2.ForeColor = System.Drawing.Color.White
                End If
                If (lastRate >= CDbl(lblResistanceVal1.Text) And CDbl(lblResistanceVal1.Text) <> 0) Then
                    lblResistanceVal1.BackColor = ColorTranslator.FromHtml("#008001")
                    lblResistanceVal1.ForeColor = System.Drawing.Color.White
                Else
                    lblResistanceVal1.BackColor = ColorTranslator.FromHtml("#00BF00")
                    lblResistanceVal1.ForeColor = System.Drawing.Color.White
                End If
                ' Support labels change only their background colour. Their text colour is left as
                ' it is.
                If (lastRate >= CDbl(lblSupportVal1.Text) And CDbl(lblSupportVal1.Text) <> 0) Then
                    lblSupportVal1.BackColor = ColorTranslator.FromHtml("#de0000")
                Else
                    lblSupportVal1.BackColor = ColorTranslator.FromHtml("#fd3030")
                End If
                If (lastRate >= CDbl(lblSupportVal2.Text) And CDbl(lblSupportVal2.Text) <> 0) Then
                    lblSupportVal2.BackColor = ColorTranslator.FromHtml("#de0000")
                Else
                    lblSupportVal2.BackColor = ColorTranslator.FromHtml("#fd3030")
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Takes a pipe-separated detail record whose fourth-, third- and second-to-last fields must
    ''' equal the shown exchange, type and code. For example, "...|N|C|2885|x" matches N cash scrip
    ''' 2885. A record with fewer than four fields throws on the negative index, and the exception
    ''' is logged.
    ''' </summary>
    Public Sub SetScripDetailInfoEquity(ByVal sData As String)
        Try
            Dim spData() As String
            If sData.Trim = "" Then Exit Sub
            spData = Split(sData, "|")
            If spData(spData.GetUpperBound(0) - 3) <> Exchange Or spData(spData.GetUpperBound(0) - 2) <> ExchType Or spData(spData.GetUpperBound(0) - 1) <> TokenNo Then
                Exit Sub
            End If

            If spData.GetUpperBound(0) >= 0 Then
                lbldpr.Text = spData(2)

                ' U is tested before M, so an M scrip in segment U reads fields 9 and 11 and keeps
                ' the price band from field 2.
                If ExchType.ToUpper = "U" Then
                    lbl52h.Text = Format(CDbl(spData(9)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                    lbl52l.Text = Format(CDbl(spData(11)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                ElseIf Exchange.ToUpper = "M" Then

                    ' For M, field 3 replaces the price band from field 2 written above, and the
                    ' yearly high and low come from fields 20 and 21.
                    lbldpr.Text = spData(3)
                    lbl52h.Text = Format(CDbl(spData(20)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                    lbl52l.Text = Format(CDbl(spData(21)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                Else
                    ' Other segments read the high from field 7 and the low from field 9.
                    lbl52h.Text = Format(CDbl(spData(7)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                    lbl52l.Text = Format(CDbl(spData(9)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub uSetDPR(ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                                 ByVal p_ScripCode As Int64, ByVal p_UpperLimit As UInt32, _
                                 ByVal p_LowerLimit As UInt32)
    Public Sub SetDPR(ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                                 ByVal p_ScripCode As Int64, ByVal p_UpperLimit As UInt32, _
                                 ByVal p_LowerLimit As UInt32)

        Try

            Dim uSD As uSetDPR = AddressOf Me.SetDPR_NonInvoke

            Me.Invoke(uSD, New Object() {p_Exch, _
                                         p_ExchType, _
                                         p_ScripCode, _
                                         p_UpperLimit, _
                                         p_LowerLimit})


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub SetDPR_NonInvoke(ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                           ByVal p_ScripCode As Int64, ByVal p_UpperLimit As UInt32, _
                           ByVal p_LowerLimit As UInt32)
        Try
            ' And does not short-circuit, so CDbl(TokenNo) runs even when the exchange differs. A
            ' non-numeric code throws here, and the exception is logged.
            If Exchange = p_Exch And _
             ExchType = p_ExchType And _
              CDbl(TokenNo) = p_ScripCode Then

                Dim strFormat As String
                Dim iPriceDivisor As Int16
                ' Limits arrive as integers scaled by 100, or by 10000 for M with U. For example,
                ' 12345 and 13580 over 100 give "123.45-135.80". Other exchanges' U scrips use 100
                ' here even though the quote labels show four decimals.
                If p_ExchType = "U" And p_Exch = "M" Then
                    strFormat = "#,##0.0000"
                    iPriceDivisor = 10000
                Else
                    strFormat = "#,##0.00"
                    iPriceDivisor = 100
                End If
                lbldpr.Text = Format(p_LowerLimit / iPriceDivisor, strFormat) & "-" & Format(p_UpperLimit / iPriceDivisor, strFormat)

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub uSet52WeekHighLow(ByVal p_Is52WeekHeigh As Boolean, ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                                 ByVal p_ScripCode As Int64, ByVal p_Rate As Double)
    Public Sub Set52WeekHighLow(ByVal p_Is52WeekHeigh As Boolean, ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                                 ByVal p_ScripCode As Int64, ByVal p_Rate As Double)

        Try

            Dim uSD As uSet52WeekHighLow = AddressOf Me.Set52WeekHighLow_NonInvoke

            Me.Invoke(uSD, New Object() {p_Is52WeekHeigh, p_Exch, _
                                         p_ExchType, p_ScripCode, p_Rate})


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub Set52WeekHighLow_NonInvoke(ByVal p_Is52WeekHeigh As Boolean, ByVal p_Exch As Char, ByVal p_ExchType As Char, _
                           ByVal p_ScripCode As Int64, ByVal p_Rate As Double)
        Try
            ' Same scrip filter as SetDPR_NonInvoke. A rate for any other scrip is ignored.
            If Exchange = p_Exch And _
             ExchType = p_ExchType And _
              CDbl(TokenNo) = p_ScripCode Then

                ' The flag picks the label: True writes the high, False writes the low.
                If p_Is52WeekHeigh = True Then
                    lbl52h.Text = Format(p_Rate, IIf(CStr(p_ExchType) = "U", "#,##0.0000", "#,##0.00"))
                ElseIf p_Is52WeekHeigh = False Then
                    lbl52l.Text = Format(p_Rate, IIf(CStr(p_ExchType) = "U", "#,##0.0000", "#,##0.00"))
                End If

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the equity version, no exchange, type or code check is made, so the record is applied
    ''' to whatever scrip is shown.
    ''' </summary>
    Public Sub SetScripDetailInfoCommodity(ByVal sData As String)
        Try
            Dim spData() As String
            If sData.Trim = "" Then Exit Sub
            spData = Split(sData, "|")

            If spData.GetUpperBound(0) >= 0 Then
                ' Field 3 is padded with as many spaces as field 17 has characters. Both fields
                ' are read before the label is set, so a record of fewer than 18 fields changes
                ' nothing.
                lbldpr.Text = spData(3) & Space(spData(17).Length)
                ' The high and low come from fields 20 and 21. A record of 18 to 21 fields updates
                ' the band and then throws here.
                lbl52h.Text = Format(CDbl(spData(20)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
                lbl52l.Text = Format(CDbl(spData(21)), IIf(ExchType.ToString.ToUpper = "U", "#,##0.0000", "#,##0.00"))
            End If


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub



    Private Sub pctExpend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctExpend.Click
        Try

            ' Toggled first, so every branch below lays out the new state and the tooltip follows
            ' it.
            ISExtended = Not (ISExtended)



            ' The depth control is hidden while the layout changes, and DoEvents lets the hidden
            ' state paint. The Finally block shows it again even after an error.
            MarketDepth.Visible = False
            Application.DoEvents()

            If ISExtended = True Then
                Splitter.Dock = DockStyle.None
                Me.Splitter.IsSplitterFixed = False

                ' These are the segments whose pivot panel is shown, the same set as in
                ' SegmentLayout, but this path uses 720 wide rather than 715.
                If ((Exchange = "B" OrElse Exchange = "N") AndAlso ExchType = "C") OrElse (Exchange = "M" AndAlso ExchType = "D") OrElse (Exchange = "N" AndAlso ExchType = "X") Then
                    Me.Width = 720
                    ' With a width of 720, the divider lands at 720 - 400 = 320.
                    Me.Splitter.SplitterDistance = (Me.Width - 400)
                    Panel3.Visible = True
                    Me.Splitter.Size = New System.Drawing.Size(715, 147)
                    Me.pctExpend.BackgroundImage = HideUnhide.Images.Item(0)
                    Application.DoEvents()
                    Me.Splitter.Panel2Collapsed = False
                Else
                    ' Other segments get a 692 wide splitter inside a 540 wide form, undocked,
                    ' with the divider at 310, matching MarketDepthSize's extended layout.
                    Me.Width = 540
                    Panel3.Visible = False
                    Me.Splitter.Size = New System.Drawing.Size(692, 147)

                    Me.Splitter.SplitterDistance = 310
                    Me.pctExpend.BackgroundImage = HideUnhide.Images.Item(0)
                    Application.DoEvents()
                    Me.Splitter.Panel2Collapsed = False
                End If
            Else
                ' Collapsing docks and fixes the splitter again, at 400 - 10 = 390 wide.
                Me.Width = 400
                Me.Splitter.Dock = DockStyle.Fill
                Me.Splitter.IsSplitterFixed = True
                Me.pctExpend.BackgroundImage = HideUnhide.Images.Item(1)
                Me.Splitter.Width = (Me.Width - 10)
                Application.DoEvents()

                Me.Splitter.Panel2Collapsed = True
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        Finally
            Application.DoEvents()
            MarketDepth.Visible = True
        End Try
    End Sub
    Public Sub SetResistance(ds As Data.DataSet, ByVal iScripCode As Integer)
        Try
            ' Only the first row is used, and an empty table leaves the previous levels. Values
            ' always show two decimals, even for segment U. The answer comes to both depth windows
            ' with the code of the scrip asked, so only one showing that scrip, and of a segment
            ' asked (only B or N cash are), takes it.
            If ds.Tables(0).Rows.Count > 0 And (m_sExch = "B" Or m_sExch = "N") And m_sExchType = "C" And sTokenNo = CStr(iScripCode) Then
                lblResistanceVal1.Text = Format(CDbl(ds.Tables(0).Rows(0).Item("R1")), "#,##0.00")
                lblResistanceVal2.Text = Format(CDbl(ds.Tables(0).Rows(0).Item("R2")), "#,##0.00")

                lblSupportVal1.Text = Format(CDbl(ds.Tables(0).Rows(0).Item("S1")), "#,##0.00")
                lblSupportVal2.Text = Format(CDbl(ds.Tables(0).Rows(0).Item("S2")), "#,##0.00")

                lblPivotVal.Text = Format(CDbl(ds.Tables(0).Rows(0).Item("PivotPoint")), "#,##0.00")

            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub pctExpend_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pctExpend.MouseHover
        Try
            ' Zero delays make the tooltip appear at once while the pointer rests on the expander.
            Me.ToolTip1.AutomaticDelay = 0
            Me.ToolTip1.InitialDelay = 0
            Me.ToolTip1.UseFading = True
            If Me.ISExtended = False Then
                Me.ToolTip1.SetToolTip(Me.pctExpend, "View Scrip Details")
            Else
                Me.ToolTip1.SetToolTip(Me.pctExpend, "Hide Scrip Details")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cUpdateLastTime(ByVal pLastUp As DateTime)

    ''' <summary>
    ''' Always marshals with Invoke, so the caller waits for the UI thread to finish.
    ''' </summary>
    Public Sub UpdateLastTime(ByVal pLastUp As DateTime)
        Try
            Dim cUL As cUpdateLastTime = AddressOf Me.UpdateLastTime_NotInvoke
            Me.Invoke(cUL, New Object() {pLastUp})

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub UpdateLastTime_NotInvoke(ByVal pLastUp As DateTime)
        Try
            ' The DateTime is converted to text in the current culture's general date and time
            ' format.
            lblLastUT.Text = pLastUp
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Delegate Sub cbPopulateFnoLabels(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)

    ''' <summary>
    ''' Unlike the other entry points, this one re-enters itself through Invoke only when called off
    ''' the UI thread, and otherwise runs directly.
    ''' </summary>
    Public Sub PopulateDataFNO(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        Try
            If Me.InvokeRequired Then
                Dim p As New cbPopulateFnoLabels(AddressOf PopulateDataFNO)
                Me.Invoke(p, New Object() {OI})

            Else

                ' Open interest for any scrip other than the shown one is ignored.
                If OI.Token = Me.sTokenNo Then
                    ' Zero is written as 0, and any other value is shown as received.
                    If OI.OpenInterest <> 0 Then
                        Me.lbl_open_interest.Text = OI.OpenInterest
                    Else
                        Me.lbl_open_interest.Text = 0
                    End If

                End If
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

End Class
