' Defines codes and a header for a separate message set. TypesOfMsg numbers logon, order, trade
' and query messages, CapAdequcyClass gives paired category codes, and MsgHeader puts a slot
' number and a length ahead of the message type.
Imports System.Net.Sockets
Imports System.Runtime.InteropServices
Imports System.Web.Services.Protocols
Imports System.Web.Script.Serialization
Imports System.Math
Imports Newtonsoft.Json
Namespace InteractiveBSE
    ''' <summary>
    ''' Most codes come in pairs one apart, such as BANK_B 50 and BANK_S 51; OWN and CLIENT stand
    ''' alone.
    ''' </summary>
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
        '__________MkT Orders_______________
        ORDER_B_ADD_LIMIT = 1011
        ORDER_B_UPD_LIMIT = 1012
        ORDER_B_DEL_LIMIT = 1013

        ORDER_B_ADD_MARKET = 1021

        '__________SL Orders_______________
        ORDER_B_ADD_SL = 2501
        ORDER_B_UPD_SL = 2502
        ORDER_B_DEL_SL = 2503
        '______________________________________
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
    ''' Three four-byte fields under Pack 2 give a 12-byte header: SlotNo at 0, MsgLen at 4 and
    ''' MsgType at 8, since TypesOfMsg is an Integer enum.
    ''' </summary>
    <StructLayoutAttribute(LayoutKind.Sequential, Pack:=2)>
    Public Structure MsgHeader
        Dim SlotNo As Integer  'must always assigned on processor
        Dim MsgLen As Integer
        Dim MsgType As TypesOfMsg
    End Structure
End Namespace
