' Fetches the margin required and available for the order being entered and shows them in
' lblRequiredM and lbllblAvailableM when the refresh button is clicked. The handler calls
' WebSerMethod.MarginRequired only for a non-zero quantity, and only when the order is not for "S"
' or "C" and the exchange is not "M". A client user needs only a quantity. Any other user also
' needs a client code.
Imports C1.Win
Imports Functions
Imports TradeStationMain.modMain
Imports Newtonsoft.Json
Imports Bidder
Imports System.Web.Script.Serialization
Imports UDPWraper
Imports TradeStationMain.WebSerMethod
Imports System.Math
Imports Custom
Imports System.Net.Http
Imports System.Net.Http.Headers
Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    Private Async Sub btnrefresh_Click_1(sender As Object, e As EventArgs) Handles btnrefresh.Click
        Try

            ' For order type "S" or "C", or exchange "M", nothing is done and both labels keep
            ' their current text.
            If (m_sOrderFor <> "S" And m_sOrderFor <> "C") AndAlso m_Exch <> "M" Then
                If nudQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then


                    ' A zero quantity resets both labels to 0 without calling the service.
                    If nudQty.Text = 0 Then
                        lblRequiredM.Text = 0
                        lbllblAvailableM.Text = 0

                    Else

                        Dim mret As Boolean
                        Dim res As New OrdPreMarginCalculationV2Res
                        ' A limit price of 0 is sent as flag "Y" and any other price as "N". Side
                        ' "0" maps to "B" and any other value to "S". A product whose text starts
                        ' with "D" maps to "D" and any other product to "I". For example, a price
                        ' of 0, m_BuySell "1" and "Delivery" send "Y", "S" and "D".
                        mret = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, True, False)

                        res = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, RequestType, IIf(m_BuySell = "0", "B", "S"), IIf(mret = True, "Y", "N"), TextToDouble(quavotraLimitPrice.Text), CLng(nudQty.Text), m_OldTradedQty, CChar(IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I")), m_OldOrderNumber, "N")


                        ' When the service returns Nothing, the labels keep their previous values.
                        If res IsNot Nothing Then
                            lblRequiredM.Text = res.body.ReqMargin
                            lbllblAvailableM.Text = res.body.AvlbMargin
                        End If
                    End If


                ElseIf nudQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then

                    If nudQty.Text = 0 Then
                        lblRequiredM.Text = 0
                        lbllblAvailableM.Text = 0

                    Else
                        Dim mret As Boolean
                        Dim res As New OrdPreMarginCalculationV2Res
                        mret = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, True, False)

                        res = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, RequestType, IIf(m_BuySell = "0", "B", "S"), IIf(mret = True, "Y", "N"), TextToDouble(quavotraLimitPrice.Text), CLng(nudQty.Text), m_OldTradedQty, CChar(IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I")), m_OldOrderNumber, "N")
                        If res IsNot Nothing Then
                            lblRequiredM.Text = res.body.ReqMargin
                            lbllblAvailableM.Text = res.body.AvlbMargin
                        End If
                    End If

                Else
                    ' This branch covers a blank quantity, or a non-client user with no client
                    ' code. Both labels are reset to 0.
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0

                End If
            End If
        Catch ex As Exception
            ' Failures, including the service call, are logged and swallowed, so the labels keep
            ' whatever they last showed.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

End Class
