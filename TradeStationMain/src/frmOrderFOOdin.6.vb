' Keeps the required-margin and available-margin labels of the order form in step with the
' quantity, limit price and client code fields. Each of the three LostFocus handlers applies the
' same gate on m_sOrderFor and m_Exch and checks the role and field contents. It then awaits
' WebSerMethod.MarginRequired with values read from form state and writes ReqMargin and AvlbMargin
' from the response body. A zero quantity or a failed role or field check sets both labels to 0,
' while a Nothing response leaves them as they were. Exceptions in each handler are caught and
' passed to ErrorLog.
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1Command
Imports Newtonsoft.Json
Imports System.Threading.Tasks
Imports Functions
Partial Public Class frmOrderFOOdin
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when the client code field loses focus. Only a role other than Client gets a margin
    ''' request here; a Client role falls to the Else branch, which zeroes both labels.
    ''' </summary>
    Private Async Function quavotraClientCode_LostFocusAsync(sender As System.Object, e As System.EventArgs) As Task Handles quavotraClientCode.LostFocus
        Try
            UserActionLog("frmOrderFOOdin", "quavotraClientCode_LostFocus", quavotraClientCode.Text)

            ' The manager mapping is updated before the order-for and exchange gate, so it runs on
            ' every focus loss, even when no margin is fetched.
            frmMDI.ChangeManagerMapping(quavotraClientCode.Text.Trim)
            ' Exits without touching the labels when m_sOrderFor is "S" or "C", or when m_Exch is
            ' "M". For example, m_sOrderFor "S" makes the inner test False, the Not makes it True,
            ' and the Function ends.
            If Not (m_sOrderFor <> "S" And m_sOrderFor <> "C") Or (m_Exch = "M") Then Exit Function
            If nudQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then

                ' The text is compared as a number, so "0" and "0.0" both match. Non-numeric text
                ' throws InvalidCastException, which the Catch logs while the labels keep their
                ' old values.
                If nudQty.Text = 0 Then
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0
                    Exit Function
                End If
                Dim CheckValue As Boolean
                ' A limit price that parses to 0 sends "Y" as the sixth argument; any other price
                ' sends "N".
                CheckValue = IIf(MyFunc.TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                Dim PreMarginCalculationData_Normal As Custom.OrdPreMarginCalculationV2Res
                PreMarginCalculationData_Normal = New Custom.OrdPreMarginCalculationV2Res()
                ' Buy/sell becomes "B" when m_BuySell is "0" and "S" otherwise. The product flag
                ' is "D" only when cmbCommIntraDel's text starts with "D", and "I" otherwise. An
                ' empty combo text makes Substring throw, which ends in the Catch. The old traded
                ' quantity and old order number are passed as they stand in form state.
                PreMarginCalculationData_Normal = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, CType(RequestType, String), IIf(m_BuySell = "0", "B", "S"), IIf(CheckValue = True, "Y", "N"), MyFunc.TextToDouble(quavotraLimitPrice.Text), nudQty.Text, m_OldTradedQty, IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I"), m_OldOrderNumber, "N"c)
                ' A Nothing result exits early and leaves whatever margins were shown before.
                If PreMarginCalculationData_Normal Is Nothing Then Exit Function
                lblRequiredM.Text = PreMarginCalculationData_Normal.body.ReqMargin
                lbllblAvailableM.Text = PreMarginCalculationData_Normal.body.AvlbMargin
            Else
                lblRequiredM.Text = 0
                lbllblAvailableM.Text = 0
            End If
        Catch ex As Exception
            ' Only the stack trace and message are recorded; the labels are not reset on failure.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the client-code handler, this one serves both roles. A Client role needs only a
    ''' quantity, while other roles also need a non-empty client code before a request is made.
    ''' </summary>
    Private Async Function nudQty_LostFocusAsync(sender As System.Object, e As System.EventArgs) As Task Handles nudQty.LostFocus

        Try
            If Not (m_sOrderFor <> "S" And m_sOrderFor <> "C") Or (m_Exch = "M") Then Exit Function
            ' Client-role branch; the client code field is not checked here.
            If nudQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then

                If nudQty.Text = 0 Then
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0
                    Exit Function
                End If
                Dim CheckValue As Boolean
                Dim Intraoffineorder As Boolean
                CheckValue = IIf(MyFunc.TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                Intraoffineorder = IIf(cmbOrderType.Text = "SL", True, False)
                Dim PreMarginCalculationData_Normal As Custom.OrdPreMarginCalculationV2Res
                PreMarginCalculationData_Normal = New Custom.OrdPreMarginCalculationV2Res()
                ' Same request as in the other branches, built from the same fields. A change to
                ' the argument list has to be made at all five MarginRequired call sites in the
                ' file.
                PreMarginCalculationData_Normal = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, CType(RequestType, String), IIf(m_BuySell = "0", "B", "S"), IIf(CheckValue = True, "Y", "N"), MyFunc.TextToDouble(quavotraLimitPrice.Text), nudQty.Text, m_OldTradedQty, IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I"), m_OldOrderNumber, "N"c)
                If PreMarginCalculationData_Normal Is Nothing Then Exit Function
                lblRequiredM.Text = PreMarginCalculationData_Normal.body.ReqMargin
                lbllblAvailableM.Text = PreMarginCalculationData_Normal.body.AvlbMargin
            ElseIf nudQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then

                ' Non-client branch, reached only when a client code has been entered.
                If nudQty.Text = 0 Then
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0
                    Exit Function
                End If
                Dim CheckValue As Boolean
                CheckValue = IIf(MyFunc.TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                Dim PreMarginCalculationData_Normal As Custom.OrdPreMarginCalculationV2Res
                PreMarginCalculationData_Normal = New Custom.OrdPreMarginCalculationV2Res()
                PreMarginCalculationData_Normal = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, CType(RequestType, String), IIf(m_BuySell = "0", "B", "S"), IIf(CheckValue = True, "Y", "N"), MyFunc.TextToDouble(quavotraLimitPrice.Text), nudQty.Text, m_OldTradedQty, IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I"), m_OldOrderNumber, "N"c)
                If PreMarginCalculationData_Normal Is Nothing Then Exit Function
                lblRequiredM.Text = PreMarginCalculationData_Normal.body.ReqMargin
                lbllblAvailableM.Text = PreMarginCalculationData_Normal.body.AvlbMargin
            Else
                ' Reached when the quantity is empty, or when a non-client role has no client
                ' code; both labels are zeroed.
                lblRequiredM.Text = 0
                lbllblAvailableM.Text = 0
            End If
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Repeats the quantity handler's role branches when the limit price loses focus, so an edited
    ''' price re-fetches margins with CheckValue recomputed from the new text.
    ''' </summary>
    Private Async Function quavotraLimitPrice_LostFocusAsync(sender As System.Object, e As System.EventArgs) As Task Handles quavotraLimitPrice.LostFocus
        Try
            If Not (m_sOrderFor <> "S" And m_sOrderFor <> "C") Or (m_Exch = "M") Then Exit Function
            If nudQty.Text <> "" And GlobalParam.UserRole = UserRole.Client Then

                If nudQty.Text = 0 Then
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0
                    Exit Function
                End If
                Dim CheckValue As Boolean
                CheckValue = IIf(MyFunc.TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                Dim PreMarginCalculationData_Normal As Custom.OrdPreMarginCalculationV2Res
                PreMarginCalculationData_Normal = New Custom.OrdPreMarginCalculationV2Res()
                PreMarginCalculationData_Normal = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, CType(RequestType, String), IIf(m_BuySell = "0", "B", "S"), IIf(CheckValue = True, "Y", "N"), MyFunc.TextToDouble(quavotraLimitPrice.Text), nudQty.Text, m_OldTradedQty, IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I"), m_OldOrderNumber, "N"c)
                If PreMarginCalculationData_Normal Is Nothing Then Exit Function
                lblRequiredM.Text = PreMarginCalculationData_Normal.body.ReqMargin
                lbllblAvailableM.Text = PreMarginCalculationData_Normal.body.AvlbMargin
            ElseIf nudQty.Text <> "" And GlobalParam.UserRole <> UserRole.Client And quavotraClientCode.Text <> "" Then

                If nudQty.Text = 0 Then
                    lblRequiredM.Text = 0
                    lbllblAvailableM.Text = 0
                    Exit Function
                End If
                Dim CheckValue As Boolean
                CheckValue = IIf(MyFunc.TextToDouble(quavotraLimitPrice.Text) = 0, True, False)
                Dim PreMarginCalculationData_Normal As Custom.OrdPreMarginCalculationV2Res
                PreMarginCalculationData_Normal = New Custom.OrdPreMarginCalculationV2Res()
                PreMarginCalculationData_Normal = Await WebSerMethod.MarginRequired(m_Exch, ExchType, m_ScripCode, CType(RequestType, String), IIf(m_BuySell = "0", "B", "S"), IIf(CheckValue = True, "Y", "N"), MyFunc.TextToDouble(quavotraLimitPrice.Text), nudQty.Text, m_OldTradedQty, IIf(cmbCommIntraDel.Text.Substring(0, 1) = "D", "D", "I"), m_OldOrderNumber, "N"c)
                If PreMarginCalculationData_Normal Is Nothing Then Exit Function
                lblRequiredM.Text = PreMarginCalculationData_Normal.body.ReqMargin
                lbllblAvailableM.Text = PreMarginCalculationData_Normal.body.AvlbMargin
            Else
                ' An empty quantity, or a non-client role without a client code, zeroes both
                ' labels here as well.
                lblRequiredM.Text = 0
                lbllblAvailableM.Text = 0
            End If
        Catch ex As Exception
            ' As in the other handlers, a failure is logged and the Task still completes normally.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Function


End Class
