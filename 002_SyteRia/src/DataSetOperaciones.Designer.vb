Option Strict Off
Option Explicit On

Partial Public Class DataSetOperaciones
    Inherits Global.System.Data.DataSet
    
    Partial Public Class OdbcCommand2DataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Default Public ReadOnly Property Item(ByVal index As Integer) As OdbcCommand2Row
            Get
                Return CType(Me.Rows(index),OdbcCommand2Row)
            End Get
        End Property
        
        Public Event OdbcCommand2RowChanging As OdbcCommand2RowChangeEventHandler
        
        Public Event OdbcCommand2RowDeleting As OdbcCommand2RowChangeEventHandler
        
        Public Overloads Sub RemoveOdbcCommand2Row(ByVal row As OdbcCommand2Row)
            Me.Rows.Remove(row)
        End Sub
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
    End Class
    
    Partial Public Class OdbcCommand2Row
        Inherits Global.System.Data.DataRow
        
        Private tableOdbcCommand2 As OdbcCommand2DataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableOdbcCommand2 = CType(Me.Table,OdbcCommand2DataTable)
        End Sub
        
    End Class
    
    Partial Public Class OdbcCommand2RowChangeEvent
        Inherits Global.System.EventArgs
        
        Private eventRow As OdbcCommand2Row
        
        Private eventAction As Global.System.Data.DataRowAction
        
        Public Sub New(ByVal row As OdbcCommand2Row, ByVal action As Global.System.Data.DataRowAction)
            MyBase.New
            Me.eventRow = row
            Me.eventAction = action
        End Sub
    End Class
End Class
