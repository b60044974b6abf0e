Partial Public Module Custom

    ''' <summary>
    ''' A holding of a non-POA client, to be authorised before it can be sold, taken from a DP
    ''' holding record of the authorisation reply.
    ''' </summary>
    Public Class NonPOAHolding
        Public ScripName As String
        Public ISIN As String
        Public PayinQty As Integer
        Public MarginQty As Integer
        Public Rate As Double
        Public Category As String

        Public Shared Widening Operator CType(ByVal rec As DPHoldingRecord) As NonPOAHolding
            If rec Is Nothing Then Return Nothing
            Return New NonPOAHolding With {.ScripName = rec.ScripName, .ISIN = rec.ISIN, .PayinQty = rec.PayinQty, .MarginQty = rec.MarginQty, .Rate = rec.Rate, .Category = rec.Category}
        End Operator
    End Class

End Module
