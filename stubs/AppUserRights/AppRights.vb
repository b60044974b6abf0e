' Stands in for AppUserRights.AppRights of the AppUserRights assembly: the rights of this build
' of the terminal and the way its users sign in. Both come from the host program's appSettings
' ("AppRights": 4 = client build, 5 = manager build; "LoginVia": a LoginVia name); a program
' without them is the client build whose users sign in with their phone number.
Public Class AppRights

    Public Enum LoginVia
        TTPRO
        TTPROClient
        ClientCode
        Email_ID
        OpenID
        Phone_No
    End Enum

    Public Shared MyRights As Integer = ReadRights()
    Public Shared MyLoginVia As LoginVia = ReadLoginVia()

    Private Shared Function ReadRights() As Integer
        Dim iRights As Integer
        If Integer.TryParse(System.Configuration.ConfigurationManager.AppSettings("AppRights"), iRights) Then Return iRights
        Return 4
    End Function

    Private Shared Function ReadLoginVia() As LoginVia
        Dim eVia As LoginVia
        If [Enum].TryParse(System.Configuration.ConfigurationManager.AppSettings("LoginVia"), True, eVia) Then Return eVia
        Return LoginVia.Phone_No
    End Function

End Class
