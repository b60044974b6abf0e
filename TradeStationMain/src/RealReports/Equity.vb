' A SOAP client for an equity reporting web service, built on SoapHttpClientProtocol, whose
' endpoint comes from application settings. It holds a caller-supplied SecuredHeader, one
' SendOrPostCallback field per remote operation, and a completion event for each of several
' operations. The constructor sets the endpoint and decides the initial credential policy. The
' shadowed Url and UseDefaultCredentials properties share a flag that tracks whether credentials
' were chosen explicitly. Changing Url can therefore switch default credentials off, but only when
' the client moves from a local file-system endpoint to a non-local one and nobody has set
' credentials directly.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Namespace RealReports

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.9037.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="EquitySoap", [Namespace]:="http://tempuri.org/")>  _
    Partial Public Class Equity
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Backing field for SecuredHeaderValue; it stays Nothing until a caller assigns a header.
        ''' </summary>
        Private securedHeaderValueField As SecuredHeader

        ''' <summary>
        ''' The fields from here down to OTB and combined-book entries each hold a
        ''' SendOrPostCallback for one operation, the delegate type used to marshal work through a
        ''' SynchronizationContext. They are declared with no value and start as Nothing.
        ''' </summary>
        Private MarginInfoOperationCompleted As System.Threading.SendOrPostCallback

        Private FetchMangerMarginOperationCompleted As System.Threading.SendOrPostCallback

        Private UpdateClientAllotedMarginOperationCompleted As System.Threading.SendOrPostCallback

        Private HoldingOperationCompleted As System.Threading.SendOrPostCallback

        Private PivotValueOperationCompleted As System.Threading.SendOrPostCallback

        Private HoldingNewOperationCompleted As System.Threading.SendOrPostCallback

        Private HoldingXMLOperationCompleted As System.Threading.SendOrPostCallback

        Private OrdersBookOperationCompleted As System.Threading.SendOrPostCallback

        Private OrdersBookXMLOperationCompleted As System.Threading.SendOrPostCallback

        Private OrdersBookXMLNewOperationCompleted As System.Threading.SendOrPostCallback

        Private SpreadOrderBookOperationCompleted As System.Threading.SendOrPostCallback

        Private SpreadOrderBookForManagerOperationCompleted As System.Threading.SendOrPostCallback

        Private TradesBookOperationCompleted As System.Threading.SendOrPostCallback

        Private TradesBookNewOperationCompleted As System.Threading.SendOrPostCallback

        Private TradesBookDSOperationCompleted As System.Threading.SendOrPostCallback

        Private TickDataOperationCompleted As System.Threading.SendOrPostCallback

        Private TickDataNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetHistoricalTickDataOperationCompleted As System.Threading.SendOrPostCallback

        Private GetScripDetailOperationCompleted As System.Threading.SendOrPostCallback

        Private OrderRejectedByRMSOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLatestScripUpdateOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLatestScripUpdateNewOperationCompleted As System.Threading.SendOrPostCallback

        Private EODChartOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLastIntraDayChartOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLastThreeDayChartOperationCompleted As System.Threading.SendOrPostCallback

        Private GetLastThreeDayChartNewOperationCompleted As System.Threading.SendOrPostCallback

        Private OrderBookForAllClientOperationCompleted As System.Threading.SendOrPostCallback

        Private OrderBookForAllClientXMLOperationCompleted As System.Threading.SendOrPostCallback

        Private OrdersBookForManagerOperationCompleted As System.Threading.SendOrPostCallback

        Private TradeBookForAllClientOperationCompleted As System.Threading.SendOrPostCallback

        Private TradeBookForAllClientNewOperationCompleted As System.Threading.SendOrPostCallback

        Private TradeBookOfAllClientOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClearBalanceOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTradeConfirmationOperationCompleted As System.Threading.SendOrPostCallback

        Private GetTradeConfirmationNewOperationCompleted As System.Threading.SendOrPostCallback

        Private GetOrderConfirmationForMobileOperationCompleted As System.Threading.SendOrPostCallback

        Private SLTriggeredStatusOperationCompleted As System.Threading.SendOrPostCallback

        Private getClientOrderCountOperationCompleted As System.Threading.SendOrPostCallback

        Private GetVSAT_BlockRequestOperationCompleted As System.Threading.SendOrPostCallback

        Private Add_Remove_UDPScrips_ReturnOperationCompleted As System.Threading.SendOrPostCallback

        Private MarketDepth_UDPScrips_ReturnOperationCompleted As System.Threading.SendOrPostCallback

        Private RemoveAll_UDP_ScripOperationCompleted As System.Threading.SendOrPostCallback

        Private OFSScripMasterOperationCompleted As System.Threading.SendOrPostCallback

        Private OFSCategoriesOperationCompleted As System.Threading.SendOrPostCallback

        Private OFSOrdersBookOperationCompleted As System.Threading.SendOrPostCallback

        Private HoldingV1OperationCompleted As System.Threading.SendOrPostCallback

        Private OrdersBookCombinedEqCommOperationCompleted As System.Threading.SendOrPostCallback

        Private TradesBookCombinedEqCommOperationCompleted As System.Threading.SendOrPostCallback

        Private Holdingcomm_xmlOperationCompleted As System.Threading.SendOrPostCallback

        Private GetClientDPDetailsOperationCompleted As System.Threading.SendOrPostCallback

        Private OTBOrdersBookOperationCompleted As System.Threading.SendOrPostCallback

        Private OTBScripMasterOperationCompleted As System.Threading.SendOrPostCallback

        Private TradesBookCombinedEqCommV1OperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' This flag is True once credentials count as deliberately chosen, either by the caller or
        ''' by the constructor for a non-local endpoint. The Url setter checks it so it never
        ''' overrides such a choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        Public Sub New()
            MyBase.New
            ' The assignment goes through the shadowed Url setter below, while
            ' useDefaultCredentialsSetExplicitly still holds its default False.
            Me.Url = My.MySettings.Default.RealReports_Equity
            ' For a local file-system endpoint the client turns on default credentials. Doing so
            ' through the shadowed setter sets the flag to True, so the next line resets it to
            ' False. That reset marks the choice as automatic, which lets a later switch to a
            ' remote Url turn it off again.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' For any other endpoint the flag is set to True immediately, so later Url changes
                ' never touch UseDefaultCredentials.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub

        ''' <summary>
        ''' Only reads and writes securedHeaderValueField; no copying or validation happens here.
        ''' </summary>
        Public Property SecuredHeaderValue() As SecuredHeader
            Get
                Return Me.securedHeaderValueField
            End Get
            Set
                Me.securedHeaderValueField = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base Url so that changing the endpoint can also undo automatically enabled
        ''' default credentials.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three conditions must hold. For example, a client constructed with a local
                ' URL has UseDefaultCredentials True and the flag False. Assigning a remote http
                ' address then turns default credentials off before the new URL is stored. If the
                ' caller had set UseDefaultCredentials at any point, the flag would be True and
                ' the credentials would be left unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes the base property directly so that the flag is not marked as
                    ' explicit. A later return to a local URL does not turn default credentials
                    ' back on.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base property so that every assignment, even one repeating the current
        ''' value, records an explicit choice in useDefaultCredentialsSetExplicitly.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        ''' <summary>
        ''' Each completion event shares its operation name with a callback field above and is typed
        ''' by a matching handler delegate. Subscribers receive the result of the corresponding
        ''' asynchronous call through it.
        ''' </summary>
        Public Event MarginInfoCompleted As MarginInfoCompletedEventHandler

        Public Event FetchMangerMarginCompleted As FetchMangerMarginCompletedEventHandler

        Public Event UpdateClientAllotedMarginCompleted As UpdateClientAllotedMarginCompletedEventHandler

        Public Event HoldingCompleted As HoldingCompletedEventHandler

        Public Event PivotValueCompleted As PivotValueCompletedEventHandler

        Public Event HoldingNewCompleted As HoldingNewCompletedEventHandler

        Public Event HoldingXMLCompleted As HoldingXMLCompletedEventHandler

        Public Event OrdersBookCompleted As OrdersBookCompletedEventHandler

        Public Event OrdersBookXMLCompleted As OrdersBookXMLCompletedEventHandler

        Public Event OrdersBookXMLNewCompleted As OrdersBookXMLNewCompletedEventHandler

        Public Event SpreadOrderBookCompleted As SpreadOrderBookCompletedEventHandler

        Public Event SpreadOrderBookForManagerCompleted As SpreadOrderBookForManagerCompletedEventHandler

        Public Event TradesBookCompleted As TradesBookCompletedEventHandler

    End Class

End Namespace
