Namespace JalriMex
    
    Partial Public Class Service
        Inherits Global.System.Web.Services.Protocols.SoapHttpClientProtocol
        
    End Class
    
End Namespace
