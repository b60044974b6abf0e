Namespace My

    Partial Friend Class MyApplication

        ''' <summary>
        ''' The launcher starts the terminal with its token and the QUALITY / NEWVERSION flags,
        ''' which the terminal hands back to the launcher when it restarts for a new version.
        ''' The MAC address the login waits for is read on its own thread meanwhile.
        ''' </summary>
        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Global.Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            g_CMDParameter_Quality = ""
            g_CMDParameter_Version = ""
            For Each sArg As String In e.CommandLine
                If sArg.ToUpper = "QUALITY" Then
                    g_CMDParameter_Quality = "QUALITY"
                ElseIf sArg.ToUpper = "NEWVERSION" Then
                    g_CMDParameter_Version = "NEWVERSION"
                End If
            Next
            ForMACAddress()
        End Sub

    End Class

End Namespace
