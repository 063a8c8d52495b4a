Option Strict Off
Option Explicit On

Partial Public Class DataSetCyrQuincena
    Inherits Global.System.Data.DataSet
    
    Partial Public Class LiquidacionColaboradoresTDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As LiquidacionColaboradoresTRow
            Get
                Return CType(Me.Rows(index),LiquidacionColaboradoresTRow)
            End Get
        End Property
        
        Public Event LiquidacionColaboradoresTRowChanging As LiquidacionColaboradoresTRowChangeEventHandler
        
        Public Event LiquidacionColaboradoresTRowDeleting As LiquidacionColaboradoresTRowChangeEventHandler
        
        Public Overloads Sub RemoveLiquidacionColaboradoresTRow(ByVal row As LiquidacionColaboradoresTRow)
            Me.Rows.Remove(row)
        End Sub
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class
    
    Partial Public Class LiquidacionColaboradoresTRow
        Inherits Global.System.Data.DataRow
        
        Private tableLiquidacionColaboradoresT As LiquidacionColaboradoresTDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableLiquidacionColaboradoresT = CType(Me.Table,LiquidacionColaboradoresTDataTable)
        End Sub
        
    End Class
    
    Partial Public Class LiquidacionColaboradoresTRowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As LiquidacionColaboradoresTRow
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As LiquidacionColaboradoresTRow, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
    End Class
End Class
