''' <summary>
''' Holds one scrip record's attributes as public String fields with no methods. Numeric values such
''' as strike rate, lot size, tick size and multiplier are kept as text, so any parsing falls to the
''' code that reads them.
''' </summary>
Public Class ScripMasterForHashTbl
    Public Exch As String
    Public Exchtype As String
    Public ScripCode As String
    Public Name As String
    Public Category As String
    Public FullName As String
    Public Series As String
    Public Expiry As String
    Public CpType As String
    Public StrikeRate As String
    Public TradeforTrade As String
    Public MktLot As String
    Public TickSize As String
    Public ISIN As String
    Public Instrument As String
    Public Units As String
    Public PriceNumerator As String
    Public PriceDenominator As String
    Public GeneralNumerator As String
    Public GeneralDenumerator As String
    Public Multiplier As String

End Class
