' Holds process-wide session, login and connection settings as shared fields, so any code reads
' and writes them without an instance; nothing here guards concurrent access or checks values.
Option Explicit On
Option Strict On
Option Infer Off
Public Class GlobalParam

    Public Shared AppLoginStatus As Boolean = False
    Public Shared ClearedInSession As Boolean = False
    Public Shared bLogBrodcastFlag As Boolean = False
    Public Shared CreateGroupMaster As Boolean = False
    Public Shared UserRole As UserRole
    Public Shared IsChangeInFOScrip As Boolean = False

    Public Shared McastPort As Short
    ''' <summary>
    ''' GetDate adds the stopwatch's elapsed seconds to this value, so it has to be set before times
    ''' from GetDate mean anything.
    ''' </summary>
    Public Shared LoginDt As Date
    Public Shared ClearDt As Date
    Public Shared MxLocalOrderID As Integer = 0

    Public Shared CashDiscQtyPercent As Integer = 10
    Public Shared PassWord As String

    Public Shared BackGServerIP As String
    Public Shared BackGTCPPort As Long
    Public Shared InteractiveIP As String
    Public Shared InteractivePort As Long
    Public Shared BroadCIP As String
    Public Shared BroadCPort As Long
    Public Shared BroadVSATIP As String
    Public Shared BroadCVSATPort As Long
    Public Shared InteractiveLocalIP As String
    Public Shared IsPublicOrLocalIP As Short
    ''' <summary>
    ''' CheckClient compares this against eTerminalType values to decide how strictly client codes
    ''' are checked.
    ''' </summary>
    Public Shared iClientType As Integer
    Public Shared iPLMDefined As Short
    Public Shared iPLM As Short
    Public Shared iIDBound As Short
    Public Shared iIDBound2 As Short
    Public Shared iPLMsAllowed As Short

End Class
