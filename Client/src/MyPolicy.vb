' Implements ICertificatePolicy so that acceptance of a server certificate is decided from the
' reported problem code alone.
Imports Client.InteractiveBSE
Imports C1.Win.C1Themes
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid
Imports Client.BitConverter
Imports System.Web.Services.Protocols
Imports System.Net
Imports Client.BOBchart
Imports System.Drawing.Color
Imports System.Windows.Forms.ToolTip
Imports System.Windows.Forms
Imports System.Web.Services

Public Class MyPolicy
    Implements ICertificatePolicy

    Function CheckValidationResult(ByVal srvPoint As System.Net.ServicePoint, ByVal cert As System.Security.Cryptography.X509Certificates.X509Certificate, ByVal request As System.Net.WebRequest, ByVal certificateProblem As Integer) As Boolean Implements System.Net.ICertificatePolicy.CheckValidationResult
        ' Accepts only when the code is zero; every nonzero problem code rejects, whatever the
        ' certificate, service point or request.
        Return certificateProblem = 0
    End Function
End Class
