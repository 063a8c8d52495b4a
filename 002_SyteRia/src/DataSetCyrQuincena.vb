Partial Class DataSetCyrQuincena
    ''' <summary>
    ''' Signature that handlers must match to receive the sender and a
    ''' LiquidacionColaboradoresTRowChangeEvent argument.
    ''' </summary>
    Public Delegate Sub LiquidacionColaboradoresTRowChangeEventHandler(ByVal sender As Object, ByVal e As LiquidacionColaboradoresTRowChangeEvent)
End Class
