''' <summary>
''' A delimited price file opened as a RecordSet with the fields Date, Open, High, Low, Close and
''' Volume (by position), and a 1-based record cursor.
''' </summary>
Public Class Database
    Dim m_RecordSet As RecordSet
    Dim RecordCount As Integer
    Dim Position As Integer

    Sub OpenDatabase(ByVal FileName As String, ByVal Delimiter As String)
        ' Splitting on both CR and LF and dropping empty entries accepts either line ending and
        ' skips blank lines; every remaining line, a header line included, becomes one record.
        Dim Lines() As String = System.IO.File.ReadAllText(FileName).Split(New Char() {vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
        Dim Names() As String = {"Date", "Open", "High", "Low", "Close", "Volume"}
        Dim Fields(5) As Field
        Dim Row As Integer, Col As Integer
        Dim Items() As String
        Dim dt As Date

        RecordCount = Lines.Length
        m_RecordSet = New RecordSet
        m_RecordSet.setDatabase(Me)
        For Col = 0 To 5
            Fields(Col) = New Field
            ' Each field gets slots 0 to RecordCount so that rows can be addressed from 1.
            Fields(Col).initialize(RecordCount, Names(Col))
            m_RecordSet.addField(Fields(Col))
        Next
        For Row = 1 To RecordCount
            Items = Lines(Row - 1).Split(Delimiter)
            ' Columns beyond the sixth are ignored, and missing trailing columns stay 0.
            For Col = 0 To Math.Min(5, UBound(Items))
                ' The first column is stored as an OLE Automation date number when it parses as a
                ' date; otherwise it goes through Val like the price columns, so text such as a
                ' header reads as 0.
                If Col = 0 AndAlso Date.TryParse(Items(0).Trim, dt) Then
                    Fields(0).setValue(Row, dt.ToOADate)
                Else
                    Fields(Col).setValue(Row, Val(Items(Col).Trim))
                End If
            Next
        Next
        MoveFirst()
    End Sub

    Sub CloseDatabase()
        m_RecordSet = Nothing
        RecordCount = 0
        Position = 0
    End Sub

    Function getRecordset() As RecordSet
        getRecordset = m_RecordSet
    End Function

    Function getRecordCount() As Integer
        getRecordCount = RecordCount
    End Function

    Sub MoveFirst()
        Position = 1
    End Sub

    Sub MoveNext()
        Position = Position + 1
    End Sub

    Function getPosition() As Integer
        getPosition = Position
    End Function

    Sub setPosition(ByVal NewPosition As Integer)
        Position = NewPosition
    End Sub
End Class
