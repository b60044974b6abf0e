' SOAP client proxy whose endpoint comes from settings. When IsLocalFileSystemWebService accepts
' the URL, default credentials are switched on implicitly. The Url and UseDefaultCredentials
' properties share the useDefaultCredentialsSetExplicitly flag, so that leaving such a URL drops
' those implicit credentials but keeps any the caller set.
Option Strict On
Option Explicit On


Namespace JalriMex
    
    Partial Public Class Service
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        Public Sub New()
            MyBase.New
            ' This runs the shadowing Url setter, which tests MyBase.Url before assigning it.
            Me.Url = My.MySettings.Default.JalriMex_Service
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Because the flag is true, later Url changes never reset UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Property SecuredHeaderValue() As SecuredHeader
            Get
                Return Me.securedHeaderValueField
            End Get
            Set
                Me.securedHeaderValueField = value
            End Set
        End Property
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Example: start on an accepted URL, then set a rejected one. With the flag false,
                ' credentials revert to false.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' Marks the value as the caller's, so the Url setter leaves it alone.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
    End Class
    
End Namespace
