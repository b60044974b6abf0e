' Holds application-wide settings and session state as shared fields, so any part of the program
' reads and writes one copy of each without creating an instance.
Option Explicit On
Public Class GlobalParam

    Public Shared AppLoginStatus As Boolean = False
    Public Shared ClearedInSession As Boolean = False

    Public Shared McastPort As Short


    Public Shared iClientType As Integer

    Public Shared bLogBrodcastFlag As Boolean = False
    Public Shared LoginDt As Date
    Public Shared ClearDt As Date


    Public Shared ServerLocalIP As String = "172.16.1.235"
    Public Shared ServerPublicIP As String = "203.0.113.10"


    ''' <summary>
    ''' Defaults to 10; stored as an Integer, so only whole percentages can be held.
    ''' </summary>
    Public Shared CashDiscQtyPercent As Integer = 10

    Public Shared PassWord As String


    Public Shared UserRole As Module1.UserRole



    Public Shared iPLM As Short
    Public Shared iIDBound As Short
    Public Shared iIDBound2 As Short
    Public Shared iPLMDefined As Short
    Public Shared iPLMsAllowed As Short

    Public Shared CreateGroupMaster As Boolean = False
    Public Shared IsChangeInFOScrip As Boolean = False

    ''' <summary>
    ''' Starts at 0 for each run of the process, because shared fields are reset only when the
    ''' application starts.
    ''' </summary>
    Public Shared MxLocalOrderID As Int32 = 0

    Public Shared BackGServerIP As String
    ''' <summary>
    ''' The TCP, interactive and broadcast ports are Int64 while McastPort is Short, so a caller
    ''' that copies one into the other must convert the value explicitly.
    ''' </summary>
    Public Shared BackGTCPPort As Int64

    Public Shared InteractiveIP As String

    Public Shared InteractivePort As Int64

    Public Shared BroadCIP As String

    Public Shared BroadCPort As Int64

    Public Shared BroadVSATIP As String

    Public Shared BroadCVSATPort As Int64

    Public Shared InteractiveLocalIP As String

    ' 1 : Public IP, 2 : Local IP
    Public Shared IsPublicOrLocalIP As Short

End Class
