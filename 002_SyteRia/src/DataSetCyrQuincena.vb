Partial Class DataSetCyrQuincena
End Class
