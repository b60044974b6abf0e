''' <summary>
''' The Offer To Buy dashboard: the OFS dashboard on the OTB market. It lists the open OTB issues
''' (OTBScripMaster; OFB_IsMarketOpen, read by the host as OFBMktStatus) and the client's bids
''' (OTBOrdersBook), sends a bid as the OTBOrderPacket and reads the RMS reply in the
''' OTBBrokerConfirmation layout. Everything else is the OFS dashboard's own code.
''' </summary>
Public Class frmOTB
    Inherits frmDashBoard

    Public Sub New()
        MyBase.New()
        Me.Name = "frmOTB"
        Me.Text = "Offer To Buy"
    End Sub

    Protected Overrides Property MarketOpen() As Boolean
        Get
            Return OFB_IsMarketOpen
        End Get
        Set(ByVal value As Boolean)
            OFB_IsMarketOpen = value
        End Set
    End Property

    Protected Overrides Function ScripMaster(ByVal WebServ As Object) As Xml.XmlElement
        Return WebServ.OTBScripMaster
    End Function

    Protected Overrides Function OrdersBook(ByVal WebServ As Object, ByVal ClientCode As String) As Xml.XmlElement
        Return WebServ.OTBOrdersBook(ClientCode)
    End Function

    ''' <summary>In an offer to buy the client sells (tenders) his shares.</summary>
    Protected Overrides ReadOnly Property BidSide() As String
        Get
            Return "SELL"
        End Get
    End Property

    Protected Overrides Function BidBytes(ByVal Packet As CustomStruct.OFSOrderPacket) As Byte()
        Dim OTB As New CustomStruct.OTBOrderPacket
        OTB.MsgHeader.MsgCd = Packet.MsgHeader.MsgCd
        OTB.Exch = Packet.Exch
        OTB.ScripCode = Packet.ScripCode
        OTB.Symbol = Packet.Symbol
        OTB.Category = Packet.Category
        OTB.ClientCode = Packet.UCC
        OTB.OrderRequestorCode = Packet.OrderRequestorCode
        OTB.Price = Packet.Price
        OTB.Qty = Packet.Qty
        OTB.UniqueOrderID = Packet.UniqueOrderID
        OTB.ExchOrderNumber = Packet.ExchOrderNumber
        OTB.BrokerOrderID = Packet.BrokerOrderID
        OTB.DPID = ""
        OTB.Depository = ""
        OTB.BeneficiaryID = ""
        OTB.MsgHeader.MsgLen = Runtime.InteropServices.Marshal.SizeOf(OTB)
        Return Functions.MyFunc.BuildByteArr(Nothing, OTB)
    End Function

    ''' <summary>The OTB reply in the fields the dashboard reads; it carries no category, so the
    ''' bid's row keeps its own.</summary>
    Protected Overrides Function ReadConfirmation(ByVal BytesRes() As Byte) As CustomStruct.OFSBrokerConfirmation
        Dim OTB As CustomStruct.OTBBrokerConfirmation = CType(Functions.MyFunc.BuildStru(BytesRes, GetType(CustomStruct.OTBBrokerConfirmation)), CustomStruct.OTBBrokerConfirmation)
        Dim Cnfm As New CustomStruct.OFSBrokerConfirmation
        Cnfm.MsgHeader = OTB.MsgHeader
        Cnfm.Exch = OTB.Exch
        Cnfm.Exchtype = Asc("O")
        Cnfm.ScripCode = OTB.ScripCode
        Cnfm.Symbol = OTB.Symbol
        Cnfm.Category = ""
        Cnfm.UCC = OTB.ClientCode
        Cnfm.OrderRequestorCode = OTB.OrderRequestorCode
        Cnfm.UniqueOrderID = OTB.UniqueOrderID
        Cnfm.BrokerOrderID = OTB.BrokerOrderID
        Cnfm.ExchOrderID = OTB.ExchOrderID
        Cnfm.Status = OTB.Status
        Cnfm.Qty = OTB.Qty
        Cnfm.Price = OTB.Price
        Cnfm.Msg = OTB.Msg
        Cnfm.BrokerTime = OTB.BrokerTime
        Return Cnfm
    End Function
End Class
