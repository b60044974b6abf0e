''' <summary>
''' The dashboard's input box: the shared QUAVOTRA text box (case, data type, decimals, Enter as Tab).
''' </summary>
Public Class QUAVOTRA
    Inherits MyChart.QUAVOTRA
End Class
