' Shows a five-level bid/ask market depth table for one scrip as a grid of 44 labels on Panel1. On
' load the labels are created, RePaintForm sizes and places them from the font size, and
' PopulateLabelsOnce writes the fixed captions. Depth arrives as broadcast bid/offer records or
' string rows. PopulateDataCash, PopulateDataCash_VSAT and PopulateData reshape it into a 5×6
' string grid and hand it to PopulateLabelsData, which moves itself onto the UI thread before
' writing the labels. BestBid_OI_Req shows any cached depth for the scrip at once, then asks for
' fresh depth.
Imports C1.Win.C1FlexGrid
Imports System.Runtime.InteropServices

Public Class MarketDepthControl

    ' contains all the labels
    Private lblMD(43) As Label


    ' the constants for the array positions that we'll be using
    ' to determine the particular Market Depth
    Const cLBLBIDHDR As Int32 = 2
    Const cLBLASKHDR As Int32 = 3
    ''' <summary>
    ''' Indices 4 to 39 form a 6×6 block filled row by row, index = row*6 + column + 4. Row 0 holds
    ''' the column titles and rows 1 to 5 the depth levels. The columns run bid count, bid qty, bid
    ''' rate, ask rate, ask qty, ask count.
    ''' </summary>
    Const cLBLBIDNO0 As Int32 = 4
    Const cLBLBIDQTY0 As Int32 = 5
    Const cLBLBIDRT0 As Int32 = 6
    Const cLBLASKRT0 As Int32 = 7
    Const cLBLASKQTY0 As Int32 = 8
    Const cLBLASKNO0 As Int32 = 9
    Const cLBLBIDNO1 As Int32 = 10
    Const cLBLBIDQTY1 As Int32 = 11
    Const cLBLBIDRT1 As Int32 = 12
    Const cLBLASKRT1 As Int32 = 13
    Const cLBLASKQTY1 As Int32 = 14
    Const cLBLASKNO1 As Int32 = 15
    Const cLBLBIDNO2 As Int32 = 16
    Const cLBLBIDQTY2 As Int32 = 17
    Const cLBLBIDRT2 As Int32 = 18
    Const cLBLASKRT2 As Int32 = 19
    Const cLBLASKQTY2 As Int32 = 20
    Const cLBLASKNO2 As Int32 = 21
    Const cLBLBIDNO3 As Int32 = 22
    Const cLBLBIDQTY3 As Int32 = 23
    Const cLBLBIDRT3 As Int32 = 24
    Const cLBLASKRT3 As Int32 = 25
    Const cLBLASKQTY3 As Int32 = 26
    Const cLBLASKNO3 As Int32 = 27
    Const cLBLBIDNO4 As Int32 = 28
    Const cLBLBIDQTY4 As Int32 = 29
    Const cLBLBIDRT4 As Int32 = 30
    Const cLBLASKRT4 As Int32 = 31
    Const cLBLASKQTY4 As Int32 = 32
    Const cLBLASKNO4 As Int32 = 33
    Const cLBLBIDNO5 As Int32 = 34
    Const cLBLBIDQTY5 As Int32 = 35
    Const cLBLBIDRT5 As Int32 = 36
    Const cLBLASKRT5 As Int32 = 37
    Const cLBLASKQTY5 As Int32 = 38
    Const cLBLASKNO5 As Int32 = 39
    ''' <summary>
    ''' Totals row: TBQ0 and TAQ1 hold the captions, TBQ1 and TAQ0 the bid and ask totals, so the
    ''' two values sit in the middle of the row.
    ''' </summary>
    Const cLBLTBQ0 As Int32 = 40
    Const cLBLTBQ1 As Int32 = 41
    Const cLBLTAQ0 As Int32 = 42
    Const cLBLTAQ1 As Int32 = 43

    ''' <summary>
    ''' Column widths at font size 8; cLBLASKRT3 is used here as the value 25, so the row is {25,
    ''' 45, 58, 58, 45, 25}, which sums to 256, the same as nDefnTableSize.
    ''' </summary>
    Private aDefnColWidth() As Int16 = {cLBLASKRT3, 45, 58, 58, 45, cLBLASKRT3}
    ''' <summary>
    ''' Second width set, scaled the same way into aColWidth1/aColPosn1; cLBLASKNO1 and cLBLBIDQTY2
    ''' are used as the values 15 and 17.
    ''' </summary>
    Private aDefnColWidth1() As Int16 = {cLBLASKNO1, 55, cLBLBIDQTY2, 55, 50, 55}

    ''' <summary>
    ''' Table width at font size 8; RedefineSizes scales it by nFontSize/8.
    ''' </summary>
    Private nDefnTableSize As Int32 = 256

    Private P As Pen = New Pen(Color.Black)

    ''' <summary>
    ''' Height of every row in pixels, set in RedefineSizes from the current font.
    ''' </summary>
    Private nHeight As Int16
    ''' <summary>
    ''' Seven entries: the left edge of each of the six columns, plus a final entry equal to
    ''' nTableSize as the right edge.
    ''' </summary>
    Private aColPosn(6) As Int32
    Private aColWidth(5) As Int16

    Private aColPosn1(6) As Int32
    Private aColWidth1(5) As Int16
    ''' <summary>
    ''' Default font size is cLBLBIDNO1, i.e. 10. Setting FontSize does not redraw; call RePaintForm
    ''' afterwards.
    ''' </summary>
    Private nFontSize As Int16 = cLBLBIDNO1
    Public Property FontSize() As Int16
        Get
            Return nFontSize
        End Get
        Set(ByVal Value As Int16)
            nFontSize = Value
        End Set
    End Property
    Private m_sExch As String
    Public Property Exchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property
    Private sSymbol As String
    Public Property Symbol() As String
        Get
            Return sSymbol
        End Get
        Set(ByVal value As String)
            sSymbol = value
            ' The prefix depends on m_sExch, so Exchange must be set before Symbol; "N" gives the
            ' NSE prefix and any other value BSE.
            Me.Text = IIf(m_sExch = "N", "NSE :: ", "BSE :: ") & sSymbol & " :: Market Depth"
        End Set
    End Property

    Private sTokenNo As String = ""
    Public Property TokenNo() As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal value As String)
            sTokenNo = value
        End Set
    End Property
    Private m_sExchType As String
    Public Property ExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

    Private F As Font = New Drawing.Font("Arial", 10)
    Private nFormWidth As Int32
    Private nTableSize As Int16
    Private nFrmHeight, nFrmWidth As Int32

    Public Sub BestBid_OI_Req()
        Try
            ' Exchange must be non-empty and TokenNo numeric; otherwise Substring or CInt throws,
            ' the catch logs it, and no request is sent.
            modWindows.RequestForSingleScripDetail(sTokenNo, Exchange.Substring(0, 1), ExchType)

            Dim stMBP As New Custom.RequestMBPInfo
            Dim bt() As Byte
            Dim i As Int32 = -1

            stMBP.MsgHeader.MsgCd = Custom.MessageCodes.Request_MBP_Information
            ' The header length is the marshalled size of the whole request structure.
            stMBP.MsgHeader.MsgLen = Marshal.SizeOf(stMBP)
            stMBP.ScripCode = CInt(sTokenNo)
            stMBP.Exch = Asc(Exchange.Substring(0, 1))
            stMBP.ExchType = Asc(ExchType)

            ' Cache key is exchange letter, exchange type, then token, e.g. "N" & "C" & "1234"
            ' gives "NC1234".
            i = g_arBcastBidOffScripIndex.IndexOf(Exchange.Substring(0, 1) & ExchType & sTokenNo)

            ' A cached hit is drawn before the request goes out, so the table shows the last known
            ' depth while fresh data is awaited.
            If i >= 0 Then
                Dim rBidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer
                rBidOf = CType(g_arBcastBidOffScripData.Item(i), MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
                PopulateDataCash(rBidOf)
            End If

            SendMarketDepthReq(Exchange.Substring(0, 1), ExchType, CInt(sTokenNo), Functions.MyFunc.BuildByteArr(bt, stMBP))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the labels needed on the screen
    ''' </summary>
    Private Sub LoadLabels()
        Try
            Dim i As Int16
            ' lblMD(43) holds 44 labels (0 to 43). Indices 0 and 1 are added to the panel but
            ' never positioned or written.
            For i = 0 To lblMD.GetUpperBound(0)
                lblMD(i) = New Label
                Panel1.Controls.Add(lblMD(i))
            Next

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Draws the labels of the Market Depth table
    ''' </summary>
    Private Sub CreateLabels()
        Try
            Dim nY As Int32 = 0
            ' Despite its name this is a width: bid columns 0 to 2 plus the two 1-pixel gaps
            ' between them, so the bid header spans exactly those three columns.
            Dim nBuySellHdrHeight As Int16 = aColWidth(0) + aColWidth(1) + aColWidth(2) + 2
            Dim nGridLabelHght As Int32 = CInt(71 * nFontSize / 8) ' Global factor to positioning of the Rows (8 rows)

            ' we will first draw the traditional Market Depth structure in the form
            ' as the titles
            nY += nHeight + 1


            CreateLabel(lblMD(cLBLBIDHDR), aColPosn(0), nY, nBuySellHdrHeight, nHeight, cLBLASKQTY4)
            SetLabelFont(lblMD(cLBLBIDHDR), New Drawing.Font(F.FontFamily, (F.Size + 1), FontStyle.Bold))
            lblMD(cLBLBIDHDR).BringToFront()
            ' The ask header takes the rest of the table width, from column 3 to one pixel short
            ' of nTableSize.
            CreateLabel(lblMD(cLBLASKHDR), aColPosn(3), nY, nTableSize - 1 - nBuySellHdrHeight, nHeight, cLBLASKQTY4)
            SetLabelFont(lblMD(cLBLASKHDR), New Drawing.Font(F.FontFamily, (F.Size + 1), FontStyle.Bold))

            ' the column titles and the 5 rows of bids and asks
            For j As Int16 = 0 To 5
                ' Only the first two steps add a 1-pixel gap, so the column titles and the first
                ' depth row are separated from the rows above them.
                nY = nY + nHeight + IIf(j < 2, 1, 0)

                For i As Int16 = 0 To 5
                    ' E.g. j = 1, i = 2 gives index 12 (cLBLBIDRT1). Rows with j > 0 are data rows
                    ' with white backs; row 0 keeps the grey title style. The default alignment 64
                    ' is ContentAlignment.MiddleRight.
                    CreateLabel(lblMD((j * 6) + i + 4), aColPosn(i), nY, aColWidth(i), nHeight, , j > 0)
                Next
            Next
            nY += nHeight + 1
            ' The bid total caption spans columns 0 and 1 plus their 1-pixel gap; the ask caption
            ' below does the same over columns 4 and 5, left-aligned (16 = MiddleLeft).
            CreateLabel(lblMD(cLBLTBQ0), aColPosn(0), nY, (aColWidth(0) + aColWidth(1)) + 1, nHeight)
            CreateLabel(lblMD(cLBLTBQ1), aColPosn(2), nY, aColWidth(2), nHeight)

            CreateLabel(lblMD(cLBLTAQ0), aColPosn(3), nY, aColWidth(3), nHeight)
            CreateLabel(lblMD(cLBLTAQ1), aColPosn(4), nY, (aColWidth(4) + aColWidth(5)) + 1, nHeight, 16)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Draws an individual label with the passed characteristics
    ''' </summary>
    ''' <param name="keyLabel">Any one label from the form</param>
    ''' <param name="nX">X position</param>
    ''' <param name="nY">Y position</param>
    ''' <param name="nW">Width of the label</param>
    ''' <param name="nH">Height of the label</param>
    ''' <param name="nAlignment">The constant text alignment of the label</param>
    Private Sub CreateLabel(ByVal keyLabel As Label, ByVal nX As Int16, ByVal nY As Int16, _
           ByVal nW As Int16, ByVal nH As Int16, Optional ByVal nAlignment As Int32 = 64, _
           Optional ByVal bData As Boolean = False)
        Try
            With keyLabel
                ' Each call gives the label a new Font object; SetLabelFont disposes the one it
                ' replaces.
                SetLabelFont(keyLabel, New Drawing.Font(F.FontFamily, F.Size))
                If bData = True Then
                    .BackColor = Color.FromArgb(255, 255, 255, 255)
                    .ForeColor = Color.FromArgb(50, 53, 58)
                Else
                    .BackColor = Color.FromArgb(255, 225, 225, 225)
                    .ForeColor = Color.FromArgb(255, 67, 96, 138)
                End If
                .BorderStyle = BorderStyle.Fixed3D
                .Margin = New Padding(0)

                .Location = New Point(nX, nY)
                .Size = New Size(nW, nH)
                ' nAlignment is a ContentAlignment value passed as an integer, e.g. 32 =
                ' MiddleCenter for the headers and 64 = MiddleRight by default.
                .TextAlign = nAlignment
            End With
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Swaps a label's font and disposes the old one only when it is a separate object.
    ''' </summary>
    Private Sub SetLabelFont(ByVal keyLabel As Label, ByVal newFont As Font)
        Dim oldFont As Font = keyLabel.Font
        keyLabel.Font = newFont
        ' A label with no font of its own reports its parent's font, so the panel's font is
        ' excluded to avoid disposing a font Panel1 still uses.
        If oldFont IsNot Nothing AndAlso oldFont IsNot keyLabel.Font AndAlso oldFont IsNot Panel1.Font Then oldFont.Dispose()
    End Sub

    ''' <summary>
    ''' Populates the initial label text
    ''' </summary>
    ''' <remarks>Only those values that will never be changed</remarks>
    Private Sub PopulateLabelsOnce()
        lblMD(cLBLBIDHDR).Text = "Best 5 BIDS"
        lblMD(cLBLASKHDR).Text = "Best 5 ASKS"

        lblMD(cLBLBIDNO0).Text = "#"
        lblMD(cLBLBIDQTY0).Text = "Qty"
        lblMD(cLBLBIDRT0).Text = "Rate"

        lblMD(cLBLASKRT0).Text = "Rate"
        lblMD(cLBLASKQTY0).Text = "Qty"
        lblMD(cLBLASKNO0).Text = "#"


        lblMD(cLBLTBQ0).Text = "Tot BID Qty"
        lblMD(cLBLTAQ1).Text = "Tot ASK Qty"
    End Sub

    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    ''' <summary>
    ''' Can be called from any thread; it re-invokes itself on the UI thread. The cache key order
    ''' here is scrip code, exchange, type, unlike the key in BestBid_OI_Req.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
        Dim BCData As BcastData, i As Int32 = -1
        Dim fourPercent As Double
        Try
            If Me.InvokeRequired Then
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
                Exit Sub
            End If
            i = alBCastScripCodes.IndexOf(CStr(iScripCode) & Exch & ExchType)

            If i < 0 Then Exit Sub
            BCData = CType(alBCastdata.Item(i), BcastData)

            fourPercent = BCData.LastRate - BCData.Close
            fourPercent = fourPercent / BCData.Close * 100

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' This overload writes only the two total-quantity labels, e.g. 1234567 becomes "1,234,567".
    ''' It does no thread marshalling, so it must run on the UI thread.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInt32, ByVal sSymbol As String, ByVal LastRate As Double, _
           ByVal LastQty As Int64, ByVal Time As String, ByVal Open As Double, ByVal High As Double, _
           ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, _
           ByVal TotalBidQty As Int64, ByVal TotalOffQty As Int64, _
           ByVal TotalQty As Int64)
        Try
            lblMD(cLBLTBQ1).Text = Format(TotalBidQty, "#,##0")
            lblMD(cLBLTAQ0).Text = Format(TotalOffQty, "#,##0")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Fills only grid row 0, the first depth level; Data longer than six items throws and is
    ''' logged. PopulateLabelsData then fills levels 2 to 5 with zeros because NewData has one row.
    ''' </summary>
    Public Sub PopulateData(ByVal Data() As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
        Try
            Dim i As Int32
            Dim NewData(0, 5) As String

            For i = 0 To Data.GetUpperBound(0)
                NewData(0, i) = CStr(Data(i))
            Next
            PopulateLabelsData(NewData, lTotalBidQty, lTotalOffQty)

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Public Sub PopulateDataCash_VSAT(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer_New)
        Try
            Dim NewData(4, 5) As String
            Dim i As Int32

            ' Records 0 to 4 are bids, written left to right as count, qty, rate. Records 5 to 9
            ' are asks, written mirrored into columns 5, 4, 3, so level k of both sides shares a
            ' row. A buffer longer than ten records throws at i - 5 = 5 and the catch leaves the
            ' labels untouched.
            For i = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If i <= 4 Then                 'Bid
                    NewData(i, 0) = CStr(CInt(BidOf.RecordBuffer(i).NumberOfOrders))
                    NewData(i, 1) = CStr(BidOf.RecordBuffer(i).Quantity)
                    ' Price is divided by 100 and shown with two decimals, e.g. 123450 gives
                    ' "1234.50".
                    NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / 100, "##.00")
                Else
                    NewData(i - 5, 5) = CStr(CInt(BidOf.RecordBuffer(i).NumberOfOrders))
                    NewData(i - 5, 4) = CStr(BidOf.RecordBuffer(i).Quantity)
                    NewData(i - 5, 3) = Format(BidOf.RecordBuffer(i).Price / 100, "##.00")
                End If
            Next

            PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    Public Sub PopulateDataCash(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
        Try
            Dim NewData(4, 5) As String
            Dim i As Int32

            ' Without a buffer the labels keep their previous values.
            If BidOf.RecordBuffer Is Nothing Then Exit Sub

            For i = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If i <= 4 Then                 'Bid
                    NewData(i, 0) = CStr(CInt(BidOf.RecordBuffer(i).NumberOfOrders))
                    NewData(i, 1) = CStr(BidOf.RecordBuffer(i).Quantity)
                    NewData(i, 2) = Format(BidOf.RecordBuffer(i).Price / 100, "##.00")
                Else
                    NewData(i - 5, 5) = CStr(CInt(BidOf.RecordBuffer(i).NumberOfOrders))
                    NewData(i - 5, 4) = CStr(BidOf.RecordBuffer(i).Quantity)
                    NewData(i - 5, 3) = Format(BidOf.RecordBuffer(i).Price / 100, "##.00")
                End If
            Next

            PopulateLabelsData(NewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Delegate Sub cbPopulateFnoLabels(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
    ''' <summary>
    ''' When called from a non-UI thread it re-invokes itself through the delegate and returns.
    ''' </summary>
    Public Sub PopulateDataFNO(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        Try
            If Me.InvokeRequired Then
                Dim d As New cbPopulateFnoLabels(AddressOf PopulateDataFNO)
                Me.Invoke(d, New Object() {OI})
                Exit Sub
            End If
            Dim NewData(4, 5) As String

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Populates the empty columns in the table with the passed data
    ''' </summary>
    ''' <param name="NewData">A multidimensional array containing the data to be populated</param>
    Private Delegate Sub uPopulateLabelsData(ByVal aNewData(,) As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
    Public Sub PopulateLabelsData(ByVal NewData(,) As String, ByVal lTotalBidQty As Int64, ByVal lTotalOffQty As Int64)
        Try
            Dim i, j As Int16

            ' Broadcast handlers may call from other threads; the method re-enters itself on the
            ' UI thread with the same arguments, because labels may only be changed there.
            If Me.InvokeRequired Then
                Dim d As New uPopulateLabelsData(AddressOf PopulateLabelsData)
                Me.Invoke(d, New Object() {NewData, lTotalBidQty, lTotalOffQty})
                Exit Sub
            End If

            ' Zero placeholders for levels NewData does not supply: "0" for counts and quantities,
            ' "0.00" for rates.
            Dim Temp(4, 5) As String
            Temp(0, 0) = "0"
            Temp(0, 1) = "0"
            Temp(0, 2) = "0.00"
            Temp(0, 3) = "0.00"
            Temp(0, 4) = "0"
            Temp(0, 5) = "0"
            Temp(1, 0) = "0"
            Temp(1, 1) = "0"
            Temp(1, 2) = "0.00"
            Temp(1, 3) = "0.00"
            Temp(1, 4) = "0"
            Temp(1, 5) = "0"
            Temp(2, 0) = "0"
            Temp(2, 1) = "0"
            Temp(2, 2) = "0.00"
            Temp(2, 3) = "0.00"
            Temp(2, 4) = "0"
            Temp(2, 5) = "0"
            Temp(3, 0) = "0"
            Temp(3, 1) = "0"
            Temp(3, 2) = "0.00"
            Temp(3, 3) = "0.00"
            Temp(3, 4) = "0"
            Temp(3, 5) = "0"
            Temp(4, 0) = "0"
            Temp(4, 1) = "0"
            Temp(4, 2) = "0.00"
            Temp(4, 3) = "0.00"
            Temp(4, 4) = "0"
            Temp(4, 5) = "0"


            For i = 0 To 4 '5 rows
                For j = 0 To 5 ' Take Other 6 Columns(0 Bid and 1 Ask) 
                    ' Rows past NewData's first dimension get the placeholders, e.g. a 1×6 array
                    ' from PopulateData fills row 0 and zeroes rows 1 to 4.
                    If NewData.GetUpperBound(0) >= i Then
                        ' Offset cLBLBIDNO1 (10) skips the title row, e.g. i = 0, j = 3 writes
                        ' label 13, the first ask rate.
                        lblMD(((i * 6) + j + cLBLBIDNO1)).Text = NewData(i, j)
                    Else
                        lblMD(((i * 6) + j + cLBLBIDNO1)).Text = Temp(i, j)
                    End If
                Next
            Next
            lblMD(cLBLTBQ1).Text = Format(lTotalBidQty, "#,##0")
            lblMD(cLBLTAQ0).Text = Format(lTotalOffQty, "#,##0")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Sub UserControl1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.BackColor = Color.White
            ' Labels must exist before RePaintForm positions them, and captions are written last
            ' onto the positioned labels.
            LoadLabels()

            RePaintForm()
            PopulateLabelsOnce()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub RePaintForm()
        Try
            ' The panel is hidden while every label is moved and resized, so the intermediate
            ' layout is not drawn.
            Panel1.Visible = False
            RedefineSizes()
            CreateLabels()
            Panel1.Visible = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    Private Sub RedefineSizes()
        Try
            Dim i As Int16

            F.Dispose()
            F = New Font("Arial", nFontSize)
            ' With the default size 10: nTableSize = 256*10/8 = 320, the control width is 325, and
            ' its height is ten rows.
            nTableSize = CInt(nDefnTableSize * nFontSize / 8)
            ' Room inside the labels' 3D border for the header's larger font: Mono draws no text in a
            ' label whose inside is lower than its font.
            nHeight = CShort(F.Height + 4)
            Me.Width = nTableSize + 5
            Me.Height = cLBLBIDNO1 * nHeight

            aColPosn(0) = 0
            aColPosn1(0) = 0

            For i = 0 To aColWidth.GetUpperBound(0) - 1
                ' CInt(...)/8 yields a Double that is rounded on assignment to Int16. At size 10
                ' this gives widths 31, 56, 72 (72.5 rounds to even), 72 and 56, and left edges 0,
                ' 32, 89, 162 and 235, with 1 pixel between columns.
                aColWidth(i) = CInt(aDefnColWidth(i) * nFontSize) / 8
                aColPosn(i + 1) = aColPosn(i) + aColWidth(i) + 1

                aColWidth1(i) = CInt(aDefnColWidth1(i) * nFontSize) / 8
                aColPosn1(i + 1) = aColPosn1(i) + aColWidth1(i) + 1
            Next
            ' After the loop i equals the last index, 5. The last column absorbs the rounding
            ' remainder so the table ends exactly at nTableSize: 320 − 292 = 28 at size 10.
            aColWidth(i) = CShort(nTableSize - aColPosn(i))
            aColPosn(i + 1) = nTableSize

            aColWidth1(i) = CShort(nTableSize - aColPosn1(i))
            aColPosn1(i + 1) = nTableSize
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
