Public Class frmBlackScholes
    ''' <summary>
    ''' Val reads each box (text that does not start with a number reads as 0), days are turned into
    ''' years by dividing by 365, and percentages into fractions by dividing by 100; each price is
    ''' shown to two decimals with thousands separators.
    ''' </summary>
    Private Sub btnCompute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompute.Click
        Try
            UserActionLog("frmBlackScholes", "btnCompute_Click", g_OrderRequestCode)
            'computing the price of the call option
            quavotraCallValue.Text = Format(BlackScholes("C", Val(quavotraSharePrice.Text), Val(quavotraStrikePrice.Text), Val(quavotraTTE.Text) / 365, Val(quavotraIntRate.Text) / 100, Val(quavotraVolatility.Text) / 100), "#,###.00")
            'computing the price of the put option
            quavotraPutValue.Text = Format(BlackScholes("P", Val(quavotraSharePrice.Text), Val(quavotraStrikePrice.Text), Val(quavotraTTE.Text) / 365, Val(quavotraIntRate.Text) / 100, Val(quavotraVolatility.Text) / 100), "#,###.00")
        Catch ex As ArithmeticException
            MsgBox(ex.ToString())
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    Private Sub frmBlackScholes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'cehck whethere all the text boxes have valid values and accodingly enable or disable the compute button
            EnableComputeButton()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' One handler serves all five input boxes, so the button state is rechecked after every edit
    ''' in any of them.
    ''' </summary>
    Private Sub quavotraSharePrice_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles quavotraSharePrice.TextChanged, quavotraStrikePrice.TextChanged, quavotraTTE.TextChanged, quavotraIntRate.TextChanged, quavotraVolatility.TextChanged
        Try
            'cehck whethere all the text boxes have valid values and accodingly enable or disable the compute button
            EnableComputeButton()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Private Sub EnableComputeButton()
        Try
            ' Only emptiness is tested here, so any non-blank text enables the button.
            btnCompute.Enabled = Not (quavotraSharePrice.Text = "" Or quavotraStrikePrice.Text = "" Or quavotraTTE.Text = "" Or quavotraIntRate.Text = "" Or quavotraVolatility.Text = "")
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
    Public Function BlackScholes(ByVal CallPutFlag As String, ByVal S As Double, ByVal X As Double, ByVal T As Double, ByVal r As Double, ByVal v As Double) As Double
        Try
            Dim d1, d2 As Double
            ' Example: S=100, X=100, T=1, r=0.05, v=0.2 gives d1 = (0 + 0.07)/0.2 = 0.35 and d2 =
            ' 0.15, and the call comes to about 100·N(0.35) − 95.12·N(0.15) ≈ 10.45.
            d1 = (Math.Log(S / X) + (r + v ^ 2 / 2) * T) / (v * Math.Sqrt(T))
            d2 = d1 - v * Math.Sqrt(T)
            ' The flag is matched case-insensitively; a flag other than C or P matches neither
            ' branch, and the function returns its default of 0.
            If StrComp(CallPutFlag, "c", vbTextCompare) = 0 Then
                BlackScholes = S * NormalDist(d1) - X * Math.Exp(-r * T) * NormalDist(d2)
            ElseIf StrComp(CallPutFlag, "p", vbTextCompare) = 0 Then
                ' The put is priced with the same d1 and d2, using N(−d) for the lower tail.
                BlackScholes = X * Math.Exp(-r * T) * NormalDist(-d2) - S * NormalDist(-d1)
            End If
        Catch ex As ArithmeticException
            MsgBox(ex.ToString())
            ' Both catch paths return 0, so the caller always gets a number to format.
            BlackScholes = 0.0#
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            BlackScholes = 0.0#
        End Try
    End Function
    ''' <summary>
    ''' Approximates the standard normal cumulative probability with a fixed polynomial in K; no
    ''' return type is declared, so the result is an Object.
    ''' </summary>
    Public Function NormalDist(ByVal X As Double)
        Try
            Dim L As Object
            Dim K As Object
            L = Math.Abs(X)
            K = 1 / (1 + 0.2316419 * L)
            ' X/L is the sign of X (±1), and the X = 0 guard gives exactly 0.5; for negative X the
            ' sign makes the result 0.5 − (0.5 − tail), which is the tail value itself.
            NormalDist = 0.5 + If(X = 0, 0.0, X / L) * (0.5 - Math.Exp(-X * X / 2) / 2.506628 * (K * (0.3193815 + K * (-0.3565638 + K * (1.7814779 + K * (-1.821256 + K * 1.3302744))))))
        Catch ex As ArithmeticException
            MsgBox(ex.ToString())
            NormalDist = 0
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
            NormalDist = 0
        End Try
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            ' Closing is the only action of this button; no values are saved.
            Me.Close()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString())
        End Try
    End Sub
End Class
