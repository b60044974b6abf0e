''' <summary>
''' Marks both classes serializable so alerts can be persisted. PriceAlertMaster wraps an untyped
''' ArrayList, whose contents must also be serializable. Each PriceAlert carries a scrip's rate,
''' total volume and percent change, with one Int16 indicator per figure.
''' </summary>
<Serializable()>
Public Class PriceAlertMaster
    Public PriAlert As New ArrayList
End Class

<Serializable()>
Public Class PriceAlert
    Public Property ID As Integer
    Public Property AlertDate As Date
    Public Property Exch As String
    Public Property ExchType As String
    Public Property Token As Integer
    Public Property ScripName As String
    Public Property Rate As Double
    Public Property TotVolume As Long
    Public Property PerChange As Decimal
    Public Property RateIndicator As Int16
    Public Property TotVolumeIndicator As Int16
    Public Property PerChangeIndicator As Int16
    Public Property message As String
End Class
