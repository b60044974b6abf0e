''' <summary>
''' Lets the user pick the up and down chart colours, which are held in UpColor and DownColor, then
''' saves them through objChart and reloads the intraday chart. The two colour labels hold the
''' choices while the form is open; they are copied out only on OK. Every handler reports exceptions
''' through OnError rather than letting them escape.
''' </summary>
Public Class ChartSetting
    ''' <summary>
    ''' Carries the stack trace and the full exception text.
    ''' </summary>
    Public Event OnError(ByVal StackTrace As String, ByVal ErrMsg As String)

    Private Sub lblUpColor1_Click(sender As Object, e As EventArgs) Handles lblUpColor1.Click
        Try

            ' FullOpen shows the custom-colour panel at once; Cancel leaves the label's colour
            ' unchanged.
            Me.CD1.FullOpen = True
            If (Me.CD1.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If
            Me.lblUpColor1.BackColor = Me.CD1.Color

        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub


    Private Delegate Sub cCallLoadChart()
    Public Sub CallLoadChart()
        Try
            ' On a non-UI thread the method re-invokes itself on the form's thread, where the
            ' second call takes the Else branch.
            If Me.InvokeRequired Then
                Dim cCLChrt As New cCallLoadChart(AddressOf CallLoadChart)
                Me.Invoke(cCLChrt, New Object() {})
            Else
                objChart.LoadChart(True, ctlChart.eChartType.IntraDay)
            End If
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub lblDownColor1_Click(sender As Object, e As EventArgs) Handles lblDownColor1.Click
        Try
            Me.CD1.FullOpen = True
            If (Me.CD1.ShowDialog() = Windows.Forms.DialogResult.Cancel) Then
                Exit Sub
            End If
            Me.lblDownColor1.BackColor = Me.CD1.Color
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Try
            ' Cancel closes without copying, so colours picked before it are discarded.
            UpColor = Me.lblUpColor1.BackColor
            DownColor = Me.lblDownColor1.BackColor
            ' Order matters: copy colours, save settings, reload the chart, then close.
            objChart.SaveChartSetting(FChartSetting)
            objChart.LoadChart(True, ctlChart.eChartType.IntraDay)
            Me.Close()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Try
            Me.Close()
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub ChartSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' An ARGB of 0 (transparent black, also the value of Color.Empty) counts as unset;
            ' both colours then come from the defaults, element 0 up and element 1 down.
            If (UpColor.ToArgb = 0) Then
                Dim cCol(1) As System.Drawing.Color
                cCol = GetChrtDefaultColor()
                UpColor = cCol(0)
                DownColor = cCol(1)
            End If
            Me.lblUpColor1.BackColor = UpColor
            Me.lblDownColor1.BackColor = DownColor
        Catch ex As Exception
            RaiseEvent OnError(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
