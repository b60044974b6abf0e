''' <summary>
''' Help › About: the terminal's version and the addresses it works with (interactive and broadcast
''' servers, the web server's address as WhatISMyIP reports it through ShowIISIP).
''' </summary>
Public Class frmAboutUs

    Private Sub frmAboutUs_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Dim sBroadcast As String = IIf(stLogin.ConnectionType = Custom.ClientConnectionTypes.VSAT, BroadVSATIP & " - " & BroadCIP, BroadCIP)
            lblInfo.Text = "Version          : " & My.Application.Info.Version.ToString & vbCrLf & My.Application.Info.Copyright & vbCrLf & vbCrLf &
                "Interactive IP   : " & InteractiveIP & vbCrLf & "Broadcast IP     : " & sBroadcast & vbCrLf & vbCrLf & Reflection.Assembly.GetExecutingAssembly.Location
            WebSerMethod.getIISIP()
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Public Sub ShowIISIP(ByVal sIISIP As String)
        Try
            lblIISServer.Text = "IIS IP           : " & sIISIP
        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try
    End Sub
End Class
