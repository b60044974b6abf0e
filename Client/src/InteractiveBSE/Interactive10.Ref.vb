' Defines the codes and the fixed binary header for InteractiveBSE messages: a Short-backed class
' enum, an Integer-backed message-type enum whose values travel in the header's MsgType field, and
' a header structure laid out for marshalling.
Imports System.Runtime.InteropServices

Namespace InteractiveBSE
#Region "My Constants"
Public Enum CapAdequcyClass As Short
    OWN = 20
    CLIENT = 30
    BANK_B = 50
    BANK_S = 51
    DFI_B = 60
    DFI_S = 61
    MF_B = 70
    MF_S = 71
    FII_B = 80
    FII_S = 81
    INS_B = 85
    INS_S = 86
    NRI_B = 87
    NRI_S = 88
End Enum
Public Enum TypesOfMsg As Integer
    Protocol = 0
    LOGON_REQ_RES = 1131
    LOGOFF_REQ_RES = 1132
    PwdChangeForced = 1133
    PwdChangeOptional = 1134

    IndexSensex = 1113

    ORDER_B_ADD_LIMIT = 1011
    ORDER_B_UPD_LIMIT = 1012
    ORDER_B_DEL_LIMIT = 1013
    ORDER_B_ADD_MARKET = 1021
    ORDER_B_ADD_SL = 2501
    ORDER_B_UPD_SL = 2502
    ORDER_B_DEL_SL = 2503
    ORDER_S_ADD_LIMIT = 1031
    ORDER_S_UPD_LIMIT = 1032
    ORDER_S_DEL_LIMIT = 1033
    ORDER_S_ADD_MARKET = 1041
    ORDER_S_ADD_SL = 2504
    ORDER_S_UPD_SL = 2505
    ORDER_S_DEL_SL = 2506

    TrdConfirm = 1521
    KillMinFill = 1531

    QueryMarketPic = 1111
    QueryIndex = 1112

    Ctrl_SENT2EXCH = 31000
End Enum
''' <summary>
''' With Pack:=2 and three 4-byte fields, the fields sit back to back in declaration order with no
''' padding, 12 bytes in all.
''' </summary>
<StructLayout(LayoutKind.Sequential, Pack:=2)> _
Public Structure MsgHeader
    Public SlotNo As Integer
    Public MsgLen As Integer
    Public MsgType As TypesOfMsg
End Structure
#End Region
End Namespace
