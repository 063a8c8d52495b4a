Partial Class DataSetOperaciones
    ''' <summary>
    ''' Signature that handlers must match to receive the sender and an OdbcCommand2RowChangeEvent
    ''' argument.
    ''' </summary>
    Public Delegate Sub OdbcCommand2RowChangeEventHandler(ByVal sender As Object, ByVal e As OdbcCommand2RowChangeEvent)
End Class
