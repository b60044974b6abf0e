' Holds a set of named fields, each a column of Double values read and written by row, and links
' them to a Database object that is only stored and returned. Each lookup by name passes through
' getIndex, which scans the fields in order. Because of Option Compare Text, these name matches
' ignore case. The fields sit in a 1-based array whose slot 0 is never filled, and FieldCount
' tracks the last used slot. Errors are mostly turned into error 1105.
Option Compare Text

Imports System.Runtime.InteropServices

<ProgId("RecordSet_NET.RecordSet")> _
Public Class RecordSet
    ''' <summary>
    ''' Used from index 1 to FieldCount. The array's upper bound equals FieldCount after each add or
    ''' remove.
    ''' </summary>
    Dim FieldData() As Field
    Dim FieldCount As Short
    Private m_Database As Database

    Sub setDatabase(ByRef NewDatabase As Database)
        m_Database = NewDatabase
    End Sub

    Function getDatabase() As Database
        getDatabase = m_Database
    End Function

    Sub addField(ByRef NewField As Field)
        FieldCount = FieldCount + 1
        ' Preserve keeps the earlier fields. Growing to FieldCount leaves slot 0 unused.
        ReDim Preserve FieldData(FieldCount)
        FieldData(FieldCount) = NewField
    End Sub

    Sub renameField(ByVal OldFieldName As String, ByVal NewFieldName As String)
        On Error GoTo ErrHandler
        Dim ReplaceFieldIndex As Short

        ' An unknown name raises 1110 in getIndex, but the handler below turns it into 1105.
        ReplaceFieldIndex = getIndex(OldFieldName)
        FieldData(ReplaceFieldIndex).setName(NewFieldName)
        Exit Sub

ErrHandler:
        Err.Raise(1105, "Recordset.renameField.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Sub

    Sub removeField(ByVal FieldName As String)
        On Error GoTo ErrHandler

        Dim Index As Short
        Dim OldFieldData() As Field
        Dim NewFieldIndex As Short
        Dim FieldIndex As Short

        'get the index for the field
        Index = getIndex(FieldName)

        ' Example: with 3 fields, removing index 2 copies F1 and F3 into OldFieldData(1..2).
        ' FieldData is then rebuilt as 1..2.
        if (FieldCount > 1) then
            'store the existing fields into an array
            ReDim OldFieldData(FieldCount - 1)
            For FieldIndex = 1 To FieldCount
                If Index <> FieldIndex Then
                    NewFieldIndex = NewFieldIndex + 1
                    OldFieldData(NewFieldIndex) = FieldData(FieldIndex)
                End If
            Next

            'redim and create FieldData with 1 less field
            FieldCount = FieldCount - 1
            ' ReDim without Preserve clears the array, which is why the survivors were copied out
            ' first.
            ReDim FieldData(FieldCount)

            'transfer data back to FieldData
            For FieldIndex = 1 To FieldCount
                FieldData(FieldIndex) = OldFieldData(FieldIndex)
            Next
        else
            ' Reached when the last remaining field is removed. A missing name has already raised
            ' an error in getIndex.
            ERASE FieldData
            FieldCount = 0
        end if

        Exit Sub
ErrHandler:
        Err.Raise(1105, "Recordset.removeFields.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Sub

    Function getValue(ByVal FieldName As String, ByVal RowIndex As Integer) As Double
        On Error GoTo ErrHandler
        Dim FieldIndex As Short

        FieldIndex = getIndex(FieldName)
        getValue = FieldData(FieldIndex).getValue(RowIndex)

        Exit Function
ErrHandler:
        Err.Raise(1105, "Recordset.getValue.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Function

    Sub setValue(ByVal FieldName As String, ByVal RowIndex As Integer, ByVal Value As Double)
        On Error GoTo ErrHandler
        Dim FieldIndex As Short

        FieldIndex = getIndex(FieldName)
        FieldData(FieldIndex).setValue(RowIndex, Value)
        Exit Sub
ErrHandler:
        Err.Raise(1105, "Recordset.setValue.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Sub

    Function getField(ByVal FieldName As String) As Field
        Dim FieldIndex As Short

        On Error GoTo ErrHandler
        FieldIndex = getIndex(FieldName)
        getField = FieldData(FieldIndex)
        Exit Function
ErrHandler:
        Err.Raise(1105, "Recordset.getField.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Function

    Function getIndex(ByVal FieldName As String) As Short
        Dim Index As Short
        Dim FoundField As Boolean

        ' This is a linear scan. With duplicate names, the first one found wins.
        For Index = 1 To FieldCount
            If FieldData(Index).getName() = FieldName Then
                ' The flag is needed because, with no match, the loop leaves Index at FieldCount +
                ' 1.
                FoundField = True
                Exit For
            End If
        Next

        If Not FoundField Then
            Err.Raise(1110, "Recordset.getIndex.InvalidFieldName", "Invalid FieldName")
        Else
            getIndex = Index
        End If
    End Function

    ''' <summary>
    ''' Takes a 1-based position, not a name. Position 0 or a position past FieldCount ends in error
    ''' 1105.
    ''' </summary>
    Function getName(ByVal FieldIndex As Integer) As String
        On Error GoTo ErrHandler

        getName = FieldData(FieldIndex).getName()
        Exit Function
ErrHandler:
        Err.Raise(1105, "Recordset.getName.ArrayOutOfBounds", "An unexpected out of bounds error has occured")
    End Function

    Function getFieldCount() As Short
        getFieldCount = FieldCount
    End Function

    ''' <summary>
    ''' Uses the same case-insensitive scan as getIndex, but returns False for an unknown name
    ''' instead of raising an error.
    ''' </summary>
    Function isValidField(ByVal FieldName As String) As Boolean
        Dim Index As Short

        For Index = 1 To FieldCount
            If FieldData(Index).getName() = FieldName Then
                isValidField = True
                Exit For
            End If
        Next
    End Function
End Class
