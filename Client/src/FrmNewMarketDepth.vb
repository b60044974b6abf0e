''' <summary>
''' Shows the market depth and price summary for one scrip on a form. When the ScripAdd1 control
''' raises OnScripAdd, the handler clears the labels and stores the scrip's identity in this form
''' and in MarketDepth. It then calls BestBid_OI_Req and ReqForScripDetail. PopulateOtherLabels
''' later fills the price labels from the shared broadcast lists alBCastScripCodes and alBCastdata,
''' and it moves itself onto the UI thread when needed. SetScripDetailInfoEquity and
''' SetScripDetailInfoCommodity fill the DPR and 52-week labels from pipe-delimited replies. Escape
''' or Cancel closes the form.
''' </summary>
Public Class FrmNewMarketDepth


    Private m_sExch As String
    Property Exchange() As String
        Get
            Return m_sExch
        End Get
        Set(ByVal Value As String)
            m_sExch = Value
        End Set
    End Property

    Private sSymbol As String
    Property Symbol() As String
        Get
            Symbol = sSymbol
        End Get
        Set(ByVal Value As String)
            sSymbol = Value
            ' The title uses m_sExch as it stands at this moment, so Exchange must be set before
            ' Symbol. With Exchange "N" and Symbol "ACC" the title is "NSE :: ACC :: Market
            ' Depth", and any other exchange value gives the "BSE :: " prefix.
            Text = IIf(m_sExch = "N", "NSE :: ", "BSE :: ") & sSymbol & " :: Market Depth"
        End Set
    End Property

    Private sFullName As String
    Property FullName() As String
        Get
            FullName = sFullName
        End Get
        Set(ByVal Value As String)
            sFullName = Value
            lblFullname.Text = sFullName
        End Set
    End Property

    Private sTokenNo As String
    Property TokenNo() As String
        Get
            Return sTokenNo
        End Get
        Set(ByVal Value As String)
            sTokenNo = Value
        End Set
    End Property

    Private m_sExchType As String
    Property ExchType() As String
        Get
            Return m_sExchType
        End Get
        Set(ByVal Value As String)
            m_sExchType = Value
        End Set
    End Property

    Private Sub FrmNewMarketDepth_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub

    Private Sub ScripAdd1_OnScripAdd(ByVal Exch As String, ByVal ExchType As String, ByVal Scripcode As String, ByVal Symbol As String, ByVal ScripFullName As String) Handles ScripAdd1.OnScripAdd

        ' Resetting every label to 0 keeps values from the previously shown scrip from lingering
        ' until fresh data arrives.
        lbl52h.Text = 0
        lbl52l.Text = 0
        lblatp.Text = 0
        lblChangeP.Text = 0
        lbldpr.Text = 0
        lblFullname.Text = 0
        lblHigh.Text = 0
        LblLastRate.Text = 0
        lbllow.Text = 0
        lblopen.Text = 0
        lblpClose.Text = 0
        lblTotalQty.Text = 0
        lblvalue.Text = 0

        TokenNo = Scripcode
        Exchange = Exch

        ' The Me qualifier is required because the Symbol and ExchType parameters hide the
        ' properties of the same names.
        Me.Symbol = Symbol
        Me.ExchType = ExchType

        With MarketDepth
            .TokenNo = Scripcode
            .Exchange = Exch

            .Symbol = Symbol
            .ExchType = ExchType

            .BestBid_OI_Req()
        End With

        ' This replaces the 0 written to lblFullname during the reset above.
        lblFullname.Text = ScripFullName

        'Request for rest of data
        WebSerMethod.ReqForScripDetail(Scripcode, Exch, ExchType)

    End Sub

    Private Delegate Sub uPopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
    Public Sub PopulateOtherLabels(ByVal iScripCode As UInt32, ByVal Exch As Char, ByVal ExchType As Char)
        Try
            Dim inBCastPosn As Integer = -1

            ' Invoke blocks until the UI thread runs this same method with the same arguments, and
            ' that call takes the Else branch.
            If Me.InvokeRequired Then
                Dim d As New uPopulateOtherLabels(AddressOf PopulateOtherLabels)
                Me.Invoke(d, New Object() {iScripCode, Exch, ExchType})
            Else
                ' The lookup key joins code, exchange and type, so 500410, "N" and "C" give
                ' "500410NC". The same index is then read from alBCastdata. An unknown key exits
                ' and leaves the labels unchanged.
                inBCastPosn = alBCastScripCodes.IndexOf(iScripCode & Exch & ExchType)
                If inBCastPosn < 0 Then Exit Sub

                Dim oDataBcast As New BcastData
                oDataBcast = alBCastdata.Item(inBCastPosn)
                Dim changeper As Double

                ' For LastRate 105 and Close 100, the change is 5 and the percentage is 5 / 100 *
                ' 100 = 5, which is shown as "5.00".
                changeper = oDataBcast.LastRate - oDataBcast.Close
                changeper = changeper / oDataBcast.Close * 100

                If changeper > 0 Then
                    LblLastRate.Text = oDataBcast.LastQty & "@ Rs" & Format(oDataBcast.LastRate, "#,##.00") & " at " & Format(oDataBcast.Time, "HH:mm:ss") & ", %:" & Format(changeper, "#0.00")
                Else
                    LblLastRate.Text = oDataBcast.LastQty & "@ Rs" & Format(oDataBcast.LastRate, "#,##.00") & " at " & Format(oDataBcast.Time, "HH:mm:ss") & ", %:" & Format(changeper, "#0.00")
                End If

                lblChangeP.Text = Format(changeper, "#0.00")

                lblopen.Text = Format(oDataBcast.Open, "#,###.00")
                lblHigh.Text = Format(oDataBcast.High, "#,###.00")
                lblTotalQty.Text = Format(oDataBcast.TotalQty, "#,###")
                ' A Close of -5 leaves the previous-close label as it was. A Close of 0 is written
                ' as "0.00" because the "#,###.00" format would render zero as ".00".
                If oDataBcast.Close <> -5 Then
                    If oDataBcast.Close <> 0 Then
                        lblpClose.Text = Format(oDataBcast.Close, "#,###.00")
                    Else
                        lblpClose.Text = "0.00"
                    End If

                End If
                lbllow.Text = Format(oDataBcast.Low, "#,###.00")
                lblatp.Text = Format(oDataBcast.AvgRate, "#,###.00")
                ' The traded value is shown in thousands: TotalQty 2000 at AvgRate 150.5 gives
                ' 301000 / 1000, shown as "301.00 K".
                lblvalue.Text = Format(oDataBcast.TotalQty * oDataBcast.AvgRate / 1000, "#,###.00") & " K"

            End If
        Catch ex As Exception
            ' Errors are logged and not rethrown, so labels set before the failure keep their new
            ' values.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The equity reply reads fields 2, 7 and 9 of the pipe-split string. A blank string is
    ''' ignored, and a short or non-numeric reply ends in ErrorLog.
    ''' </summary>
    Public Sub SetScripDetailInfoEquity(ByVal sData As String)
        Try
            Dim FuturePosn As Integer = -1
            If sData.Trim = "" Then Exit Sub

            Dim arrData() As String = Split(sData, "|")

            If arrData.GetUpperBound(0) >= 0 Then
                lbldpr.Text = arrData(2)
                lbl52h.Text = Format(CDbl(arrData(7)), "#0.00")
                lbl52l.Text = Format(CDbl(arrData(9)), "#0.00")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Public Sub SetScripDetailInfoCommodity(ByVal sData As String)
        Try
            Dim FuturePosn As Integer = -1
            If sData.Trim = "" Then Exit Sub

            Dim arrData() As String = Split(sData, "|")


            If arrData.GetUpperBound(0) >= 0 Then
                ' The commodity layout takes DPR from field 3 and pads it with as many spaces as
                ' field 17 has characters. The 52-week values come from fields 20 and 21.
                lbldpr.Text = arrData(3) & Space(arrData(17).Length)
                lbl52h.Text = Format(CDbl(arrData(20)), "#0.00")
                lbl52l.Text = Format(CDbl(arrData(21)), "#0.00")
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub FrmNewMarketDepth_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Try

            ' Only Escape closes the form, and all other keys pass through unchanged.
            If e.KeyCode = Keys.Escape Then
                Me.Close()
            End If

        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
