' Shows a six-column "Best 5 bids / Best 5 asks" market-depth grid for one scrip, built from
' labels placed on Panel1. On Load, LoadLabels creates the labels, RePaintForm sizes the columns
' from the font size and positions them, and PopulateLabelsOnce writes the fixed captions.
' BestBid_OI_Req shows any cached bid/offer snapshot and then sends a depth request for the
' current exchange, exchange type and token. Incoming depth arrives through the PopulateData*
' methods, which turn prices into row/column text and pass it to PopulateLabelsData, which
' marshals onto the UI thread before writing the label texts.
Imports TradeStationMain.MCastTransmit
Imports TradeStationMain.BCastTransmit
Imports Custom
Imports System.Runtime.InteropServices
Imports Functions
Imports System.Net.Sockets
Imports System.Drawing.Drawing2D
Imports System.IO.MemoryStream
Public Class MarketDepthControl
    ''' <summary>
    ''' Labels are created only for indices 2 to 43, so entries 0 and 1 stay Nothing and must not be
    ''' addressed.
    ''' </summary>
    Dim lblMD(43) As Label

    ''' <summary>
    ''' Grid cells follow the rule index = row * 6 + column + 4. Row 0 holds the column captions and
    ''' rows 1 to 5 hold the depth levels. Columns 0 to 2 are bid orders, quantity and rate, and
    ''' columns 5 to 3 are the mirrored ask fields, so the two rates sit side by side in the middle.
    ''' For example, the ask quantity on row 3 is 3 * 6 + 4 + 4 = 26.
    ''' </summary>
    Const cLBLBIDHDR As Integer = 2
    Const cLBLASKHDR As Integer = 3
    Const cLBLBIDNO0 As Integer = 4
    Const cLBLBIDQTY0 As Integer = 5
    Const cLBLBIDRT0 As Integer = 6
    Const cLBLASKRT0 As Integer = 7
    Const cLBLASKQTY0 As Integer = 8
    Const cLBLASKNO0 As Integer = 9
    Const cLBLBIDNO1 As Integer = 10
    Const cLBLBIDQTY1 As Integer = 11
    Const cLBLBIDRT1 As Integer = 12
    Const cLBLASKRT1 As Integer = 13
    Const cLBLASKQTY1 As Integer = 14
    Const cLBLASKNO1 As Integer = 15
    Const cLBLBIDNO2 As Integer = 16
    Const cLBLBIDQTY2 As Integer = 17
    Const cLBLBIDRT2 As Integer = 18
    Const cLBLASKRT2 As Integer = 19
    Const cLBLASKQTY2 As Integer = 20
    Const cLBLASKNO2 As Integer = 21
    Const cLBLBIDNO3 As Integer = 22
    Const cLBLBIDQTY3 As Integer = 23
    Const cLBLBIDRT3 As Integer = 24
    Const cLBLASKRT3 As Integer = 25
    Const cLBLASKQTY3 As Integer = 26
    Const cLBLASKNO3 As Integer = 27
    Const cLBLBIDNO4 As Integer = 28
    Const cLBLBIDQTY4 As Integer = 29
    Const cLBLBIDRT4 As Integer = 30
    Const cLBLASKRT4 As Integer = 31
    Const cLBLASKQTY4 As Integer = 32
    Const cLBLASKNO4 As Integer = 33
    Const cLBLBIDNO5 As Integer = 34
    Const cLBLBIDQTY5 As Integer = 35
    Const cLBLBIDRT5 As Integer = 36
    Const cLBLASKRT5 As Integer = 37
    Const cLBLASKQTY5 As Integer = 38
    Const cLBLASKNO5 As Integer = 39
    ''' <summary>
    ''' Of the four total-quantity slots, only 40 (bid side) and 43 (ask side) are positioned and
    ''' written by this class.
    ''' </summary>
    Const cLBLTBQ0 As Integer = 40
    Const cLBLTBQ1 As Integer = 41
    Const cLBLTAQ0 As Integer = 42
    Const cLBLTAQ1 As Integer = 43
    ''' <summary>
    ''' Column widths are defined at a font size of 8 and scaled by nFontSize / 8 in RedefineSizes
    ''' and ApplyLblcolor. The last entry is recomputed so that it fills whatever remains of the
    ''' table width.
    ''' </summary>
    Dim aDefnColWidth() As Int16 = {25, 45, 58, 58, 45, 25}
    Dim aDefnColWidth1() As Int16 = {15, 55, 17, 55, 50, 55}
    ''' <summary>
    ''' This table width is also scaled by nFontSize / 8. At the default size 9, it becomes 256 * 9
    ''' / 8 = 288.
    ''' </summary>
    Dim nDefnTableSize As Int32 = 256 'nominal size
    Dim nHeight As Int16
    Dim P As New Pen(Color.Black)
    ''' <summary>
    ''' These hold the left x of each column plus a final entry equal to the table width.
    ''' Neighbouring columns overlap by one pixel because each position is the previous position
    ''' plus the width, minus 1.
    ''' </summary>
    Dim aColPosn(6) As Integer
    Dim aColWidth(5) As Int16
    Dim aColPosn1(6) As Integer
    Dim aColWidth1(5) As Int16
    Dim nFontSize As Int16 = 9
    Private m_sExch As String
    Private sSymbol As String
    Private sTokenNo As String = ""
    Private m_sExchType As String
    ''' <summary>
    ''' Labels never hold this font itself, because SetLabelFont is always given a new Font built
    ''' from its family and size. That is why RedefineSizes and ApplyLblcolor can dispose it and
    ''' replace it.
    ''' </summary>
    Dim m_LabelFont As New Font("Arial", 9)
    Dim nFormWidth As Int32, nTableSize As Int16
    Dim nFrmHeight, nFrmWidth As Int32
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Property FontSize As Int16
        Get
            Return nFontSize
        End Get
        Set(value As Int16)
            ' Setting the size does not relayout the grid. RePaintForm must be called afterwards
            ' for the new size to take effect.
            nFontSize = value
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
            Return sSymbol
        End Get
        Set(ByVal value As String)
            sSymbol = value
            ' The caption shows "NSE" only when Exchange is exactly "N" at the moment Symbol is
            ' set, so Exchange has to be assigned first.
            Me.Text = IIf(m_sExch = "N", "NSE :: ", "BSE :: ") & sSymbol & " :: Market Depth"
        End Set
    End Property

    Public Property TokenNo() As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal value As String)
            sTokenNo = value
        End Set
    End Property
    Public Property ExchType() As String
        Get
            Return (m_sExchType)
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property
    ''' <summary>
    ''' Needs a non-empty Exchange and a numeric TokenNo. Otherwise Substring or CInt throws, and
    ''' the exception is logged with no request sent.
    ''' </summary>
    Public Sub BestBid_OI_Req()
        Dim baHead() As Byte, MCastHead As RequestMBPInfo
        Try
            RequestForSingleScripDetail(sTokenNo, Exchange.Substring(0, 1), ExchType)
            With MCastHead
                .MsgHeader.MsgCd = MessageCodes.Request_MBP_Information
                ' The message length is the marshalled size of the whole request structure, header
                ' included, so the receiver can frame the bytes produced by BuildByteArr.
                .MsgHeader.MsgLen = Marshal.SizeOf(MCastHead)
                .ScripCode = CInt(sTokenNo)
                .Exch = Strings.Asc(Exchange.Substring(0, 1))
                .ExchType = Strings.Asc(ExchType)
            End With
            baHead = MyFunc.BuildByteArr(baHead, MCastHead)
            ' The cache key is the first exchange character, then the exchange type, then the
            ' token, for example "N" & "C" & "1234" gives "NC1234". If a snapshot exists, it is
            ' displayed before the network request goes out.
            If g_arBcastBidOffScripData1.ContainsKey(Exchange.Substring(0, 1) & ExchType & sTokenNo) Then
                Dim objCashNSE_Trans As CashNSE_Trans.CashNSE_BidOffer = g_arBcastBidOffScripData1.Item(Exchange.Substring(0, 1) & ExchType & sTokenNo)
                PopulateDataCash(objCashNSE_Trans)
            End If
            SendMarketDepthReq(Exchange.Substring(0, 1), ExchType, CInt(sTokenNo), baHead)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub LoadLabels()
        Dim nIndex As Int16
        Try

            ' This starts at 2 to match the first grid index in use. Creation only adds the labels
            ' to the panel; sizes, colours and positions are set later by CreateLabels.
            For nIndex = 2 To lblMD.GetUpperBound(0)
                lblMD(nIndex) = New Label
                Me.Panel1.Controls.Add(lblMD(nIndex))
            Next
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub CreateLabels()
        Dim nY As Int32
        Dim nIndex, nHdrWidth, nCol, nC As Int16
        Dim nFontHt As Single
        Try
            nY = 0
            ' At font size 9 the widths are 28, 51 and 65, so the bid header spans 146 - 4 = 142
            ' px. The ask header starts at column 3 (x = 141) and spans 288 - 1 - 146 + 6 = 147
            ' px.
            nHdrWidth = aColWidth(0) + aColWidth(1) + aColWidth(2) + 2
            nFontHt = CInt(71 * nFontSize / 8)
            nC = 0

            nY = nY
            CreateLabel(lblMD(cLBLBIDHDR), aColPosn(nC), nY, nHdrWidth - 4, nHeight, ContentAlignment.MiddleCenter)
            SetLabelFont(lblMD(cLBLBIDHDR), New Font(m_LabelFont.FontFamily, m_LabelFont.Size + 1, FontStyle.Bold))
            lblMD(cLBLBIDHDR).BringToFront()
            nC = 3
            CreateLabel(lblMD(cLBLASKHDR), aColPosn(nC), nY, nTableSize - 1 - nHdrWidth + 6, nHeight, ContentAlignment.MiddleCenter)
            SetLabelFont(lblMD(cLBLASKHDR), New Font(m_LabelFont.FontFamily, m_LabelFont.Size + 1, FontStyle.Bold))
            For nCol = 0 To 5
                ' Each row advances by nHeight - 2, so rows overlap by 2 px. The header band and
                ' the caption row each get one extra pixel.
                nY = nY + nHeight + IIf(nCol < 2, 1, 0) - 2
                For nIndex = 0 To 5
                    ' The last argument marks rows 1 to 5 as data cells, giving them a white
                    ' background and dark text. Row 0 keeps the grey caption styling.
                    CreateLabel(lblMD(nCol * 6 + nIndex + cLBLBIDNO0), aColPosn(nIndex), nY, aColWidth(nIndex), nHeight, ContentAlignment.MiddleRight, nCol > 0)
                Next nIndex
            Next
            nY = nY + nHeight - 2
            ' The totals row sits under the grid. The bid total spans columns 0 to 2 and the ask
            ' total spans columns 3 to 5.
            CreateLabel(lblMD(cLBLTBQ0), aColPosn(0), nY, aColWidth(0) + aColWidth(1) - 2 + aColWidth(2), nHeight, ContentAlignment.MiddleRight)
            CreateLabel(lblMD(cLBLTAQ1), aColPosn(3), nY, aColWidth(3) + aColWidth(4) + aColWidth(5) - 2, nHeight, ContentAlignment.MiddleLeft)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub CreateLabel(ByVal keyLabel As System.Windows.Forms.Label, ByVal nX As Int16, ByVal nY As Int16, ByVal nW As Int16, ByVal nH As Int16, Optional ByVal nAlignment As Int32 = ContentAlignment.MiddleRight, Optional ByVal bData As Boolean = False)
        Try
            With keyLabel
                ' This restyles the label every time it is called. It resets the font, colours,
                ' border and alignment, which wipes out any colours applied earlier by
                ' ApplyLblcolor.
                SetLabelFont(keyLabel, New Font(m_LabelFont.FontFamily, m_LabelFont.Size))
                If bData = True Then
                    .BackColor = Color.FromArgb(255, 255, 255, 255)
                    .ForeColor = Color.FromArgb(50, 53, 58)
                Else
                    .BackColor = Color.FromArgb(255, 225, 225, 225)
                    .ForeColor = Color.FromArgb(255, 67, 96, 138)
                End If
                .BorderStyle = BorderStyle.None
                .Margin = New Padding(0)
                .Location = New System.Drawing.Point(nX, nY)
                .Size = New System.Drawing.Size(nW, nH)
                .TextAlign = nAlignment
            End With
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub SetLabelFont(ByVal keyLabel As Label, ByVal newFont As Font)
        Dim oldFont As Font = keyLabel.Font
        keyLabel.Font = newFont
        ' The old font is disposed only when it is a separate object from the new font and is not
        ' the panel's font, which the labels inherit before their first assignment. This keeps a
        ' shared font from being disposed.
        If oldFont IsNot Nothing AndAlso oldFont IsNot keyLabel.Font AndAlso oldFont IsNot Panel1.Font Then oldFont.Dispose()
    End Sub
    Private Sub PopulateLabelsOnce()
        Try
            lblMD(cLBLBIDHDR).Text = "Best 5 BIDS"
            lblMD(cLBLASKHDR).Text = "Best 5 ASKS"
            lblMD(cLBLBIDNO0).Text = "#" : lblMD(cLBLBIDQTY0).Text = "Qty"
            lblMD(cLBLBIDRT0).Text = "Rate"
            lblMD(cLBLASKRT0).Text = "Rate" : lblMD(cLBLASKQTY0).Text = "Qty"
            lblMD(cLBLASKNO0).Text = "#"
            ' The totals labels are centred here because CreateLabels set them to right and left
            ' alignment. So this method has to run after CreateLabels.
            lblMD(cLBLTBQ0).Text = "Total Qty" : lblMD(cLBLTBQ0).TextAlign = ContentAlignment.MiddleCenter
            lblMD(cLBLTAQ1).TextAlign = ContentAlignment.MiddleCenter
            lblMD(cLBLTAQ1).Text = "Total Qty"
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub uPopulateOtherLabels(iScripCode As UInt32, Exch As Char, ExchType As Char)
    Public Sub PopulateOtherLabels(iScripCode As UInt32, Exch As Char, ExchType As Char)
        Dim dPriceChngPer As Double
        Dim lTotalBidQty As Int32, lTotalOffQty As Int32
        Dim objBCast As BcastData
        Try
            If Me.InvokeRequired Then
                ' When called from a non-UI thread, the call is re-entered synchronously on the UI
                ' thread through Invoke.
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                ' This lookup key orders the parts as scrip code, then exchange, then exchange
                ' type. That differs from the exchange-first key used for the bid/offer cache.
                If alBCastdata1.ContainsKey(iScripCode & Exch & ExchType) Then
                    objBCast = alBCastdata1.Item(iScripCode & Exch & ExchType)
                    lTotalBidQty = 0
                    lTotalOffQty = 0
                    dPriceChngPer = (objBCast.LastRate - objBCast.Close) / objBCast.Close
                End If
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Sub PopulateOtherLabels(iScripCode As UInt32, sSymbol As String, LastRate As Double, LastQty As Int64, Time As String, Open As Double, High As Double, PreClose As Double, Low As Double, AvgRate As Double, TotalBidQty As Long, TotalOffQty As Long, TotalQty As Long)
        Try
            ' Unlike PopulateLabelsData, this writes the labels directly, so it must be called on
            ' the UI thread.
            lblMD(cLBLTBQ0).Text = "Total Qty: " & Format(TotalBidQty, "#,##0")
            lblMD(cLBLTAQ1).Text = "Total Qty: " & Format(TotalOffQty, "#,##0")
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Data fills only depth row 1, so it may hold at most six values; a longer array throws and is
    ''' logged. PopulateLabelsData_NonInvoke then shows zeros on rows 2 to 5.
    ''' </summary>
    Public Sub PopulateData(ByVal Data() As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
        Dim NewData(0, 5) As String
        Try
            For count As Integer = 0 To Data.GetUpperBound(0)
                NewData(0, count) = Data(count)
            Next
            PopulateLabelsData(NewData, lTotalBidQty, lTotalOffQty)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub PopulateDataCash_VSAT(ByVal BidOf As CashNSE_Trans.CashNSE_BidOffer_New)
        Dim NewData(4, 5) As String
        Try
            ' Buffer entries 0 to 4 are bid levels, written into columns 0 to 2. Entries 5 to 9
            ' are ask levels, written mirrored into columns 5, 4 and 3. A buffer longer than ten
            ' entries throws on the row index, and cells that are never filled show as empty text.
            For i As Integer = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If i <= 4 Then
                    NewData(i, 0) = BidOf.RecordBuffer(i).NumberOfOrders
                    NewData(i, 1) = BidOf.RecordBuffer(i).Quantity
                    ' Prices here are always treated as hundredths, so a raw value of 12345 is
                    ' shown as "123.45".
                    NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / 100, "##0.00")
                Else
                    NewData((i - 5), 5) = BidOf.RecordBuffer(i).NumberOfOrders
                    NewData((i - 5), 4) = BidOf.RecordBuffer(i).Quantity
                    NewData((i - 5), 3) = Format(BidOf.RecordBuffer(i).Price / 100, "##0.00")
                End If
            Next
            PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Public Sub PopulateDataCash(ByVal BidOf As CashNSE_Trans.CashNSE_BidOffer)
        Try
            ' A snapshot with no level buffer is ignored, leaving the current display unchanged.
            If Not BidOf.RecordBuffer Is Nothing Then
                Dim NewData(4, 5) As String
                Dim Devisior As Int64 = 100
                Dim RateFormat As String = "##0.00"
                ' The price scale depends on exchange and exchange type. B/U divides by 10,000
                ' (123456 gives "12.3456"). N/U divides by 10,000,000 (1234567 gives "0.1235").
                ' Every other combination divides by 100 with two decimals.
                If Strings.Chr(BidOf.Exch) = "B" AndAlso Strings.Chr(BidOf.ExchType) = "U" Then
                    Devisior = 10000
                    RateFormat = "##0.0000"
                ElseIf Strings.Chr(BidOf.Exch) = "N" AndAlso Strings.Chr(BidOf.ExchType) = "U" Then
                    Devisior = 10000000
                    RateFormat = "##0.0000"
                End If
                ' Uses the same bid/ask row split and mirrored ask columns as
                ' PopulateDataCash_VSAT.
                For i As Integer = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                    If i <= 4 Then
                        NewData(i, 0) = BidOf.RecordBuffer(i).NumberOfOrders
                        NewData(i, 1) = BidOf.RecordBuffer(i).Quantity
                        NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / Devisior, RateFormat)
                    Else
                        NewData((i - 5), 5) = BidOf.RecordBuffer(i).NumberOfOrders
                        NewData((i - 5), 4) = BidOf.RecordBuffer(i).Quantity
                        NewData((i - 5), 3) = Format(BidOf.RecordBuffer(i).Price / Devisior, RateFormat)
                    End If
                Next
                PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
            End If
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Delegate Sub uPopulateLabelsData(ByVal aNewData(,) As String, lTotalBidQty As Int64, lTotalOffQty As Int64)
    Public Sub PopulateLabelsData(ByVal NewData(,) As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
        Try
            ' This always goes through Invoke, which also works from the UI thread. If the control
            ' handle does not exist yet, or no longer exists, the update is dropped without
            ' logging anything.
            Dim d As New uPopulateLabelsData(AddressOf PopulateLabelsData_NonInvoke)
            If Me.IsHandleCreated Then Me.Invoke(d, New Object() {NewData, lTotalBidQty, lTotalOffQty})
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'Should be invoked from PopulateLabelsData
    Public Sub PopulateLabelsData_NonInvoke(ByVal NewData(,) As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
        Dim nCol, nIndex As Int16
        ' These placeholder values fill any depth row that the incoming array does not cover.
        Dim defaultData(,) As String = {{"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}}
        Try
            ' Writing starts at row 1 (cLBLBIDNO1) so the caption row is never overwritten.
            ' NewData must have at least six columns or the indexing throws.
            For nCol = 0 To 4
                For nIndex = 0 To 5
                    If NewData.GetUpperBound(0) >= nCol Then
                        lblMD(nCol * 6 + nIndex + cLBLBIDNO1).Text = NewData(nCol, nIndex)
                    Else
                        lblMD(nCol * 6 + nIndex + cLBLBIDNO1).Text = defaultData(nCol, nIndex)
                    End If
                Next nIndex
            Next nCol
            ' Totals are shown with thousands separators, so 1234567 becomes "Total Qty:
            ' 1,234,567".
            lblMD(cLBLTBQ0).Text = "Total Qty: " & Format(lTotalBidQty, "#,##0")
            lblMD(cLBLTAQ1).Text = "Total Qty: " & Format(lTotalOffQty, "#,##0")
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub UserControl1_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            ' The order matters. The labels must exist before RePaintForm positions them, and
            ' PopulateLabelsOnce must come last so its centred alignment overrides what
            ' CreateLabels set.
            LoadLabels() : RePaintForm() : PopulateLabelsOnce()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    Public Sub RePaintForm()
        Try
            ' The panel is hidden while every label is resized and moved, so the half-finished
            ' layout is never drawn. RedefineSizes must run first because CreateLabels reads the
            ' sizes and positions it produces.
            Me.Panel1.Visible = False
            RedefineSizes()     'set lengths from defined lengths
            CreateLabels()  'load labels from previous label sizes
            Me.Panel1.Visible = True
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' The nFontSize parameter shadows the field. This layout therefore uses the given size but
    ''' leaves the FontSize property unchanged, and a later RePaintForm lays the grid out at the
    ''' property's size again.
    ''' </summary>
    Public Sub ApplyLblcolor(ByVal MyBackColorAsk As Color, ByVal MyBackColorBid As Color, ByVal MyforeColorBid As Color, ByVal MyforeColorask As Color, ByVal nFontSize As Int16)
        Dim objLabel As Label, nCtr As Int32
        Try

            m_LabelFont.Dispose()
            m_LabelFont = New Font("Arial", nFontSize)
            ' This uses a fixed row height of 20 and a control height of 10 rows, instead of the
            ' font-derived height used by RedefineSizes. For size 10, the table is 256 * 10 / 8 =
            ' 320 px wide and the control is 325 px.
            nTableSize = CShort(nDefnTableSize * nFontSize / 8)
            nHeight = 20
            Me.Width = (nTableSize + 5)
            Me.Height = (10 * nHeight)
            aColPosn(0) = 0
            aColPosn1(0) = 0
            Dim nC As Int16
            For nC = 0 To CShort(aColWidth.GetUpperBound(0) - 1)
                aColWidth(nC) = CShort(aDefnColWidth(nC) * nFontSize) / 8
                aColPosn(nC + 1) = aColPosn(nC) + aColWidth(nC) - 1
                aColWidth1(nC) = CShort(aDefnColWidth1(nC) * nFontSize) / 8
                aColPosn1(nC + 1) = aColPosn1(nC) + aColWidth1(nC) - 1
            Next
            aColWidth(nC) = nTableSize - aColPosn(nC)
            aColPosn(nC + 1) = nTableSize
            aColWidth1(nC) = nTableSize - aColPosn1(nC)
            aColPosn1(nC + 1) = nTableSize
            ' CreateLabels resets every label's colours, so the colour loop below must run after
            ' it.
            CreateLabels()
            PopulateLabelsOnce()
            For Each objControl As Object In Me.Controls
                If objControl.GetType Is GetType(Panel) Then
                    Dim currentPanel As Panel = CType(objControl, Panel)
                    For Each objControl2 As Object In currentPanel.Controls
                        If objControl2.GetType Is GetType(Label) Then
                            objLabel = CType(objControl2, Label)
                            ' nCtr counts labels in Panel1's control order. For labels added by
                            ' LoadLabels, that order follows the lblMD index, so nCtr is the index
                            ' minus 2. The listed counters get the ask text colour and all others
                            ' get the bid colour, while every label gets the same dark background.
                            If nCtr = 0 Or (nCtr >= 2 And nCtr <= 4) Or (nCtr >= 8 And nCtr <= 10) Or (nCtr >= 14 And nCtr <= 16) Or (nCtr >= 20 And nCtr <= 22) Or (nCtr >= 26 And nCtr <= 28) Or (nCtr >= 32 And nCtr <= 34) Or (nCtr >= 38 And nCtr <= 39) Then
                                objLabel.BackColor = Color.FromArgb(255, 33, 33, 33)
                                objLabel.ForeColor = MyforeColorask
                            Else
                                objLabel.BackColor = Color.FromArgb(255, 33, 33, 33)
                                objLabel.ForeColor = MyforeColorBid
                            End If
                            Me.BackColor = MyBackColorAsk
                            objLabel.BorderStyle = BorderStyle.Fixed3D
                            nCtr = nCtr + 1 : objLabel = Nothing
                        End If
                    Next
                End If
            Next



        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RedefineSizes()
        Dim nC As Int16
        Try
            'in case font size is changed, the column widths are maxintained in the form of ratio
            'The ratio is checked from column array and maintained. Additionally, font size is made
            'operational by DefnTableSize making it reader before the constants values change
            m_LabelFont.Dispose()
            m_LabelFont = New Font("Arial", nFontSize)
            ' At size 9 this gives a 288-px table and a control 293 px wide. The height is 8 font
            ' rows: the header band, the caption row, five depth rows and the totals row.
            nTableSize = CShort(nDefnTableSize * nFontSize / 8)
            nHeight = CShort(m_LabelFont.Height)
            Me.Width = (nTableSize + 5)
            Me.Height = (8 * nHeight)
            aColPosn(0) = 0
            aColPosn1(0) = 0
            For nC = 0 To CShort(aColWidth.GetUpperBound(0) - 1)
                ' The multiplication is narrowed before the division, and the quotient is rounded
                ' back into Int16. For size 9, 25 * 9 / 8 = 28.125 becomes 28 and 45 * 9 / 8 =
                ' 50.625 becomes 51.
                aColWidth(nC) = CShort(aDefnColWidth(nC) * nFontSize) / 8
                aColPosn(nC + 1) = aColPosn(nC) + aColWidth(nC) - 1
                aColWidth1(nC) = CShort(aDefnColWidth1(nC) * nFontSize) / 8
                aColPosn1(nC + 1) = aColPosn1(nC) + aColWidth1(nC) - 5
            Next
            ' When the loop exits, nC is 5. The last column takes the remaining width, for example
            ' 288 - 255 = 33 at size 9, and the final position closes the table at nTableSize.
            aColWidth(nC) = nTableSize - aColPosn(nC)
            aColPosn(nC + 1) = nTableSize
            aColWidth1(nC) = nTableSize - aColPosn1(nC)
            aColPosn1(nC + 1) = nTableSize
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
