Partial Public Module Custom

    ''' <summary>
    ''' The RMS reply codes a smart-order reply carries: the RMS message codes of MessageCodes.
    ''' </summary>
    Public Enum RMSResponceCodes As Integer
        OrderPlaceRMS = MessageCodes.OrderPlaceRMS
        OrderModifyRMS = MessageCodes.OrderModifyRMS
        OrderCancelRMS = MessageCodes.OrderCancelRMS
    End Enum

End Module
