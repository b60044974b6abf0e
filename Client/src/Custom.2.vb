Partial Public Module Custom

    ''' <summary>
    ''' The login's client type (GlobalParam.iClientType): client-side types up to Trader, then
    ''' Manager and the dealer types.
    ''' </summary>
    Public Enum ClientType
        Client = 1
        Broker = 2
        CA = 3
        Trader = 4
        Manager = 5
        Dealer = 6
        DealerAdmin = 7
        Trader2Admin = 8
        dummyTrader = 9
        MChainStr = 10
        Branch = 11
        PMS = 12
        ADVISORY = 13
        PropFutureOption = 14
        eCash = 17
        eFO = 18
        eFund = 19
    End Enum

    ''' <summary>
    ''' Column positions of the order, trade and net-position grids: Exch, ExchType, ScripCode,
    ''' Name, then the order columns from BuySell on.
    ''' </summary>
    Public Class DealerMaster
        Public Const ScripCode As Integer = 2
        Public Const Expiry As Integer = 4
        Public Enum OrderInfo
            BuySell = 4
        End Enum
    End Class

End Module
