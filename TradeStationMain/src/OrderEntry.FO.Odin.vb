' Builds the window caption and the F&O order record for an order-entry form. HeaderText picks the
' title from the order side, the request type and the after-hours flag. getdetailsFO reads form
' controls and the form's m_ fields into a FOorderDetails object. Both depend on m_BuySell,
' m_RequestType and m_AfterHours being set before they are called. Exceptions in either method are
' logged through ErrorLog rather than raised, so getdetailsFO returns Nothing on failure and
' callers must check for it.
Imports Custom
Imports Functions.MyFunc

Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form


    Public Sub HeaderText()
        Try
            ' A side of -1 means unset and is treated as sell, so one of the four branches below
            ' still matches when m_AfterHours is "Y" or "N".
            If m_BuySell = -1 Then
                m_BuySell = OrderBuySell.SELL
            End If
            ' m_RequestType 0 places, 1 modifies and any other value cancels. If m_AfterHours is
            ' neither "Y" nor "N", no branch runs and the caption stays as it was.
            If m_BuySell = OrderBuySell.BUY And m_AfterHours = "Y" Then : Text = IIf(m_RequestType = 0, "Place Buy Order for after hour", IIf(m_RequestType = 1, "Modify Buy Order for after hour", "Cancel Buy Order for after hour"))
            ElseIf m_BuySell = OrderBuySell.BUY And m_AfterHours = "N" Then : Text = IIf(m_RequestType = 0, "Place Buy ", IIf(m_RequestType = 1, "Modify Buy ", "Cancel Buy ")) : Text = Text + " Order"
            ElseIf m_BuySell = OrderBuySell.SELL And m_AfterHours = "Y" Then : Text = IIf(m_RequestType = 0, "Place Sell Order for after hour", IIf(m_RequestType = 1, "Modify Sell Order for after hour", "Cancel Sell Order for after hour"))
            ElseIf m_BuySell = OrderBuySell.SELL And m_AfterHours = "N" Then : Text = IIf(m_RequestType = 0, "Place Sell ", IIf(m_RequestType = 1, "Modify Sell ", "Cancel Sell ")) : Text = Text + " Order"
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Function getdetailsFO() As FOorderDetails
        Try
            Dim sCode As String = ""
            ' Client-role users always submit under their logged-in code, while other roles use
            ' the code typed into the form.
            If GlobalParam.UserRole = Module1.UserRole.Client Then : sCode = g_ClientCode : Else : sCode = quavotraClientCode.Text : End If

            Dim fOorderDetails As New FOorderDetails

            With fOorderDetails

                .sClientCode = sCode.Trim
                .iRequestType = m_RequestType
                .sBuySell = IIf(m_BuySell = OrderBuySell.BUY, "BUY", "SELL")
                .sSymbol = quavotraSymbol.Text
                ' The spinner value goes through a string and a double before CLng, which rounds
                ' halves to even, so 2.5 becomes 2.
                .lQty = CLng(TextToDouble(CStr(nudQty.Value)))
                .dOldOrderNumber = m_OldOrderNumber
                .iOldOrderVolume = m_OldOrderVolume
                .iOldTradedQty = m_OldTradedQty
                .lExchOrderTime = m_ExchOrderTime
                .sExch = m_Exch
                .sExchType = m_ExchType
                .sInstrument = quavotraInstrument.Text
                .lExpiryDt = lExpiryDt
                .dStrikePrice = TextToDouble(cmbStrikePrice.Text)
                .sOptionType = m_OptionType
                ' A limit price that parses to zero marks the order as at-market, and dLimitRate
                ' then carries that zero.
                .bAtMarket = IIf(TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                .dLimitRate = TextToDouble(quavotraLimitPrice.Text)
                .dTriggerRate = TextToDouble(quavotraTriggerPrice.Text)
                .bIOC = IIf(cmbValidity.Text = "IOC", True, False)
                .bStopLoss = IIf(cmbOrderType.Text = "SL", True, False)
                .iScripCode = m_ScripCode
                .sAfterHours = m_AfterHours
                .LocalOrderID = 0
                .IsBulkUpLoad = False
                .IsDuplicateOrder = False
                ' Only the first entry counts as false, so any other index, including -1 with
                ' nothing selected, sets bProCli to True.
                .bProCli = IIf(cmbProCli.SelectedIndex = 0, False, True)
                .lTerminalID = m_lTerminalID
                .p_sALIASCode = QuavotraAliasCode.Text.Trim
                .SLTriggered = m_bSLTriggered
                .sUniqueOrderID = ""
                ' When m_sOrderFor is "S" or "C", it is used as is. Otherwise the first letter of
                ' the product combo is taken, so "Intraday" gives "I". Empty combo text makes
                ' Substring throw, which ends in Nothing.
                .sOrdProduct = If(m_sOrderFor <> "S" AndAlso m_sOrderFor <> "C", cmbCommIntraDel.Text.Substring(0, 1), m_sOrderFor)
                .lDisQty = 0
                .SliceEnable = SliceEnable
                .Qtylimit = Qtylimit
                .Maxlot = Maxlot
                .Slot = Slot
                .SlotEntered = txtslicelotsize.Text
                .checkslicingbylot = IIf(ChkSlicingByLot.CheckState <> 0, True, False)
                .MarketLot = m_MarketLot
                .orderinprogress = m_OrderInProgress
                .realrate = m_CurrentRate
                .oldbrokerorderid = m_OldBrokerOrderID
                ' Blank trail text gives 0; CDbl throws on non-numeric trail text, so that input ends in Nothing.
                .Trail = If(QuavotraTrail.Text.Trim = "", 0.0, CDbl(QuavotraTrail.Text.Trim))
                ' Validity text outside these six values leaves OrdValidity at its default.
                If cmbValidity.SelectedItem = "DAY" Then : .OrdValidity = OrderValidity.Day
                ElseIf cmbValidity.SelectedItem = "GTD" Then : .OrdValidity = OrderValidity.GTD
                ElseIf cmbValidity.SelectedItem = "GTC" Then : .OrdValidity = OrderValidity.GTC
                ElseIf cmbValidity.SelectedItem = "IOC" Then : .OrdValidity = OrderValidity.IOC
                ElseIf cmbValidity.SelectedItem = "EOS" Then : .OrdValidity = OrderValidity.EOS
                ElseIf cmbValidity.SelectedItem = "FOK" Then : .OrdValidity = OrderValidity.FOK
                End If
            End With

            Return fOorderDetails
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
        ' Reached only after a caught exception.
        Return Nothing
    End Function

End Class
