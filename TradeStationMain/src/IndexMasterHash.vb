''' <summary>
''' One index of the index master (g_HashIndexId, keyed by IndexId), the way ScripMasterForHashTbl
''' holds a scrip: the texts of its IndexMaster row.
''' </summary>
Public Class IndexMasterHash
    Public IndexId As String
    Public ScripCode As String
    Public Exch As String
    Public IndexName As String
    Public DecimalPlace As String
    Public Active As String
    Public Divider As String
End Class
