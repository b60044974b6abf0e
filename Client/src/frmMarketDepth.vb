' Shows a market-depth window for one scrip as a grid of labels: the last trade, five bid and five
' ask levels with order counts, quantities and rates, total bid and ask quantities, and open,
' high, low, previous close, total quantity and average rate. Load creates the labels, RePaintForm
' sizes and places them from the current font size, and PopulateLabelsOnce writes the fixed
' captions. After that the Populate methods fill the value labels, and those that check
' InvokeRequired first move onto the UI thread through Invoke. All geometry is scaled from a base
' design at font size 8. The FontSize property, the plus and minus keys and a resize by the user
' each change the font size and lay the labels out again.
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.Win32
Imports Functions.MyFunc

Public Class frmMarketDepth

#Region " Declarations "

    ''' <summary>
    ''' Holds every label of the grid, addressed by the constants below. VB array bounds are
    ''' inclusive, so the array has 57 slots, and LoadLabels fills each one.
    ''' </summary>
    Dim lblMD(56) As Label

#Region " Label Indexes "
    ''' <summary>
    ''' Indexes into lblMD. A name ending in 0 is the caption and one ending in 1 is the value,
    ''' except for the ask total, where cLBLTAQ0 is the value and cLBLTAQ1 the caption because that
    ''' row is mirrored. Depth row k, where row 0 holds the column captions, takes indexes 4+6k to
    ''' 9+6k in screen order. The j*6+i arithmetic in CreateLabels and PopulateLabelsData relies on
    ''' that order.
    ''' </summary>
    Const cLBLLASTTRD0 = 0
    Const cLBLLASTTRD1 = 1

    Const cLBLBIDHDR = 2
    Const cLBLASKHDR = 3

    Const cLBLBIDNO0 = 4
    Const cLBLBIDQTY0 = 5
    Const cLBLBIDRT0 = 6
    Const cLBLASKRT0 = 7
    Const cLBLASKQTY0 = 8
    Const cLBLASKNO0 = 9

    Const cLBLBIDNO1 = 10
    Const cLBLBIDQTY1 = 11
    Const cLBLBIDRT1 = 12
    Const cLBLASKRT1 = 13
    Const cLBLASKQTY1 = 14
    Const cLBLASKNO1 = 15

    Const cLBLBIDNO2 = 16
    Const cLBLBIDQTY2 = 17
    Const cLBLBIDRT2 = 18
    Const cLBLASKRT2 = 19
    Const cLBLASKQTY2 = 20
    Const cLBLASKNO2 = 21

    Const cLBLBIDNO3 = 22
    Const cLBLBIDQTY3 = 23
    Const cLBLBIDRT3 = 24
    Const cLBLASKRT3 = 25
    Const cLBLASKQTY3 = 26
    Const cLBLASKNO3 = 27

    Const cLBLBIDNO4 = 28
    Const cLBLBIDQTY4 = 29
    Const cLBLBIDRT4 = 30
    Const cLBLASKRT4 = 31
    Const cLBLASKQTY4 = 32
    Const cLBLASKNO4 = 33

    Const cLBLBIDNO5 = 34
    Const cLBLBIDQTY5 = 35
    Const cLBLBIDRT5 = 36
    Const cLBLASKRT5 = 37
    Const cLBLASKQTY5 = 38
    Const cLBLASKNO5 = 39

    Const cLBLTBQ0 = 40
    Const cLBLTBQ1 = 41
    Const cLBLTAQ0 = 42
    Const cLBLTAQ1 = 43

    ''' <summary>
    ''' Caption and value pairs for the two summary rows. CreateLabels puts 44 to 49 on the first
    ''' row and 50 to 55 on the second, so the order here sets the order on screen.
    ''' </summary>
    Const cLBLOPEN0 = 44
    Const cLBLOPEN1 = 45
    Const cLBLHIGH0 = 46
    Const cLBLHIGH1 = 47
    Const cLBLTOTQTY0 = 48
    Const cLBLTOTQTY1 = 49
    Const cLBLPCLOSE0 = 50
    Const cLBLPCLOSE1 = 51
    Const cLBLLOW0 = 52
    Const cLBLLOW1 = 53
    Const cLBLAVGRT0 = 54
    Const cLBLAVGRT1 = 55

#End Region

    ''' <summary>
    ''' Column widths in pixels at font size 8, first for the depth grid and then for the summary
    ''' rows. RedefineSizes scales them and gives the last column whatever is left of the table
    ''' width.
    ''' </summary>
    Dim aDefnColWidth() As Int16 = {25, 45, 58, 58, 45, 25}
    Dim aDefnColWidth1() As Int16 = {15, 55, 17, 55, 50, 55}
    ''' <summary>
    ''' Table width in pixels at font size 8. ResizeEnd inverts the same scaling to turn a new form
    ''' width back into a font size.
    ''' </summary>
    Dim nDefnTableSize As Integer = 256
    Dim P As New Pen(Color.Black)

    Dim nHeight As Int16
    ''' <summary>
    ''' Left edge of each column, with the table's right edge at index 6. RedefineSizes fills it and
    ''' CreateLabels reads it.
    ''' </summary>
    Dim aColPosn(6) As Integer
    Dim aColWidth(5) As Int16

    Dim aColPosn1(6) As Integer
    Dim aColWidth1(5) As Int16

    Dim nFontSize As Int16 = 8
    Dim m_sExch As String
    Dim sSymbol As String
    Dim sTokenNo As String
    Dim m_sExchType As String
    ''' <summary>
    ''' Base font shared by the labels. RedefineSizes replaces it when the size changes, and
    ''' SetLabelFont never disposes it.
    ''' </summary>
    Dim F As New Font("Arial", 8)
    Dim nFormWidth As Integer
    Dim nTableSize As Int16

    Dim nFrmHeight, nFrmWidth As Integer

#End Region

    ''' <summary>
    ''' Delegates used to re-enter the matching method on the UI thread through Invoke.
    ''' </summary>
    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Private Delegate Sub uPopulateLabelsData(ByVal aNewData(,) As String, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)
    Private Delegate Sub cbPopulateFnoLabels(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)

#Region " Properties "
    ''' <summary>
    ''' Setting the size lays the form out again at once. The 4 to 32 limit is applied only by the
    ''' key handler and ResizeEnd.
    ''' </summary>
    Public Property FontSize() As Int16
        Get
            FontSize = nFontSize
        End Get
        Set(ByVal Value As Int16)
            nFontSize = Value
            RePaintForm()
        End Set
    End Property

    Public Property Exchange() As String
        Get
            Exchange = m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property

    Public Property Symbol() As String
        Get
            Symbol = sSymbol
        End Get
        Set(ByVal Value As String)
            sSymbol = Value
            ' The title depends on Exchange, so Exchange must be set before Symbol. Any value
            ' other than "N" shows as BSE.
            Me.Text = (IIf(m_sExch = "N", "NSE :: ", "BSE :: ")) & sSymbol & " :: Market Depth"
        End Set
    End Property


    Public Property TokenNo() As String
        Get
            TokenNo = sTokenNo
        End Get
        Set(ByVal Value As String)
            sTokenNo = Value
        End Set
    End Property


    Public Property ExchType() As String
        Get
            ExchType = m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

#End Region

#Region " Events "

    Private Sub frmMarketDepth_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' A close by the user only hides the form, so this instance and its labels are reused; Escape ends up
        ' here too.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try
            ' Plus and minus change the font size by one within 4 to 32 and redo the layout.
            ' Escape goes through Close, which FormClosing turns into a hide.
            If e.KeyCode = Keys.Add Or e.KeyCode = Keys.Oemplus Then
                If nFontSize < 32 Then nFontSize += 1
                Call RePaintForm()
            ElseIf e.KeyCode = Keys.Subtract Or e.KeyCode = Keys.OemMinus Then
                If nFontSize > 4 Then nFontSize -= 1
                Call RePaintForm()
            ElseIf e.KeyCode = Keys.Escape Then
                Me.Close()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the request from Exchange, ExchType and TokenNo, which must be set first. An empty
    ''' Exchange or a non-numeric token throws, and the exception is only logged.
    ''' </summary>
    Public Sub BestBid_OI_Req()
        Dim bData() As Byte
        Dim MBP As Custom.RequestMBPInfo
        Try
            Call RequestForSingleScripDetail(sTokenNo, Exchange.Substring(0, 1), ExchType)
            'MessageHeader ObjectInitialization
            MBP.MsgHeader.MsgCd = Custom.MessageCodes.Request_MBP_Information
            ' The header length is the marshalled size of the whole request structure, header
            ' included.
            MBP.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(MBP)


            MBP.ScripCode = CInt(sTokenNo)
            ' Exchange and exchange type are sent as the character codes of their first letters.
            MBP.Exch = (Asc(Exchange.Substring(0, 1)))
            MBP.ExchType = (Asc(ExchType))

            Call SendMarketDepthReq(Exchange.Substring(0, 1), ExchType, sTokenNo, BuildByteArr(bData, MBP))
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' LoadLabels must run before RePaintForm because CreateLabels positions the labels it created.
    ''' The captions are written only once, since a repaint changes fonts, colors and geometry but
    ''' never text.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.BackColor = Color.White
            Call LoadLabels()
            Call RePaintForm()
            Call PopulateLabelsOnce()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RePaintForm()
        Try
            ' Hiding the panel stops the labels from redrawing one by one while each is moved and
            ' resized.
            Me.Panel1.Visible = False
            Call RedefineSizes()
            Call CreateLabels()
            Me.Panel1.Visible = True
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub RedefineSizes()
        Dim nCol As Int16
        Try
            ' The font is rebuilt only when the size actually differs. The old font is disposed
            ' here, and CreateLabels then gives every label the new one.
            If F.Size <> nFontSize Then
                F.Dispose()
                F = New Font("Arial", nFontSize)
            End If
            ' At font size 10 the table is 256*10/8 = 320 pixels and the form 325 wide. Each Int16
            ' assignment rounds the scaled Double.
            nTableSize = nDefnTableSize * nFontSize / 8
            nHeight = F.Height
            Me.Width = nTableSize + 5
            ' The height covers eleven rows, matching what CreateLabels lays out: last trade, side
            ' headers, column captions, five levels, totals and two summary rows. A fixed 31
            ' pixels is added.
            Me.Height = (11 * nHeight) + 31
            aColPosn(0) = 0
            aColPosn1(0) = 0
            ' Columns 0 to 4 are scaled, each followed by a 1-pixel gap. At size 8 the depth grid
            ' columns start at 0, 26, 72, 131, 190 and 236.
            For nCol = 0 To aColWidth.GetUpperBound(0) - 1
                aColWidth(nCol) = (aDefnColWidth(nCol) * nFontSize / 8)
                aColPosn(nCol + 1) = aColPosn(nCol) + aColWidth(nCol) + 1
                aColWidth1(nCol) = (aDefnColWidth1(nCol) * nFontSize / 8)
                aColPosn1(nCol + 1) = aColPosn1(nCol) + aColWidth1(nCol) + 1
            Next
            ' The last column takes what remains, so each row ends exactly at nTableSize. At size
            ' 8 that gives 256 - 236 = 20 pixels in the depth grid and 256 - 197 = 59 in the
            ' summary rows, not their base widths.
            aColWidth(nCol) = nTableSize - aColPosn(nCol)
            aColPosn(nCol + 1) = nTableSize
            aColWidth1(nCol) = nTableSize - aColPosn1(nCol)
            aColPosn1(nCol + 1) = nTableSize
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub LoadLabels()
        Dim nIndex As Int16
        Try
            ' Creates one label per slot and adds it to Panel1 once. Later repaints only move and
            ' restyle these same labels.
            For nIndex = 0 To lblMD.GetUpperBound(0)
                lblMD(nIndex) = New Label
                Panel1.Controls.Add(lblMD(nIndex))
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Lays out every label from top to bottom. nY advances by one row height, plus a 1-pixel gap
    ''' between sections.
    ''' </summary>
    Private Sub CreateLabels()
        Dim nX, nW, nH As Int16
        Dim nY As Integer
        Try
            nY = 0

            nX = 0   ' time
            nW = aColWidth(0) + aColWidth(1) + aColWidth(2) + 2
            nH = nHeight
            ' The last-trade caption width scales from 71 pixels at size 8, where the caption is
            ' 68 wide.
            Dim nAnoth As Integer = 71 * nFontSize / 8
            Call CreateLabel(lblMD(cLBLLASTTRD0), nX, nY, nAnoth - 3, nH, ContentAlignment.MiddleLeft, True)
            SetLabelFont(lblMD(cLBLLASTTRD0), New Font(F.FontFamily, F.Size - 1, FontStyle.Bold))

            ' The value starts inside the caption's area, at x = 71 - 71/4.5 (about 55) at size 8,
            ' so BringToFront keeps it drawn over the caption.
            nX = CInt(nAnoth - nAnoth / 4.5)  'last trade 
            Call CreateLabel(lblMD(cLBLLASTTRD1), nX, nY, nTableSize - 1 - nAnoth + (nAnoth / 2), nH, ContentAlignment.MiddleLeft, True)
            lblMD(cLBLLASTTRD1).BringToFront()

            nY += nHeight + 1
            nX = aColPosn(0)
            ' The bid header spans columns 0 to 2 with their two gaps. The ask header takes the
            ' rest of the row from column 3.
            Call CreateLabel(lblMD(cLBLBIDHDR), nX, nY, nW, nH, ContentAlignment.MiddleCenter, False)
            SetLabelFont(lblMD(cLBLBIDHDR), New Font(F.FontFamily, F.Size + 1, FontStyle.Bold))

            nX = aColPosn(3)
            Call CreateLabel(lblMD(cLBLASKHDR), nX, nY, nTableSize - 1 - nW, nH, ContentAlignment.MiddleCenter, False)
            SetLabelFont(lblMD(cLBLASKHDR), New Font(F.FontFamily, F.Size + 1, FontStyle.Bold))

            Dim i, j As Int16
            For j = 0 To 5
                ' A 1-pixel gap follows the side headers and the column-caption row only, and the
                ' five level rows then sit flush. Row 0 gets header colors and rows 1 to 5 data
                ' colors.
                nY += nHeight + (IIf(j < 2, 1, 0))
                For i = 0 To 5
                    nX = aColPosn(i)
                    nW = aColWidth(i)
                    ' For example, level row j = 2 and column i = 3 (ask rate) give lblMD(2*6+3+4)
                    ' = lblMD(19), which is cLBLASKRT2.
                    Call CreateLabel(lblMD(j * 6 + i + 4), nX, nY, nW, nH, ContentAlignment.MiddleRight, j > 0)
                Next
            Next

            nY += nHeight + 1
            nX = aColPosn(0)
            ' The totals row mirrors the grid. The bid caption spans columns 0 and 1 with its
            ' value under the bid rate; the ask value sits under the ask rate with its caption
            ' over columns 4 and 5.
            Call CreateLabel(lblMD(cLBLTBQ0), nX, nY, aColWidth(0) + aColWidth(1) + 1, nH, ContentAlignment.MiddleRight, False)
            nX = aColPosn(2)
            Call CreateLabel(lblMD(cLBLTBQ1), nX, nY, aColWidth(2), nH, ContentAlignment.MiddleRight, False)
            nX = aColPosn(3)
            Call CreateLabel(lblMD(cLBLTAQ0), nX, nY, aColWidth(3), nH, ContentAlignment.MiddleRight, False)

            nX = aColPosn(4)
            Call CreateLabel(lblMD(cLBLTAQ1), nX, nY, aColWidth(4) + aColWidth(5) + 1, nH, ContentAlignment.MiddleLeft, False)

            ' The summary rows use the second width set. Row j and column i map to cLBLOPEN0 + 6j
            ' + i, so even columns hold captions and odd columns hold values.
            For j = 0 To 1
                nY += nHeight + 1
                For i = 0 To 5
                    nX = aColPosn1(i)
                    Call CreateLabel(lblMD(j * 6 + i + cLBLOPEN0), nX, nY, aColWidth1(i), nH, ContentAlignment.MiddleRight, True)
                Next
            Next
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Applies font, colors and geometry to an existing label; bData picks data colors instead of
    ''' header colors. The default alignment 64 is ContentAlignment.MiddleRight.
    ''' </summary>
    Private Overloads Sub CreateLabel(ByVal keyLabel As Label, ByVal nX As Int16, ByVal nY As Int16, ByVal nW As Int16, ByVal nH As Int16, Optional ByVal nAlignment As Int32 = 64, Optional ByVal bData As Boolean = False)
        Dim oLbl As Label
        Try
            oLbl = keyLabel

            SetLabelFont(oLbl, F)
            If bData Then
                oLbl.BackColor = clrLIGHTRED  'data cell color
                oLbl.ForeColor = Color.Black
            Else
                oLbl.BackColor = clrDARKRED   'header cell color
                oLbl.ForeColor = clrLIGHTRED   'header cell forecolor
            End If
            oLbl.Margin = New Padding(0)
            oLbl.Location = New Point(nX, nY)
            oLbl.Size = New Size(nW, nH)
            oLbl.TextAlign = nAlignment
            ' Clears only the local reference; Panel1 still owns the label.
            oLbl = Nothing
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Swaps a label's font and disposes the one it replaces. It skips the shared F and the panel's
    ''' font, which other labels may still use, and passing the label's current font disposes
    ''' nothing.
    ''' </summary>
    Private Sub SetLabelFont(ByVal keyLabel As Label, ByVal newFont As Font)
        Dim oldFont As Font = keyLabel.Font
        keyLabel.Font = newFont
        If oldFont IsNot keyLabel.Font AndAlso oldFont IsNot F AndAlso oldFont IsNot Panel1.Font Then oldFont.Dispose()
    End Sub

    ''' <summary>
    ''' Writes the fixed captions. Value labels stay empty until a Populate method runs.
    ''' </summary>
    Private Sub PopulateLabelsOnce()
        Me.lblMD(cLBLLASTTRD0).Text = "Last Trade"
        Me.lblMD(cLBLBIDHDR).Text = "Best 5 BIDS"
        Me.lblMD(cLBLASKHDR).Text = "Best 5 ASKS"
        Me.lblMD(cLBLBIDNO0).Text = "#"     'bid no
        Me.lblMD(cLBLBIDQTY0).Text = "Qty"  'bid qty
        Me.lblMD(cLBLBIDRT0).Text = "Rate" 'bid rate
        Me.lblMD(cLBLASKRT0).Text = "Rate" 'ask rate
        Me.lblMD(cLBLASKQTY0).Text = "Qty"     'ask qty
        Me.lblMD(cLBLASKNO0).Text = "#"  'ask no

        Me.lblMD(cLBLTBQ0).Text = "Tot BID Qty"      'total bid qty
        Me.lblMD(cLBLTAQ1).Text = "Tot ASK Qty"      'total ask qty

        Me.lblMD(cLBLOPEN0).Text = "O"   'open
        Me.lblMD(cLBLHIGH0).Text = "H"      'high
        Me.lblMD(cLBLTOTQTY0).Text = "Tot Qty"      'total Qty
        Me.lblMD(cLBLPCLOSE0).Text = "P"   'previous close
        Me.lblMD(cLBLLOW0).Text = "L"       'low
        Me.lblMD(cLBLAVGRT0).Text = "AvgRate"      'average rate
    End Sub

    ''' <summary>
    ''' Fills the last-trade and summary values from the cached broadcast record for the scrip. When
    ''' called from another thread, it re-enters itself on the UI thread through Invoke and waits
    ''' for that call to finish.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
        Dim Data As BcastData
        Dim index As Integer = -1

        Try
            If Me.InvokeRequired Then
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                ' The cache key joins the code and both characters, so code 1234 with "N" and "C"
                ' gives "1234NC". alBCastdata is read at the same index, so the two lists must
                ' stay parallel. With no match, the labels are left as they are.
                index = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
                If index >= 0 Then
                Else
                    Exit Sub
                End If
                Data = alBCastdata(index)

                Dim perChg As Double
                Dim prev As Double
                Dim net As Double
                prev = Data.LastRate
                net = Data.Close
                ' Percent change of the last rate against the close: a last rate of 105 and a
                ' close of 100 give 5.00. Because the values are Doubles, a zero close yields
                ' infinity or NaN rather than an exception.
                perChg = ((prev - net) / net) * 100
                If perChg > 0 Then
                    Me.lblMD(cLBLLASTTRD1).Text = CStr(Data.LastQty) & "@ Rs" & Format(Data.LastRate, "#,##.00") & " at " & Format(Data.Time, "HH:mm:ss") & ", %:" & Format(perChg, "#0.00")
                Else : Me.lblMD(cLBLLASTTRD1).Text = CStr(Data.LastQty) & "@ Rs" & Format(Data.LastRate, "#,##.00") & " at " & Format(Data.Time, "HH:mm:ss") & ", %:" & Format(perChg, "#0.00")
                End If

                Me.lblMD(cLBLOPEN1).Text = Format(Data.Open, "#,###.00")
                Me.lblMD(cLBLHIGH1).Text = Format(Data.High, "#,###.00")
                ' The "#" pattern shows a zero total quantity as an empty string.
                Me.lblMD(cLBLTOTQTY1).Text = Format(Data.TotalQty, "#")
                ' A close of -5 leaves the previous-close label untouched. Zero is written
                ' literally because "#,###.00" would render it as ".00".
                If Data.Close <> -5 Then
                    If Data.Close <> 0.0 Then
                        Me.lblMD(cLBLPCLOSE1).Text = Format(Data.Close, "#,###.00")
                    Else
                        Me.lblMD(cLBLPCLOSE1).Text = "0.00"
                    End If
                End If
                Me.lblMD(cLBLLOW1).Text = Format(Data.Low, "#,###.00")
                Me.lblMD(cLBLAVGRT1).Text = Format(Data.AvgRate, "#,###.00")
                ' PopulateLabelsData writes these totals too, and whichever runs last is what
                ' shows.
                Me.lblMD(cLBLTBQ1).Text = Format(Data.TotalBidQty, "#,##0")
                Me.lblMD(cLBLTAQ0).Text = Format(Data.TotalOffQty, "#,##0")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Fills the same labels from the values passed in rather than from the cache. It does not
    ''' check InvokeRequired, so it must be called on the UI thread.
    ''' </summary>
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInt32, ByVal sSymbol As String, ByVal LastRate As Double, ByVal LastQty As Long, ByVal Time As String, ByVal Open As Double, ByVal High As Double, ByVal PreClose As Double, ByVal Low As Double, ByVal AvgRate As Double, ByVal TotalBidQty As Long, ByVal TotalOffQty As Long, ByVal TotalQty As Long)
        Try
            ' An empty Time drops the time part. Otherwise Time must parse as a date; if it
            ' doesn't, CDate throws, the exception is logged and no later label is updated.
            If Time <> "" Then
                Me.lblMD(cLBLLASTTRD1).Text = CStr(LastQty) & "@ Rs" & Format(LastRate, "#,##.00") & " at " & Format(CDate(Time), "HH:mm:ss")
            Else
                Me.lblMD(cLBLLASTTRD1).Text = CStr(LastQty) & "@ Rs" & Format(LastRate, "#,##.00")
            End If

            Me.lblMD(cLBLOPEN1).Text = Format(Open, "#,###.00")
            Me.lblMD(cLBLHIGH1).Text = Format(High, "#,###.00")
            Me.lblMD(cLBLTOTQTY1).Text = Format(TotalQty, "#")
            If PreClose <> 0.0 Then
                Me.lblMD(cLBLPCLOSE1).Text = Format(PreClose, "#,###.00")
            Else
                Me.lblMD(cLBLPCLOSE1).Text = "0.00"
            End If
            Me.lblMD(cLBLLOW1).Text = Format(Low, "#,###.00")
            Me.lblMD(cLBLAVGRT1).Text = Format(AvgRate, "#,###.00")
            Me.lblMD(cLBLTBQ1).Text = Format(TotalBidQty, "#,##0")
            Me.lblMD(cLBLTAQ0).Text = Format(TotalOffQty, "#,##0")

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Puts one depth level in row 0 of a 1-by-6 grid, so PopulateLabelsData shows it as the first
    ''' level and fills the other four with zero defaults. More than six entries overrun the grid,
    ''' and the exception is only logged.
    ''' </summary>
    Public Sub PopulateData(ByVal Data() As String, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)
        Dim aNewData(0, 5) As String
        Dim nIndex As Integer
        Try
            For nIndex = 0 To Data.GetUpperBound(0)
                aNewData(0, nIndex) = Data(nIndex)
            Next
            Call PopulateLabelsData(aNewData, lTotalBidQty, lTotalOffQty)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Splits the record buffer into the grid. Entries 0 to 4 are bid levels in columns 0 to 2;
    ''' entries from 5 on are ask levels, mirrored into columns 5, 4 and 3 so the two rates meet in
    ''' the middle. Prices are divided by 100, so 123450 becomes 1234.50.
    ''' </summary>
    Public Sub PopulateDataCash_VSAT(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer_New)
        Dim aNewData(4, 5) As String
        Dim nIndex As Integer
        Try
            ' Entries past index 9 overrun the grid and stop the method before any label changes.
            ' With fewer than ten entries, the unfilled cells stay Nothing and show blank, because
            ' a grid of five rows never reaches the defaults.
            For nIndex = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If nIndex <= 4 Then
                    aNewData(nIndex, 0) = CInt(BidOf.RecordBuffer(nIndex).NumberOfOrders)
                    aNewData(nIndex, 1) = BidOf.RecordBuffer(nIndex).Quantity
                    aNewData(nIndex, 2) = Format(BidOf.RecordBuffer(nIndex).Price / 100, "##.00")
                Else
                    aNewData(nIndex - 5, 5) = CInt(BidOf.RecordBuffer(nIndex).NumberOfOrders)
                    aNewData(nIndex - 5, 4) = BidOf.RecordBuffer(nIndex).Quantity
                    aNewData(nIndex - 5, 3) = Format(BidOf.RecordBuffer(nIndex).Price / 100, "##.00")
                End If
            Next
            ' PopulateLabelsData handles the move to the UI thread, so this method can be called
            ' from any thread.
            Call PopulateLabelsData(aNewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same mapping as PopulateDataCash_VSAT for the other record layout.
    ''' </summary>
    Public Sub PopulateDataCash(ByVal BidOf As MCastTransmit.CashNSE_Trans.CashNSE_BidOffer)
        Dim aNewData(4, 5) As String
        Dim nIndex As Integer
        Try
            For nIndex = 0 To BidOf.RecordBuffer.GetUpperBound(0)
                If nIndex <= 4 Then
                    aNewData(nIndex, 0) = CInt(BidOf.RecordBuffer(nIndex).NumberOfOrders)
                    aNewData(nIndex, 1) = BidOf.RecordBuffer(nIndex).Quantity
                    aNewData(nIndex, 2) = Format(BidOf.RecordBuffer(nIndex).Price / 100, "##.00")
                Else
                    aNewData(nIndex - 5, 5) = CInt(BidOf.RecordBuffer(nIndex).NumberOfOrders)
                    aNewData(nIndex - 5, 4) = BidOf.RecordBuffer(nIndex).Quantity
                    aNewData(nIndex - 5, 3) = Format(BidOf.RecordBuffer(nIndex).Price / 100, "##.00")
                End If
            Next
            Call PopulateLabelsData(aNewData, BidOf.TBidQ, BidOf.TOffQ)
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub PopulateDataFNO(ByVal OI As MCastTransmit.CashNSE_Trans.FnoNSE_OI)
        Try
            ' Re-enters itself on the UI thread through Invoke, like the other entry points.
            If Me.InvokeRequired Then
                Dim d As New cbPopulateFnoLabels(AddressOf PopulateDataFNO)
                Me.Invoke(d, New Object() {OI})
            Else
                Dim aNewData(4, 5) As String
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the five depth levels into labels 10 to 39 (cLBLBIDNO1 + 6j + i) and the two totals,
    ''' on the UI thread through an Invoke that waits. A row j beyond NewData's first dimension gets
    ''' zero defaults, and the second dimension must have at least six columns.
    ''' </summary>
    Public Sub PopulateLabelsData(ByVal NewData(,) As String, ByVal lTotalBidQty As Long, ByVal lTotalOffQty As Long)
        Dim i, j As Int16
        Dim aDefaultData(,) As String
        Try
            If Me.InvokeRequired Then
                Dim d As New uPopulateLabelsData(AddressOf PopulateLabelsData)
                Me.Invoke(d, New Object() {NewData, lTotalBidQty, lTotalOffQty})
            Else
                Dim sDefaultData(,) As String = {{"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}, {"0", "0", "0.00", "0.00", "0", "0"}}
                aDefaultData = sDefaultData
                For j = 0 To 4
                    For i = 0 To 5
                        If NewData.GetUpperBound(0) >= j Then
                            Me.lblMD(j * 6 + i + cLBLBIDNO1).Text = NewData(j, i)
                        Else
                            Me.lblMD(j * 6 + i + cLBLBIDNO1).Text = aDefaultData(j, i)
                        End If
                    Next
                Next
                Me.lblMD(cLBLTBQ1).Text = Format(lTotalBidQty, "#,##0")
                Me.lblMD(cLBLTAQ0).Text = Format(lTotalOffQty, "#,##0")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Sub
#End Region

#Region "Form Resize"
    ''' <summary>
    ''' Remembers the size when a drag starts so ResizeEnd can tell whether the width or the height
    ''' changed.
    ''' </summary>
    Private Sub frmMarketDepth_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Me.nFrmHeight = Me.Height
        Me.nFrmWidth = Me.Width
    End Sub

    ''' <summary>
    ''' Turns the user's new size into a font size, then RePaintForm sets the form to the exact size
    ''' for that font. A width change takes precedence over a height change. A plain move leaves idx
    ''' at 0, so nothing is redrawn.
    ''' </summary>
    Private Sub frmMarketDepth_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Dim Points(28) As Integer 'Points can be got using the MarketDepthView
        ' Ascending heights searched by the height branch below; in that mapping, index k stands
        ' for font size k + 4.
        Points(0) = 108
        Points(1) = 119
        Points(2) = 141
        Points(3) = 152
        Points(4) = 174
        Points(5) = 185
        Points(6) = 207
        Points(7) = 218
        Points(8) = 240
        Points(9) = 251
        Points(10) = 273
        Points(11) = 284
        Points(12) = 306
        Points(13) = 328
        Points(14) = 339
        Points(15) = 361
        Points(16) = 372
        Points(17) = 394
        Points(18) = 405
        Points(19) = 427
        Points(20) = 438
        Points(21) = 460
        Points(22) = 471
        Points(23) = 493
        Points(24) = 504
        Points(25) = 526
        Points(26) = 537
        Points(27) = 559
        Points(28) = 581
        Dim idx As Integer = 0
        Dim i As Integer
        Try
            Call SnappingBottom(Me)
            If Me.nFrmWidth <> Me.Width Then ' to keep the minimum distance from rhs edge and rhs columns
                ' Inverts Width = 256 * size / 8 + 5. A width of 330 gives (325 * 8) / 256 =
                ' 10.16, rounded to 10 and then kept within 4 to 32.
                idx = CInt(((Me.Width - 5) * 8) / nDefnTableSize)

                If idx < 4 Then idx = 4
                If idx > 32 Then idx = 32
            ElseIf nFrmHeight <> Me.Height Then
                ' Heights below the first threshold give 4, and heights above the last give 28 + 4
                ' = 32.
                If Me.Height < Points(0) Then
                    idx = 4
                ElseIf Me.Height > Points(Points.GetUpperBound(0)) Then
                    idx = Points.GetUpperBound(0) + 4
                Else
                    ' Finds the interval (Points(i-1), Points(i)] that holds the height and picks
                    ' its nearer end. Height 130 lies in (119, 141], and 130 - 11.5 = 118.5 <=
                    ' 119, so idx = 5; height 135 gives 123.5 and idx = 6.
                    For i = 1 To Points.GetUpperBound(0)
                        If Me.Height > Points(i - 1) And Me.Height <= Points(i) Then
                            If Me.Height - (Points(i) - Points(i - 1) + 1) / 2 <= Points(i - 1) Then
                                idx = i + 3
                            Else
                                idx = i + 4
                            End If
                        End If
                    Next
                End If
            End If
            ' Repaints only when the size really changes; idx stays 0 when neither width nor
            ' height changed.
            If ((idx <> Me.nFontSize) And (idx > 0)) Then
                Me.nFontSize = idx
                Call RePaintForm()
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
#End Region

End Class
