Imports System.ComponentModel

' Report 87: the cyrVtasEmp parameters, date written MM/dd/yyyy.
Public Class cyrVtasEmp_E
    Inherits cyrVtasEmp

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrVtasEmp_E.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrVtasEmp_E.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property
End Class
