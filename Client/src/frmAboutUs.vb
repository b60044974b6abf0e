Public Class frmAboutUs
    Dim cRight As Color = Color.Linen
    Dim cLeft As Color
    Private Sub frmAboutUs_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Label6.Text = My.Application.Info.Version.ToString
            Label2.Text = My.Application.Info.Copyright
            lblInteractiveIP1.Text = InteractiveIP
            ' VSAT connections show the VSAT broadcast address, then " - ", then the regular one;
            ' other types show only the regular one.
            If stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT Then
                lblBroadcastIP1.Text = BroadVSATIP + " - " + BroadCIP
            Else
                lblBroadcastIP1.Text = BroadCIP
            End If
            txtAppPath.Text = Reflection.Assembly.GetExecutingAssembly.Location
            WebSerMethod.getIISIP()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Public so the IIS address can be set from outside the form after load.
    ''' </summary>
    Public Sub ShowIISIP(ByVal sIISIP As String)
        Try
            lblIISServer.Text = "IIS IP           : " + sIISIP
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
