' Declares one index record: an ID, a time, the current value, up and down move counts and the
' closing value.
Namespace MCastTransmit
    Public Module Indices_Trans
        Public Structure NSEIndices
            Public IndexID As Byte
            Public Time As UShort
            Public IndexValue As UInteger
            Public NoOfUpMoves As UShort
            Public NoOfDownMoves As UShort
            Public ClosingIndex As UInteger
        End Structure
    End Module
End Namespace
