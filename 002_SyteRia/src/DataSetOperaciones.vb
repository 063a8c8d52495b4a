Partial Class DataSetOperaciones
End Class
