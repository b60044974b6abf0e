' Prices a call and a put option from five text boxes using the Black-Scholes formula. Every text
' change re-checks the boxes, and the compute button is enabled only when all five are non-empty.
' Clicking compute converts the inputs and calls BlackScholes once per option type. BlackScholes
' in turn calls NormalDist for the normal probabilities of d1 and d2. Arithmetic errors are shown
' in a message box, and other exceptions go to ErrorLog.
Imports System.Math
Imports System.Windows.Forms

Public Class frmBlackScholes

    Private Sub btnCompute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCompute.Click
        Try
            UserActionLog("frmBlackScholes", "btnCompute_Click", g_OrderRequestCode)

            ' Val returns 0 for text it cannot parse, so non-numeric input still computes. Days
            ' are divided by 365 to give years, and the rate and volatility are entered as
            ' percentages.
            quavotraCallValue.Text = Format(BlackScholes("C", Val(quavotraSharePrice.Text), Val(quavotraStrikePrice.Text), _
                        Val(quavotraTTE.Text) / 365, Val(quavotraIntRate.Text) / 100, Val(quavotraVolatility.Text) / 100), "#,###.00")
            quavotraPutValue.Text = Format(BlackScholes("P", Val(quavotraSharePrice.Text), Val(quavotraStrikePrice.Text), _
                        Val(quavotraTTE.Text) / 365, Val(quavotraIntRate.Text) / 100, Val(quavotraVolatility.Text) / 100), "#,###.00")

        Catch objE As ArithmeticException
            MsgBox(objE.ToString)
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub frmBlackScholes_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            ' Running the same check at load means the button starts disabled whenever any box is
            ' empty.
            EnableComputeButton()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub quavotraSharePrice_TextChanged(sender As System.Object, e As System.EventArgs) Handles quavotraIntRate.TextChanged, quavotraSharePrice.TextChanged, quavotraStrikePrice.TextChanged, quavotraTTE.TextChanged, quavotraVolatility.TextChanged
        Try
            EnableComputeButton()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub EnableComputeButton()
        Try
            ' Only emptiness is tested, so spaces or non-numeric text still enable the button. Or
            ' evaluates every comparison rather than short-circuiting.
            btnCompute.Enabled = Not (quavotraSharePrice.Text = "" Or quavotraStrikePrice.Text = "" Or quavotraTTE.Text = "" _
                                    Or quavotraIntRate.Text = "" Or quavotraVolatility.Text = "")
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
    'Black-Scholes Option Pricing Model
    Public Function BlackScholes(ByVal CallPutFlag As String, ByVal S As Double, ByVal X As Double, _
                ByVal T As Double, ByVal r As Double, ByVal v As Double) As Double
        Try
            Dim d1 As Double
            Dim d2 As Double
            ' Example: S=100, X=100, T=1, r=0 and v=0.2 give d1=(0+0.02)/0.2=0.1 and d2=-0.1, so
            ' the call is about 100*(0.5398-0.4602)=7.97. Double division does not throw, so a T
            ' or v of zero yields infinity or NaN rather than reaching the ArithmeticException
            ' handler.
            d1 = (Log(S / X) + (r + v ^ 2 / 2) * T) / (v * Sqrt(T))
            d2 = d1 - v * Sqrt(T)
            ' The flag is matched case-insensitively. Any flag other than c or p leaves the return
            ' value at its default of 0.
            If StrComp(CallPutFlag, "c", vbTextCompare) = 0 Then
                BlackScholes = S * NormalDist(d1) - X * Exp(-r * T) * NormalDist(d2)
            ElseIf StrComp(CallPutFlag, "p", vbTextCompare) = 0 Then
                BlackScholes = X * Exp(-r * T) * NormalDist(-d2) - S * NormalDist(-d1)
            End If
        Catch objE As ArithmeticException
            MsgBox(objE.ToString)
            BlackScholes = 0
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            BlackScholes = 0
        End Try
    End Function
    'The normal distribution of d1 and d2 is to be computed
    Public Function NormalDist(ByVal X As Double)
        Try
            ' These variables and the function's return value have no declared type, so they are
            ' Object.
            Dim AbsX
            Dim K
            AbsX = Abs(X)
            ' K falls toward 0 as AbsX grows, so the correction term vanishes and the result
            ' approaches 0 or 1.
            K = 1 / (1 + 0.2316419 * AbsX)
            ' X/AbsX is the sign of X, so a negative input returns 1 minus the result for its
            ' absolute value. X = 0 takes a sign of zero, so the result is exactly 0.5.
            NormalDist = 0.5 + If(X = 0, 0.0, X / AbsX) * (0.5 - Exp(-X * X / 2) / 2.506628 * K * (0.3193815 + K * (-0.3565638 + K * (1.7814779 + K * (-1.821256 + K * 1.3302744)))))
        Catch objE As ArithmeticException
            MsgBox(objE.ToString)
            NormalDist = 0
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
            NormalDist = 0
        End Try
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Try
            Me.Close()
        Catch ex As Exception
            Call ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
