' Declares completion callback types for three asynchronous web service calls, plus an enum of
' client connection kinds. Each delegate takes the sender and a typed event-args object for its
' own call. ClientConnectionTypes is marked for XML serialization, so XmlSerializer writes its
' members by name, such as VSAT, rather than as 3.
Namespace RealReports

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>
    Public Delegate Sub Add_Remove_UDPScrips_ReturnCompletedEventHandler(ByVal sender As Object, ByVal e As Add_Remove_UDPScrips_ReturnCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.9037.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/")>
    Public Enum ClientConnectionTypes As Integer
        NONE = 0
        InternetLocal = 1
        InternetPublic = 2
        VSAT = 3
    End Enum

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>
    Public Delegate Sub EODChartCompletedEventHandler(ByVal sender As Object, ByVal e As EODChartCompletedEventArgs)

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0")>
    Public Delegate Sub FetchMangerMarginCompletedEventHandler(ByVal sender As Object, ByVal e As FetchMangerMarginCompletedEventArgs)

End Namespace
