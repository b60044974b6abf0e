' Pairs a display name with an Indicator value from STOCKCHARTXLib.
Imports STOCKCHARTXLib

Public Class IndicatorDefination


    Public Name As String
    Public Id As Indicator

End Class
