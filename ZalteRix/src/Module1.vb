''' <summary>
''' Global hashtable, emptied by the connector whenever a call ends.
''' </summary>
Module Module1
    Public g_TLVerifyCli As New Collections.Hashtable()
End Module
