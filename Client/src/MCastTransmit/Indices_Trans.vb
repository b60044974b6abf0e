' Names a fixed set of indices as byte codes and defines a record that holds one index's code with
' its unsigned numeric readings.
Namespace MCastTransmit
Public Module Indices_Trans
    ''' <summary>
    ''' Byte-based, so identifiers stay within 0 to 255, and IndexID in NSEIndices occupies one
    ''' byte.
    ''' </summary>
    Public Enum IndicesNameEnum As Byte
        ''' <summary>
        ''' Codes run from 0 to 17 without gaps; a byte above 17 still converts to this enum but
        ''' matches no named member.
        ''' </summary>
        SPCnxNifty = 0
        SPCnxDefty = 1
        SPCnx500 = 2
        Cnx100 = 3
        CnxIT = 4
        BankNifty = 5
        CnxMidcap = 6
        CnxNiftyJunior = 7
        Sensex = 8
        MCXCOMDEX = 9
        MCXMETAL = 10
        MCXENERGY = 11
        MCXAGRI = 12
        MCXSCOMDEX = 13
        MCXSMETAL = 14
        MCXSENERGY = 15
        MCXSAGRI = 16
        MFGLOBALCI = 17
    End Enum
    ''' <summary>
    ''' Dim members of a Structure are Public, so any caller can read and set each field.
    ''' </summary>
    Public Structure NSEIndices
        Dim IndexID As IndicesNameEnum
        Dim Time As UInt16
        Dim IndexValue As UInt32
        Dim NoOfUpMoves As UInt16
        Dim NoOfDownMoves As UInt16
        Dim ClosingIndex As UInt32
    End Structure
End Module
End Namespace
