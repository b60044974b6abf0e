' Holds process-wide session state as Shared fields: login and clear times, the password, market
' status per exchange, client type and role, connection endpoints, and per-segment trading and
' view permissions. There are no methods, so any code may read or overwrite these values at any
' time, and every reader sees the single shared copy.
Imports Custom
Class GlobalParam
    Public Shared LoginDt As DateTime
    Public Shared ClearDt As DateTime
    Public Shared PassWord As String
    Public Shared AppLoginStatus As Boolean = False
    Public Shared CashDiscQtyPercent As Integer = 10
    ''' <summary>
    ''' The MCX and NCDEX status objects are created when the class's shared fields are first
    ''' initialized; the three NSE and BSE entries below have no initializer and hold their type's
    ''' default value until assigned.
    ''' </summary>
    Public Shared MCXMktStatus As MCX_Market_Status = New MCX_Market_Status
    Public Shared NCDEXMktStatus As NCDEX_Market_Status = New NCDEX_Market_Status
    Public Shared NSECashMktStatus As MarketStatusResponse
    Public Shared NSEFnoMktStatus As MarketStatusResponse
    Public Shared BSECashMktStatus As MarketStatusResponse
    Public Shared ClearedInSession As Boolean = False
    Public Shared ScripMasterProcess As Boolean = False
    ''' <summary>
    ''' Stored as a plain Integer rather than ClientType, so it can hold values with no named enum
    ''' member; compare it against ClientType.Reseller or ClientType.Aliasuser.
    ''' </summary>
    Public Shared iClientType As Integer
    ''' <summary>
    ''' The iClientType values the code names: 6 is the reseller terminal that also trades the
    ''' proprietary accounts, 15 the alias (super) user.
    ''' </summary>
    Public Enum ClientType
        Reseller = 6
        Aliasuser = 15
    End Enum
    Public Shared UserRole As UserRole
    Public Shared RoleDescription As String

    Public Shared iPLMDefined As Short
    Public Shared iPLM As Short
    Public Shared iIDBound As Short
    Public Shared iIDBound2 As Short
    Public Shared iPLMsAllowed As Short
    Public Shared InteractiveIP As String
    Public Shared InteractivePort As Long
    Public Shared BroadCIP As String
    Public Shared BroadCPort As Long
    Public Shared BroadVSATIP As String
    Public Shared BroadCVSATPort As Long
    Public Shared InteractiveLocalIP As String
    Public Shared stLogin As ClientLoginRequestEnc
    Public Shared IsPublicOrLocalIP As Short
    ''' <summary>
    ''' Every Allowed flag without an initializer starts False, so each segment counts as not
    ''' allowed until code sets it.
    ''' </summary>
    Public Shared AllowedNseCash As Boolean
    Public Shared AllowedNseFO As Boolean
    Public Shared AllowedBseFO As Boolean
    Public Shared AllowedBseCash As Boolean
    Public Shared AllowedMCX As Boolean
    Public Shared AllowedNCDEX As Boolean
    Public Shared AllowedNSECurr As Boolean
    Public Shared AllowedBSECurr As Boolean
    Public Shared AllowedEquity As Boolean
    Public Shared AllowedCommodity As Boolean
    Public Shared AllowCurrency As Boolean
    Public Shared IsAliasOrderAllowed As Boolean = False
    ''' <summary>
    ''' This value is fixed in the code, while SupportingFile below is read from application
    ''' settings when shared fields are initialized.
    ''' </summary>
    Public Shared ExeDownloadPath As String = "https://updates.example/Tservice/Download/ExeVersion/TradeStationMain.exe" 'Live Path
    Public Shared SupportingFile As String = My.Settings.SupportingFileURL
    Public Shared MxLocalOrderID As Integer = 0
    Public Shared ViewRightsNSECurrency As Boolean
    Public Shared ViewRightsBSECurrency As Boolean
    Public Shared ViewRightsMCXSX As Boolean

    ''' <summary>
    ''' Like the Allowed flags, these view rights default to False until assigned.
    ''' </summary>
    Public Shared ViewRightsNSECash As Boolean
    Public Shared ViewRightsNSEFO As Boolean
    Public Shared ViewRightsBSECash As Boolean
    Public Shared ViewRightsBSEFO As Boolean
    Public Shared ViewRightsMCX As Boolean
    Public Shared ViewRightsNCDEX As Boolean
    Public Shared ViewRightsBSeCurr As Boolean
End Class
