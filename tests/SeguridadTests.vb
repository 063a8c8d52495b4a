Imports System.Data.SqlClient

' Registra_seguridad deja el registro de entrada en la bitácora de BDSeg.
<Collection("SqlServer")>
Public Class SeguridadTests
    ''' <summary>
    ''' The fixture is kept only to build a fresh BDSeg catalog for the single test.
    ''' </summary>
    ReadOnly fx As SqlServerFixture

    Sub New(f As SqlServerFixture)
        fx = f
    End Sub

    <Fact>
    Public Sub RegistraSeguridad_GrabaLaBitacora()
        ' A new catalog loaded from BDSeg.sql starts with an empty bitácora, so the final Read
        ' check can require exactly one row, the one written by this call.
        SyteRia.modstrCnnBDSEG = fx.ConnectionString(fx.NewCatalog(ActualizaBDAvtTests.Esquema("BDSeg.sql")))
        SyteRia.modClaveUsuarioAcceso = "8000"
        SyteRia.strTipo = "E"
        SyteRia.strActividad = "Entrada al sistema"
        ' Registra_seguridad takes the user key, type and activity from the shared SyteRia fields,
        ' so they must be set first.
        SyteRia.Registra_seguridad()
        Using c As New SqlConnection(SyteRia.modstrCnnBDSEG)
            c.Open()
            Using r = New SqlCommand("SELECT SegBitacora_Usuario, SegBitacora_Tipo, SegBitacora_Actividad, SegBitacora_Fecha FROM SegBitacora", c).ExecuteReader()
                Assert.True(r.Read())
                Assert.Equal("8000", r.GetString(0).Trim())
                Assert.Equal("E", r.GetString(1).Trim())
                Assert.Equal("Entrada al sistema", r.GetString(2).Trim())
                ' The stored date must equal Today at midnight, so it has no time part.
                Assert.Equal(Today, r.GetDateTime(3))
                Assert.False(r.Read())
            End Using
        End Using
    End Sub
End Class
