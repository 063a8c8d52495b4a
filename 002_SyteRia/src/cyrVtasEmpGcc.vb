Imports System.ComponentModel

' Same parameters as cyrVtasEmp; no caller in the repo picks it.
Public Class cyrVtasEmpGcc
    Inherits cyrVtasEmp

    Public Overrides Property ResourceName() As String
        Get
            Return "cyrVtasEmpGcc.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property

    Public Overrides Property FullResourceName() As String
        Get
            Return "SyteRia.cyrVtasEmpGcc.rpt"
        End Get
        Set(ByVal value As String)
            'do nothing
        End Set
    End Property
End Class
