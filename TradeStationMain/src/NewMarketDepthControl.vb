' Shows a five-level market depth ladder for one scrip, with bids on the left (order count,
' quantity, rate) and asks mirrored on the right (rate, quantity, order count), header labels
' above and total bid and offer quantity labels below. On Load the colour properties are applied
' and every label is built into lblMD. BestBid_OI_Req needs Exchange, ExchType and TokenNo to be
' set already; it fills the grid from a cached broadcast record when one exists and then sends a
' depth request. Bid/offer records go through PopulateDataCash or PopulateDataCash_VSAT, which
' scale prices and lay them out as a 5x6 string table for PopulateLabelsData. PopulateLabelsData
' and the three-argument PopulateOtherLabels re-invoke themselves on the UI thread when called
' from another thread. Option Strict Off lets numeric record fields go straight into String arrays
' and Asc results into request fields.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports Functions

Public Class NewMarketDepthControl
    ''' <summary>
    ''' Holds every label the control creates, reached only through the constants below. Indices
    ''' 0-35 form the 6x6 depth grid, with row r and column c at r*6+c and row 0 holding the column
    ''' captions. Indices 36-37 are the bid and ask headers, and 38-39 are the total-quantity
    ''' footers.
    ''' </summary>
    Private lblMD(41) As Label

    ''' <summary>
    ''' Each grid row takes six consecutive indices in the order bid count, bid qty, bid rate, ask
    ''' rate, ask qty, ask count, so the ask side mirrors the bid side around the centre. Row n
    ''' starts at n*6: for example, cLBLBIDNO3 = 18 and cLBLASKNO3 = 23.
    ''' </summary>
    Private Const cLBLBIDNO0 = 0
    Private Const cLBLBIDQTY0 = cLBLBIDNO0 + 1
    Private Const cLBLBIDRT0 = cLBLBIDNO0 + 2
    Private Const cLBLASKRT0 = cLBLBIDNO0 + 3
    Private Const cLBLASKQTY0 = cLBLBIDNO0 + 4
    Private Const cLBLASKNO0 = cLBLBIDNO0 + 5

    Private Const cLBLBIDNO1 = cLBLBIDNO0 + 6
    Private Const cLBLBIDQTY1 = cLBLBIDNO1 + 1
    Private Const cLBLBIDRT1 = cLBLBIDNO1 + 2
    Private Const cLBLASKRT1 = cLBLBIDNO1 + 3
    Private Const cLBLASKQTY1 = cLBLBIDNO1 + 4
    Private Const cLBLASKNO1 = cLBLBIDNO1 + 5

    Private Const cLBLBIDNO2 = cLBLBIDNO1 + 6
    Private Const cLBLBIDQTY2 = cLBLBIDNO2 + 1
    Private Const cLBLBIDRT2 = cLBLBIDNO2 + 2
    Private Const cLBLASKRT2 = cLBLBIDNO2 + 3
    Private Const cLBLASKQTY2 = cLBLBIDNO2 + 4
    Private Const cLBLASKNO2 = cLBLBIDNO2 + 5

    Private Const cLBLBIDNO3 = cLBLBIDNO2 + 6
    Private Const cLBLBIDQTY3 = cLBLBIDNO3 + 1
    Private Const cLBLBIDRT3 = cLBLBIDNO3 + 2
    Private Const cLBLASKRT3 = cLBLBIDNO3 + 3
    Private Const cLBLASKQTY3 = cLBLBIDNO3 + 4
    Private Const cLBLASKNO3 = cLBLBIDNO3 + 5

    Private Const cLBLBIDNO4 = cLBLBIDNO3 + 6
    Private Const cLBLBIDQTY4 = cLBLBIDNO4 + 1
    Private Const cLBLBIDRT4 = cLBLBIDNO4 + 2
    Private Const cLBLASKRT4 = cLBLBIDNO4 + 3
    Private Const cLBLASKQTY4 = cLBLBIDNO4 + 4
    Private Const cLBLASKNO4 = cLBLBIDNO4 + 5


    Private Const cLBLBIDNO5 = cLBLBIDNO4 + 6
    Private Const cLBLBIDQTY5 = cLBLBIDNO5 + 1
    Private Const cLBLBIDRT5 = cLBLBIDNO5 + 2
    Private Const cLBLASKRT5 = cLBLBIDNO5 + 3
    Private Const cLBLASKQTY5 = cLBLBIDNO5 + 4
    Private Const cLBLASKNO5 = cLBLBIDNO5 + 5

    ''' <summary>
    ''' Header and footer labels come after the grid: cLBLBIDHDR = 36, cLBLASKHDR = 37, cLBLTBQ = 38
    ''' and cLBLTAQ = 39, all within lblMD's upper bound of 41.
    ''' </summary>
    Private Const cLBLBIDHDR = cLBLBIDNO5 + 6
    Private Const cLBLASKHDR = cLBLBIDHDR + 1

    Private Const cLBLTBQ = cLBLBIDHDR + 2
    Private Const cLBLTAQ = cLBLTBQ + 1

    Private m_sExch As String
    Private sSymbol As String


    ''' <summary>
    ''' The token is kept as a Double. It is converted with CInt for the request, and it is
    ''' concatenated as text when building the cache key in BestBid_OI_Req.
    ''' </summary>
    Private sTokenNo As Double

    Private m_sExchType As String

    Private FHeader As Font = New Font("verdana", 9, FontStyle.Bold)
    ''' <summary>
    ''' cLBLASKRT5 evaluates to 33 (30 + 3), so all four default back colours are opaque RGB(33, 33,
    ''' 33). Renumbering the grid constants would change these colours as well.
    ''' </summary>
    Private c_BidHeaderBackColor As Color = Color.FromArgb(255, cLBLASKRT5, cLBLASKRT5, cLBLASKRT5)
    Private c_BidHeaderForeColor As Color = Color.FromArgb(255, 254, 198, 153)
    Private c_BidDetailsBackColor As Color = Color.FromArgb(255, cLBLASKRT5, cLBLASKRT5, cLBLASKRT5)
    Private c_BidDetailForeColor As Color = Color.Green
    Private c_AskHeadeBackColor As Color = Color.FromArgb(255, cLBLASKRT5, cLBLASKRT5, cLBLASKRT5)
    Private c_AskHeaderForeColor As Color = Color.FromArgb(255, 171, 252, 163)
    Private c_AskDetailsBackColor As Color = Color.FromArgb(255, cLBLASKRT5, cLBLASKRT5, cLBLASKRT5)
    Private c_AskDetailForeColor As Color = Color.Red
    Private nFontSize As Short = 9

    Public Property FontSize As Short
        Get
            Return nFontSize
        End Get
        Set(value As Short)
            nFontSize = value
        End Set
    End Property

    Public Property Exchange As String
        Get
            Return m_sExch
        End Get
        Set(value As String)
            m_sExch = value
        End Set
    End Property

    Public Property Symbol As String
        Get
            Return (sSymbol)
        End Get
        Set(value As String)
            sSymbol = value
        End Set
    End Property

    Public Property TokenNo As Double
        Get
            Return sTokenNo
        End Get
        Set(value As Double)
            sTokenNo = value
        End Set
    End Property

    ''' <summary>
    ''' Setting ExchType also retitles the control from the current Exchange and Symbol, so those
    ''' two must be set first. A later change to either does not update the title until ExchType is
    ''' set again.
    ''' </summary>
    Public Property ExchType As String
        Get
            Return m_sExchType
        End Get
        Set(value As String)
            m_sExchType = value

            ' Branches are tried in order and the first match wins. Exchange "N" with type "D"
            ' gives the NSE title, "M" with "U" gives MCX-SX, and any type with Exchange "B" gives
            ' BSE even when the type is "P". A combination that matches no branch leaves the title
            ' unchanged.
            If m_sExch = "N" And (m_sExchType = "C" Or m_sExchType = "D" Or m_sExchType = "U") Then
                Me.Text = "NSE :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "B" Then
                Me.Text = "BSE :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "M" And m_sExchType = "D" Then
                Me.Text = "MCX :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "M" And m_sExchType = "U" Then
                Me.Text = "MCX-SX :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "N" And m_sExchType = "X" Then
                Me.Text = "NCDEX :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExch = "N" And m_sExchType = "S" Then
                Me.Text = "NSEL :: " & sSymbol & " :: Market Depth"
            ElseIf m_sExchType = "P" Then
                Me.Text = "SPREAD :: " & sSymbol & " :: Market Depth"
            End If
        End Set
    End Property

    ''' <summary>
    ''' Font and colour properties are read only while labels are created in Load, CreateHeader,
    ''' CreateFooter and LoadLabels. Setting them after the control has loaded does not restyle
    ''' labels already shown.
    ''' </summary>
    Public Property HeaderFont As Font
        Get
            Return FHeader
        End Get
        Set(ByVal value As Font)
            FHeader = value
        End Set
    End Property

    Public Property BidHeaderBackColor As Color
        Get
            Return c_BidHeaderBackColor
        End Get
        Set(ByVal value As Color)
            c_BidHeaderBackColor = value
        End Set
    End Property

    Public Property BidHeaderForeColor As Color
        Get
            Return c_BidHeaderForeColor
        End Get
        Set(ByVal value As Color)
            c_BidHeaderForeColor = value
        End Set
    End Property

    Public Property AskHeaderBackColor As Color
        Get
            Return c_AskHeadeBackColor
        End Get
        Set(ByVal value As Color)
            c_AskHeadeBackColor = value
        End Set
    End Property

    Public Property AskHeaderForeColor As Color
        Get
            Return c_AskHeaderForeColor
        End Get
        Set(ByVal value As Color)
            c_AskHeaderForeColor = value
        End Set
    End Property

    Public Property BidDetailBackColor As Color
        Get
            Return c_BidDetailsBackColor
        End Get
        Set(ByVal value As Color)
            c_BidDetailsBackColor = value
        End Set
    End Property

    Public Property BidDetailForeColor As Color
        Get
            Return c_BidDetailForeColor
        End Get
        Set(ByVal value As Color)
            c_BidDetailForeColor = value
        End Set
    End Property

    Public Property AskDetailBackColor As Color
        Get
            Return c_AskDetailsBackColor
        End Get
        Set(ByVal value As Color)
            c_AskDetailsBackColor = value
        End Set
    End Property

    Public Property AskDetailForeColor As Color
        Get
            Return c_AskDetailForeColor
        End Get
        Set(ByVal value As Color)
            c_AskDetailForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Asks for a depth snapshot of the current scrip. Exchange must be non-empty and ExchType must
    ''' be one character, because only the first character of Exchange and Asc(ExchType) are sent.
    ''' An empty value throws inside the Try and is only logged.
    ''' </summary>
    Sub BestBid_OI_Req()
        Try
            Dim ScripWiseMBO As Custom.RequestMBPInfo
            Dim arMbp() As Byte
            Call RequestForSingleScripDetail(sTokenNo, Exchange.Substring(0, 1), ExchType)

            ScripWiseMBO.MsgHeader.MsgCd = Custom.MessageCodes.Request_MBP_Information
            ' The length field carries the marshalled size of the request record itself, taken
            ' before the record is turned into bytes.
            ScripWiseMBO.MsgHeader.MsgLen = Marshal.SizeOf(ScripWiseMBO)
            ScripWiseMBO.ScripCode = CInt(sTokenNo)
            ScripWiseMBO.Exch = Asc(Exchange.Substring(0, 1))
            ScripWiseMBO.ExchType = Asc(ExchType)

            arMbp = MyFunc.BuildByteArr(arMbp, ScripWiseMBO)
            ' The cache key is exchange letter, type letter and token text, e.g. "N", "C", 22
            ' gives "NC22". When a match exists, cached depth is drawn at once, before the fresh
            ' request below goes out.
            If g_arBcastBidOffScripData1.ContainsKey(Exchange.Substring(0, 1) & ExchType & sTokenNo) Then
                Dim BCast_BidOffer As New MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
                BCast_BidOffer = g_arBcastBidOffScripData1(Exchange.Substring(0, 1) & ExchType & sTokenNo)
                PopulateDataCash(BCast_BidOffer)

            End If

            Call SendMarketDepthReq(Exchange.Substring(0, 1), ExchType, CInt(sTokenNo), arMbp)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Builds the header and footer labels first, then the 36 grid labels. The table is hidden
    ''' while the grid labels are added and shown again once every cell exists.
    ''' </summary>
    Private Sub LoadLabels()
        Try
            Dim k As Short

            CreateHeader()
            CreateFooter()

            TblMarketDepth.Visible = False

            ' TableLayoutPanel's Add takes (control, column, row), so the inner Rows counter is
            ' really the column. k therefore runs across a row, ending as row*6+column, which is
            ' the layout the constants assume.
            For Cols As Short = 0 To 5
                For Rows As Short = 0 To 5
                    lblMD(k) = New Label
                    TblMarketDepth.Controls.Add(lblMD(k), Rows, Cols)
                    lblMD(k).Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
                    lblMD(k).TextAlign = System.Drawing.ContentAlignment.MiddleCenter


                    lblMD(k).BackColor = Color.Transparent
                    ' The first three cells of each row are bid cells and get the bid colour, and
                    ' the other three get the ask colour. For example, k = 20 (row 3, 18..20) is
                    ' bid and k = 21 is ask. Row 0 captions are coloured the same way.
                    If (k >= 0 And k <= 2 Or k >= cLBLBIDNO1 And k <= cLBLBIDRT1 Or k >= cLBLBIDNO2 And k <= cLBLBIDRT2 Or k >= cLBLBIDNO3 And k <= cLBLBIDRT3 Or k >= cLBLBIDNO4 And k <= cLBLBIDRT4 Or k >= cLBLBIDNO5 And k <= cLBLBIDRT5) Then
                        lblMD(k).ForeColor = BidDetailForeColor
                    Else
                        lblMD(k).ForeColor = AskDetailForeColor
                    End If
                    k = k + 1
                Next
            Next

            TblMarketDepth.Visible = True
            ' Row 0 holds the column captions, placed mirror-wise: "#" sits at both outer edges
            ' and "Rate" sits in the two centre cells (indices 2 and 3).
            lblMD(cLBLBIDNO0).Text = "#"
            lblMD(cLBLBIDQTY0).Text = "Qty"
            lblMD(cLBLBIDRT0).Text = "Rate"



            lblMD(cLBLASKNO0).Text = "#"
            lblMD(cLBLASKQTY0).Text = "Qty"
            lblMD(cLBLASKRT0).Text = "Rate"

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Places the bid header in column 0 and the ask header in column 1 of TbHeader, styled with
    ''' the header font and the header colour properties.
    ''' </summary>
    Private Sub CreateHeader()
        Try
            lblMD(cLBLBIDHDR) = New Label
            lblMD(cLBLASKHDR) = New Label
            lblMD(cLBLBIDHDR).Font = HeaderFont
            lblMD(cLBLBIDHDR).BackColor = BidHeaderBackColor
            lblMD(cLBLBIDHDR).ForeColor = BidHeaderForeColor
            lblMD(cLBLASKHDR).Font = HeaderFont
            lblMD(cLBLASKHDR).BackColor = AskHeaderBackColor
            lblMD(cLBLASKHDR).ForeColor = AskHeaderForeColor
            TbHeader.Controls.Add(lblMD(cLBLBIDHDR), 0, 0)
            TbHeader.Controls.Add(lblMD(cLBLASKHDR), 1, 0)
            TbHeader.BackColor = BidHeaderBackColor
            lblMD(cLBLBIDHDR).Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
            lblMD(cLBLBIDHDR).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            lblMD(cLBLASKHDR).Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
            lblMD(cLBLASKHDR).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            lblMD(cLBLBIDHDR).Text = "Best 5 BIDS"
            lblMD(cLBLASKHDR).Text = "Best 5 ASKS"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the two total-quantity labels in columns 0 and 1 of TbFooter. Their placeholder text is
    ''' replaced by the populate methods, which append the formatted totals.
    ''' </summary>
    Private Sub CreateFooter()
        Try

            lblMD(cLBLTBQ) = New Label
            lblMD(cLBLTBQ).BackColor = BidHeaderBackColor
            lblMD(cLBLTBQ).ForeColor = BidHeaderForeColor
            lblMD(cLBLTBQ).Font = HeaderFont
            TbFooter.Controls.Add(lblMD(cLBLTBQ), 0, 0)
            lblMD(cLBLTBQ).Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
            lblMD(cLBLTBQ).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            lblMD(cLBLTBQ).Text = "Total Qty"


            lblMD(cLBLTAQ) = New Label
            lblMD(cLBLTAQ).BackColor = AskHeaderBackColor
            lblMD(cLBLTAQ).ForeColor = AskHeaderForeColor
            TbFooter.Controls.Add(lblMD(cLBLTAQ), 1, 0)
            lblMD(cLBLTAQ).Font = HeaderFont
            lblMD(cLBLTAQ).Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
            lblMD(cLBLTAQ).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            lblMD(cLBLTAQ).Text = "Total Qty"
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Table back colours are applied before LoadLabels builds the labels, so only properties set
    ''' before Load affect the first display.
    ''' </summary>
    Private Sub MarketDeptheControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            TblMarketDepth.BackColor = BidDetailBackColor
            TbHeader.BackColor = BidHeaderBackColor
            TbFooter.BackColor = BidHeaderBackColor
            LoadLabels()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub uPopulateOtherLabels(iScripCode As UInteger, Exch As Char, ExchType As Char)
    ''' <summary>
    ''' Updates only the footer totals from the broadcast record cached in alBCastdata1. When called
    ''' off the UI thread, it re-invokes itself through Invoke with the same arguments.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, ByVal Exch As Char, ByVal ExchType As Char)
        Try

            Dim postedata As BcastData
            If Me.InvokeRequired Then
                Dim cbDelegate As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(cbDelegate, New Object() {iScripCode, Exch, ExchType})
            Else
                ' The key here puts the scrip code first, e.g. 22, "N", "C" gives "22NC", unlike
                ' the exchange-first key used in BestBid_OI_Req. When no record exists, the
                ' footers are left as they are.
                If alBCastdata1.ContainsKey(iScripCode & Exch & ExchType) Then
                    postedata = alBCastdata1(iScripCode & Exch & ExchType)
                    Dim per As Double = (postedata.LastRate - postedata.Close) / (postedata.Close)

                    ' "#,##0" groups thousands with no decimals: 1234567 becomes "1,234,567".
                    lblMD(cLBLTBQ).Text = "Total Qty :" & Format(postedata.TotalBidQty, "#,##0")
                    lblMD(cLBLTAQ).Text = "Total Qty :" & Format(postedata.TotalOffQty, "#,##0")

                End If
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Only TotalBidQty and TotalOffQty are used. This overload does not marshal to the UI thread,
    ''' so callers must already be on it.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInteger, ByVal sSymbol As String, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long)
        Try

            lblMD(cLBLTBQ).Text = "Total Qty: " & Format(TotalBidQty, "#,##0")
            lblMD(cLBLTAQ).Text = "Total Qty: " & Format(TotalOffQty, "#,##0")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps one depth row of up to six strings into a 1x6 table. Data with more than six entries
    ''' throws and is only logged. Because NewData has one row, PopulateLabelsData fills grid row 1
    ''' and shows zero placeholders in rows 2-5.
    ''' </summary>
    Public Sub PopulateData(ByVal Data() As String, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)
        Dim NewData(0, 5) As String
        Try
            For i As Integer = 0 To Data.GetUpperBound(0)
                NewData(0, i) = Data(i)
            Next
            PopulateLabelsData(NewData, lTotalBidQty, lTotalOffQty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Converts a bid/offer record into display strings and the two totals, and hands them to
    ''' PopulateLabelsData. Unlike PopulateDataCash, it does not check RecordBuffer for Nothing.
    ''' </summary>
    Public Sub PopulateDataCash_VSAT(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer_New)

        Dim NewData(4, 5) As String
        Try
            Dim lFactor As Long
            Dim sFormat As String = "##0.00"
            ' Chooses the price divisor and display precision by exchange and segment: M/U and B/U
            ' divide by 10000 and N/U by 10000000, each with four decimals. Everything else
            ' divides by 100 with two decimals. For example, a price of 123450 under the default
            ' gives "1234.50".
            If Chr(BidOf.Exch) = "M" And Chr(BidOf.ExchType) = "U" Then
                lFactor = 10000
                sFormat = "##0.0000"
            ElseIf Chr(BidOf.Exch) = "N" And Chr(BidOf.ExchType) = "U" Then
                lFactor = 10000000
                sFormat = "##0.0000"
            ElseIf Chr(BidOf.Exch) = "B" And Chr(BidOf.ExchType) = "U" Then
                lFactor = 10000
                sFormat = "##0.0000"
            Else
                lFactor = 100
                sFormat = "##0.00"
            End If

            ' Entries 0-4 are bid levels and fill columns 0-2 of rows 0-4. Entries 5-9 are ask
            ' levels written mirror-wise into columns 5, 4 and 3 of the same rows: entry 7 lands
            ' in row 2. A buffer longer than ten entries throws and is only logged.
            For i = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If i <= 4 Then
                    NewData(i, 0) = BidOf.RecordBuffer(i).NumberOfOrders
                    NewData(i, 1) = BidOf.RecordBuffer(i).Quantity
                    NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / lFactor, sFormat)
                Else
                    NewData(i - 5, 5) = BidOf.RecordBuffer(i).NumberOfOrders
                    NewData(i - 5, 4) = BidOf.RecordBuffer(i).Quantity
                    NewData(i - 5, 3) = Format(BidOf.RecordBuffer(i).Price / lFactor, sFormat)
                End If
            Next
            PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Same layout and price scaling as PopulateDataCash_VSAT, for the other record type. When
    ''' RecordBuffer is Nothing, nothing is drawn and the totals are not updated.
    ''' </summary>
    Public Sub PopulateDataCash(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
        Dim NewData(4, 5) As String
        Try
            Dim lFactor As Long
            Dim sFormat As String = "##0.00"
            If BidOf.RecordBuffer IsNot Nothing Then
                If Chr(BidOf.Exch) = "M" And Chr(BidOf.ExchType) = "U" Then
                    lFactor = 10000
                    sFormat = "##0.0000"
                ElseIf Chr(BidOf.Exch) = "N" And Chr(BidOf.ExchType) = "U" Then
                    lFactor = 10000000
                    sFormat = "##0.0000"
                ElseIf Chr(BidOf.Exch) = "B" And Chr(BidOf.ExchType) = "U" Then
                    lFactor = 10000
                    sFormat = "##0.0000"
                Else
                    lFactor = 100
                    sFormat = "##0.00"
                End If

                For i = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                    If i <= 4 Then
                        NewData(i, 0) = BidOf.RecordBuffer(i).NumberOfOrders
                        NewData(i, 1) = BidOf.RecordBuffer(i).Quantity
                        NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / lFactor, sFormat)
                    Else
                        NewData(i - 5, 5) = BidOf.RecordBuffer(i).NumberOfOrders
                        NewData(i - 5, 4) = BidOf.RecordBuffer(i).Quantity
                        NewData(i - 5, 3) = Format(BidOf.RecordBuffer(i).Price / lFactor, sFormat)
                    End If
                Next
                PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The delegate signatures must match the methods they wrap, because Invoke passes the argument
    ''' array straight through to the same method on the UI thread.
    ''' </summary>
    Private Delegate Sub uPopulateLabelsData(ByVal aNewData(,) As String, lTotalBidQty As Long, lTotalOffQty As Long)
    Private Delegate Sub cbPopulateFnoLabels(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
    ''' <summary>
    ''' When called off the UI thread, it re-invokes itself on that thread through
    ''' cbPopulateFnoLabels.
    ''' </summary>
    Public Sub PopulateDataFNO(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        Dim NewData(4, 5) As String
        Try
            If Me.InvokeRequired Then
                Dim cbDelegate As New cbPopulateFnoLabels(AddressOf PopulateDataFNO)
                Me.Invoke(cbDelegate, New Object() {OI})
            Else

            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Writes a depth table into grid rows 1-5, leaving the row 0 captions untouched, and sets the
    ''' footer totals. NewData must have six columns, since every row reads j = 0..5.
    ''' </summary>
    Public Sub PopulateLabelsData(ByVal NewData(,) As String, lTotalBidQty As Long, lTotalOffQty As Long)
        Dim aDummyData(4, 5) As String
        Try

            If Me.InvokeRequired Then
                Dim cbDelegate As New uPopulateLabelsData(AddressOf PopulateLabelsData)
                Me.Invoke(cbDelegate, New Object() {NewData, lTotalBidQty, lTotalOffQty})
            Else
                ' The placeholders keep the same mirrored column order as live data, with zero
                ' counts and quantities and "0.00" rates.
                aDummyData = {{"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}}

                For i As Short = 0 To 4
                    For j As Short = 0 To 5
                        If NewData.GetUpperBound(0) >= i Then   'Here it checking for NewData array index because if it is less than i(loop counter) then it will throw an exeception so in this case default array will be used.

                            ' The + 6 skips the caption row. For example, table cell (0, 2) lands
                            ' at index 8 (cLBLBIDRT1), and cell (4, 5) lands at index 35
                            ' (cLBLASKNO5).
                            lblMD(i * 6 + j + 6).Text = NewData(i, j)
                        Else
                            lblMD(i * 6 + j + 6).Text = aDummyData(i, j)
                        End If

                    Next
                Next

                ' Totals use the same thousands grouping as the footers in PopulateOtherLabels,
                ' and they are set only after all grid cells are written.
                lblMD(cLBLTBQ).Text = "Total Qty: " & Format(lTotalBidQty, "#,##0")
                lblMD(cLBLTAQ).Text = "Total Qty: " & Format(lTotalOffQty, "#,##0")

            End If


        Catch ex As Exception
            ' On any failure the control is made visible before the error is logged, so cells
            ' already written stay on screen.
            Me.Visible = True
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
