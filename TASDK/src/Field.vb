''' <summary>
''' One named column of values, kept at rows 1 to the record count; row 0 is never filled.
''' </summary>
Public Class Field
    Dim FieldName As String
    Dim Values() As Double

    Sub initialize(ByVal RecordCount As Integer, ByVal Name As String)
        ReDim Values(RecordCount)
        FieldName = Name
    End Sub

    Function getName() As String
        getName = FieldName
    End Function

    Sub setName(ByVal Name As String)
        FieldName = Name
    End Sub

    Function getValue(ByVal RowIndex As Integer) As Double
        getValue = Values(RowIndex)
    End Function

    Sub setValue(ByVal RowIndex As Integer, ByVal Value As Double)
        Values(RowIndex) = Value
    End Sub
End Class
