' Shows details of the bar under the mouse cursor as it moves over the volume chart, and dims the
' form while it is being resized. Defines value structures for five-level bid and offer depth,
' daily bars and intraday samples. The hover handler reads form-level state: ChartType and
' Interval pick the data list. DrawXWidth and DataStartRec turn a pixel position into a record
' index, and m_OpenRate and mPClose supply the open and close for non-zero chart types.
Imports TradeArrowsSDK.TradeArrowsSDK
Imports System.Math
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing

Partial Public Class frmChart
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Five bid levels kept as numbered price and quantity fields, not an array, so each level is
    ''' read by its field name.
    ''' </summary>
    Public Structure Best5Bid
        Public bidPrice1 As Single
        Public bidQty1 As Long
        Public bidPrice2 As Single
        Public bidQty2 As Long
        Public bidPrice3 As Single
        Public bidQty3 As Long
        Public bidPrice4 As Single
        Public bidQty4 As Long
        Public bidPrice5 As Single
        Public bidQty5 As Long
    End Structure

    ''' <summary>
    ''' Offer-side counterpart of Best5Bid, with the same five numbered price and quantity pairs.
    ''' </summary>
    Public Structure Best5Offer
        Public OfferPrice1 As Single
        Public OfferQty1 As Long
        Public OfferPrice2 As Single
        Public OfferQty2 As Long
        Public OfferPrice3 As Single
        Public OfferQty3 As Long
        Public OfferPrice4 As Single
        Public OfferQty4 As Long
        Public OfferPrice5 As Single
        Public OfferQty5 As Long
    End Structure

    ''' <summary>
    ''' One daily bar; mDate is a string and is put into the hover label unchanged.
    ''' </summary>
    Public Structure EOD
        Public mDate As String
        Public Open As Single
        Public High As Single
        Public Low As Single
        Public Close As Single
        Public Volume As Long
    End Structure

    ''' <summary>
    ''' One intraday sample; the hover label shows mDateTime, LTP, LTV, High and Low from it.
    ''' </summary>
    Public Structure Intraday
        Public mDateTime As String
        Public LTP As Single
        Public LTV As Long
        Public High As Single
        Public Low As Single
    End Structure

    Structure sTrendLines
        Dim X1Price As Long
        Dim X2Price As Long
    End Structure


    ''' <summary>
    ''' Maps the cursor's X position to a record of EODList or IntradayList and writes a
    ''' date/OHLC/volume summary into Label2.
    ''' </summary>
    Private Sub picVolume_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles picVolume.MouseMove

        Dim str As String = ""

        Try

            Dim buff As String = ""
            ' Exceptions raised here, such as a bad index, are swallowed without logging, so the
            ' label keeps its previous text.
            Try

                If ChartType = 0 Then
                    Dim RecNo As Long
                    ' The "/" is floating division and the result is rounded on assignment to
                    ' Long, e.g. e.X=50 with DrawXWidth=10 gives 5-1=4, then DataStartRec is
                    ' added.
                    RecNo = e.X / DrawXWidth - 1
                    RecNo = RecNo + DataStartRec
                    ' Only the upper bound is checked; a cursor past the last loaded record leaves
                    ' the label unchanged.
                    If EODList.GetUpperBound(0) < RecNo Then
                        Exit Sub

                    End If
                    buff = EODList(RecNo).mDate

                    buff = buff & "  O" & Format(EODList(RecNo).Open, "0.00") & "  H" & Format(EODList(RecNo).High, "0.00") & "  L" & Format(EODList(RecNo).Low, "0.00") & "  C" & Format(EODList(RecNo).Close, "0.00") & "  V" & EODList(RecNo).Volume

                    Dim str1 As String = "  V:" & EODList(RecNo).Volume & vbNewLine
                    str1 = str1 & "H:" & Format(EODList(RecNo).High, "0.00")
                    str1 = str1 & " L:" & Format(EODList(RecNo).Low, "0.00")

                Else
                    ' For Interval 0 the intraday list is used, but O and C come from m_OpenRate
                    ' and mPClose, not from the record.
                    If Interval = 0 Then
                        If DrawXWidth = 0 Then Exit Sub
                        Dim RecNo As Long
                        RecNo = e.X / DrawXWidth - 1
                        RecNo = RecNo + DataStartRec
                        If IntradayList.GetUpperBound(0) < RecNo Then
                            Exit Sub
                        End If
                        buff = IntradayList(RecNo).mDateTime
                        ' str holds the sample's LTP, which is shown after the summary.
                        str = Format(IntradayList(RecNo).LTP, "0.00")
                        buff = buff & "  O" & Format(m_OpenRate, "0.00") & "  H" & Format(IntradayList(RecNo).High, "0.00") & "  L" & Format(IntradayList(RecNo).Low, "0.00") & "  C" & Format(mPClose, "0.00") & "  V" & IntradayList(RecNo).LTV
                        Dim str1 As String = "  V:" & IntradayList(RecNo).LTV & vbNewLine
                        str1 = str1 & "H:" & Format(IntradayList(RecNo).High, "0.00")
                        str1 = str1 & "  L:" & Format(IntradayList(RecNo).Low, "0.00")
                    Else
                        ' Other intervals use EODList, still with m_OpenRate and mPClose for O and
                        ' C, and the record's Close goes into str.
                        If DrawXWidth = 0 Then Exit Sub
                        Dim RecNo As Long
                        RecNo = e.X / DrawXWidth - 1
                        RecNo = RecNo + DataStartRec
                        If EODList.GetUpperBound(0) < RecNo Then
                            Exit Sub

                        End If
                        buff = EODList(RecNo).mDate
                        str = Format(EODList(RecNo).Close, "0.00")
                        buff = buff & "  O" & Format(m_OpenRate, "0.00") & "  H" & Format(EODList(RecNo).High, "0.00") & "  L" & Format(EODList(RecNo).Low, "0.00") & "  C" & Format(mPClose, "0.00") & "  V" & EODList(RecNo).Volume

                        Dim str1 As String = "  V:" & EODList(RecNo).Volume & vbNewLine
                        str1 = str1 & "H:" & Format(EODList(RecNo).High, "0.00")
                        str1 = str1 & "  L:" & Format(EODList(RecNo).Low, "0.00")

                    End If


                End If

                ' In the ChartType 0 branch str stays empty, so only the summary is shown.
                Label2.Text = buff & "       " & str

            Catch myEx As Exception

            End Try

        Catch ex As Exception
            ErrorLog(Me.Name, "picVolume_MouseMove", ex.ToString)
        End Try

    End Sub

    Private Sub frmChart_ResizeBegin(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeBegin
        Try
            ' The form is semi-transparent while the user drags to resize it.
            Me.Opacity = 0.7
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_ResizeBegin", ex.ToString)
        End Try
    End Sub

    Private Sub frmChart_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            ' Full opacity comes back once the resize ends.
            Me.Opacity = 1
        Catch ex As Exception
            ErrorLog(Me.Name, "frmChart_ResizeEnd", ex.ToString)
        End Try
    End Sub

End Class
