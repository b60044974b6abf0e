''' <summary>
''' State the surveillance screens share: the manager's login, the back-office service, the
''' clients already looked up in Wire, the DataSets of the clientwise summary and the open forms.
''' </summary>
Public Module modGlobals
    ''' <summary>Manager login id, set through UserID of any screen; every service call passes it.</summary>
    Public gEmpId As String = ""
    Public gEmpName As String = ""
    ''' <summary>The manager's terminal password, asked again before contact and brokerage details.</summary>
    Public gPass As String = ""

    Public wserWire As New WebWireSurve.Service

    ''' <summary>Length of the last decompressed reply (the ByRef argument of DecompressDataSet, from MutualFund).</summary>
    Public i_gDsRecePay As Integer

    ''' <summary>Client codes already shown in Wire (also the code box's auto-complete list) and,
    ''' at the same index, their ClsClient.</summary>
    Public ClientsCollection As New AutoCompleteStringCollection
    Public ClientsClsCollection As New List(Of ClsClient)

    ''' <summary>Clientwise summary data: clients (Tables(0)) with their BOD figures, scrip rates and
    ''' margins, start-of-day holdings and today's trades of all the manager's clients, and the
    ''' per-scrip table of one client (dtClientScripSingle).</summary>
    Public DsClients As DataSet
    Public DsScrip As DataSet
    Public DsBOD As DataSet
    Public DsTrades As DataSet
    Public DsClientScrip As New DataSet

    Public objFrmMain As New frmMain
    Public objfrmShortClient As New frmShort
    Public objFmrScripwise As New frmScriptWise
    Public ObjDiaSingle As New DiaSingle

    ''' <summary>The Sett.dat written when there is none: every summary column visible, in CreateGrid's order.</summary>
    Public Function DefaultGridSettingStr() As String
        Dim sVal As String = ""
        For Each sCol As String In New String() {"ClientCode", "Group", "Alb", "Ghv", "Zhv", "Span", "Networth", "Ghvc", "RecePay", "Real_Alb", "Real_Ghv", "Real_Thv", "Real_Ghvc", "Real_Networth", "BuyValue", "SellValue", "NetValue", "Real_Span", "Opt Prem", "Opt SpanMrg", "Opt M2M", "M2M", "M2M %", "Nval_Times"}
            sVal &= sCol & ",1,1;"
        Next
        Return sVal
    End Function
End Module
