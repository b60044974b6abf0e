Imports System.Runtime.Serialization

' Binds the types a binary-remoting DataSet writes around its tables (System.Data reads the
' tables' schemas itself) and refuses any other, so the bytes build no object of their choice.
' The DataSet codecs of MutualFund and TradeStationMain both read with it.
Public Class DataSetBinder
    Inherits SerializationBinder
    Private Shared ReadOnly m_Types() As Type = {GetType(System.Data.DataSet), GetType(System.Data.SerializationFormat), GetType(System.Data.PropertyCollection), GetType(Version), GetType(ArrayList), GetType(BitArray), GetType(Hashtable), GetType(Guid)}
    Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
        For Each t As Type In m_Types
            If t.FullName = typeName Then Return t
        Next
        Throw New SerializationException("Type " & typeName & " is not part of a DataSet")
    End Function
End Class
