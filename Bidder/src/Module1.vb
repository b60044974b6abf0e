' Shared application state and helpers: dashboard form references, order status colors, client
' lists and market-open flags. GetDate gives the login time plus a running stopwatch, and ErrorLog
' stamps each entry with that time before writing to g_ErrLog. GetDataRow and TextToDouble log
' their own errors and return an empty array or zero, while CheckClient tests a code against
' CTCLClientList by terminal type.
Option Explicit On
Option Strict On
Option Infer Off
Imports System.Data.SqlClient

Imports Functions

Public Module Module1

    ''' <summary>
    ''' GetDate adds this stopwatch's elapsed time to LoginDt, so the returned time advances only
    ''' while it runs.
    ''' </summary>
    Public g_StopWatch As New Stopwatch
    Public g_DailyAtivityLog As String = "\ActivityLog.txt"
    Public WithEvents g_frmDashBoard As New frmDashBoard
    Public g_OrderWindowPos As Object
    Public g_OrderRequestCode As String
    Public g_ClientCode As String


    Public g_TLClientCode As New Hashtable
    Public WithEvents g_frmOTB As New frmOTB
    ''' <summary>
    ''' CheckClient finds codes here with IndexOf on the trimmed text, so a string entry must match
    ''' exactly, including case.
    ''' </summary>
    Public CTCLClientList As New ArrayList
    Public g_ClientCodeForAutoFill As Object = New AutoCompleteStringCollection
    Public ReadOnly g_SendingToBELDAVEXColor As Color = Color.Chocolate
    Public ReadOnly g_RejByBELDAVEXColor As Color = Color.DarkOliveGreen
    Public ReadOnly g_XmittedColor As Color = Color.Orchid
    Public ReadOnly g_SentToExchColor As Color = Color.Olive
    Public ReadOnly g_RejByExchColor As Color = Color.DarkKhaki
    Public ReadOnly g_Pending_ModifiedColor As Color = Color.Blue
    Public ReadOnly g_CancelledColor As Color = Color.CadetBlue
    Public ReadOnly g_FrozenColor As Color = Color.DarkSlateGray
    Public ReadOnly g_Accepted As Color = Color.Maroon

    Public _IsMarketOpen As Boolean = False
    Public OFB_IsMarketOpen As Boolean = False

    Public g_ErrLog As String = Application.StartupPath & "\Logs"

    Public ReadOnly Property OFBMktStatus() As Boolean
        Get
            Return OFB_IsMarketOpen
        End Get
    End Property

    Public ReadOnly Property OFSMktStatus() As Boolean
        Get
            Return _IsMarketOpen
        End Get
    End Property

    Sub ShowOFSDashBoard(ByRef _frmDashBoard As Form)

        Try
            ' CType throws if the form is not a frmDashBoard; the error is logged and the earlier
            ' reference stays.
            Module1.g_frmDashBoard = CType(_frmDashBoard, frmDashBoard)
        Catch ex As Exception
            ErrorLog("Module1 : ShowOFSDashBoard : ", ex.ToString)
        End Try

    End Sub

    Function GetDate() As Date

        Try
            ' Example: LoginDt at 09:15:00 with 90 seconds elapsed gives 09:16:30.
            Return DateAdd(DateInterval.Second, g_StopWatch.Elapsed.TotalSeconds, GlobalParam.LoginDt)


        Catch ex As Exception
            ErrorLog(ex.StackTrace, ex.ToString)

        End Try

        Return Nothing

    End Function

    Sub ShowOFBDashBoard(ByRef _frmOTB As Form)

        Try
            Module1.g_frmOTB = CType(_frmOTB, frmOTB)
        Catch ex As Exception
            ErrorLog("Module1 : ShowOFSDashBoard : ", ex.ToString)
        End Try

    End Sub

    Public Event OFSOrderConfirmation(ByVal ConfirmationMessage As String, ByVal ClientCode As String)

    Public Event OFS_RMSConfirmation(ByVal Bytes() As Byte, ByVal Source As Short)

    Enum UserRole
        Client = 1
        Dealer = 2
        SupperUser = 3
    End Enum

    Enum OrderChangeStatus
        Modify = 1
        Cancel = 2
        Place = 3
    End Enum

    ''' <summary>
    ''' Per-thread flag allowing ErrorLog one nested attempt when writing the log itself fails, so a
    ''' lasting file error cannot recurse endlessly.
    ''' </summary>
    <ThreadStatic> Private m_InErrorLogRetry As Boolean

    Function ErrorLog(ByVal ClassNameFunctionName As String, ByVal ErrMessage As String) As Boolean

        Try

            Dim sLogEntry As String = vbNewLine & Format(GetDate, "dd-MMM-yyyy hh:mm:ss tt")

            sLogEntry &= ": " & Trim(ClassNameFunctionName) & " ---- " & vbNewLine

            sLogEntry &= ErrMessage & vbNewLine

            MyFileIO.WriteToFile(g_ErrLog, sLogEntry, False)
        Catch ex As Exception
            If Not m_InErrorLogRetry Then
                m_InErrorLogRetry = True
                Try
                    ErrorLog(ex.StackTrace, ex.ToString)
                Finally
                    ' Cleared in Finally so later errors on this thread can retry again even if
                    ' the nested attempt throws.
                    m_InErrorLogRetry = False
                End Try
            End If
        End Try

    End Function

    Public Function GetDataRow(ByVal DS As DataSet, ByVal sSQL As String) As DataRow()

        Dim myDRCollection() As DataRow = {}

        Try

            ' Only the first table is filtered; with no tables the empty array is returned.
            If DS.Tables.Count > 0 Then
                Try
                    ' sSQL is a DataTable.Select filter expression such as ClientCode = 'A1'; an
                    ' invalid one is logged and yields the empty array.
                    myDRCollection = DS.Tables(0).Select(sSQL)
                Catch ex As Exception
                    ErrorLog("GetDataRow", ex.ToString & vbNewLine & sSQL)
                End Try
            End If

            Return myDRCollection


        Catch ex As Exception
            ErrorLog("GetDataRow", ex.ToString & vbNewLine & sSQL)
            Return myDRCollection
        End Try

    End Function


    Public Function TextToDouble(ByVal sValue As String) As Double

        Try

            ' Blank or non-numeric text yields 0: "abc" gives 0, "12.5" gives 12.5.
            If Trim(sValue) = "" Or (Trim(sValue).Length = 0) Or (IsNumeric(sValue) = False) Then Return 0

            Return CType(sValue, Double)

        Catch ex As Exception
            ' After logging, the function ends without a Return, so the caller receives 0.
            ErrorLog(ex.StackTrace, ex.ToString)
        End Try

    End Function

#Region "Check Client blocked or Not"

    Public Function CheckClient(ByVal ClientCode As String, ByRef ValidationMsg As String, Optional ByVal bDisplayMessage As Boolean = True) As Boolean

        ' Dealer and Client terminals must find the code in CTCLClientList; a miss returns False
        ' whether or not a message is added.
        If GlobalParam.iClientType = eTerminalType.Dealer Or GlobalParam.iClientType = eTerminalType.Client Then
            If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                If (bDisplayMessage = True) Then
                    ValidationMsg &= "This is not a valid client code. Please Check it" & vbNewLine
                End If

                Return False
            End If
        ElseIf (GlobalParam.iClientType = eTerminalType.SubBroker Or GlobalParam.iClientType = eTerminalType.Broker Or GlobalParam.iClientType = eTerminalType.RM) Then
            ' SubBroker, Broker and RM terminals check the list only when no message is wanted, so
            ' with bDisplayMessage True any code passes; other terminal types always pass.
            If bDisplayMessage = False Then
                If CTCLClientList.IndexOf(ClientCode.Trim) < 0 Then
                    Return False
                End If
            End If
        End If
        Return True
    End Function
#End Region

End Module
