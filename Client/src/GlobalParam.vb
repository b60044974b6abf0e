' Holds process-wide session state in Shared fields: login times and password, market status
' objects, server endpoints, client type and login-machine limits, and the local order counter.
' Because every member is Shared, all forms read and write one copy.
Option Strict On
Option Explicit On 

Imports System.IO
Imports System.IO.File
Imports System.Resources
Imports Custom
Imports Utility
Imports Microsoft.VisualBasic.FileIO

Friend Class GlobalParam

    ''' <summary>
    ''' Defaults to 10 until other code assigns a value.
    ''' </summary>
    Public Shared CashDiscQtyPercent As Integer = 10

    Public Shared LoginDt As DateTime
    Public Shared ClearDt As DateTime
    Public Shared PassWord As String

    ''' <summary>
    ''' The MCX and NCDEX status objects are created up front, while the three MarketStatusResponse
    ''' fields stay Nothing until they are assigned.
    ''' </summary>
    Public Shared MCXMktStatus As New MCX_Market_Status
    Public Shared NCDEXMktStatus As New NCDEX_Market_Status
    Public Shared NSECashMktStatus As MarketStatusResponse
    Public Shared NSEFnoMktStatus As MarketStatusResponse
    Public Shared BSECashMktStatus As MarketStatusResponse

    ''' <summary>
    ''' A value of 1 makes mutual-fund orders use the logged-in client code instead of the typed
    ''' one.
    ''' </summary>
    Public Shared iClientType As Int32
    Public Shared iPLMDefined As Int16 '' Physical Login Machine Defined
    Public Shared iPLM As Int16 '' Physical Login Machine Product(TTPro/Menu/Bracket) Allowed
    Public Shared iIDBound As Int16 '' DeviceID Defined
    Public Shared iIDBound2 As Int16 '' DeviceID for Product Defined
    Public Shared iPLMsAllowed As Int16 '' Physical Login Machine Allowed
    Public Shared InteractiveIP As String
    Public Shared InteractivePort As Long
    Public Shared BroadCIP As String
    Public Shared BroadCPort As Long
    Public Shared BroadVSATIP As String
    Public Shared BroadCVSATPort As Long
    Public Shared InteractiveLocalIP As String

    Public Shared stLogin As ClientLoginRequestEnc

    Public Shared IsPublicOrLocalIP As Int16 = 0 'Path Choose 0 Public 1 Local 

    Public Shared ExeDownloadPath As String = "http://downloads.example/download/TTAdvClient/TTmanager.exe"
    ''' <summary>
    ''' This is read once from the application settings when the class is first used.
    ''' </summary>
    Public Shared SupportingFile As String = My.Settings.SupportingFile

    Public Shared AppLoginStatus As Boolean = False

    Public Shared ClearedInSession As Boolean = False

    Public Shared ScripMasterProcess As Boolean = False

    ''' <summary>
    ''' Each confirmed mutual-fund order increments this counter before using it, so the first order
    ''' gets ID 1.
    ''' </summary>
    Public Shared MxLocalOrderID As Integer = 0
End Class
