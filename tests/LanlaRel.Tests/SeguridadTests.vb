Imports System.Data.SqlClient

Public Class SeguridadTests

    <Fact>
    Public Sub RegistraSeguridad_EscribeUnRenglonDeAuditoria()
        Inicializa_Valores()
        ' A GUID makes the activity text unique, so the query finds only this call's row.
        Dim strMarca As String = "Prueba auditoria " & Guid.NewGuid().ToString("N")
        strTipo = "R"
        ' The padding spaces test that the activity is stored trimmed, since the query matches the
        ' bare mark.
        strActividad = "  " & strMarca & "  "
        Registra_seguridad()
        Using cnn As New SqlConnection(modstrCnnBDSEG)
            cnn.Open()
            Dim cmd As New SqlCommand("SELECT SegBit_Usr, SegBit_Nom, SegBit_Tip, SegBit_Act, SegBit_Fec FROM SegBit WHERE SegBit_Act = @Act", cnn)
            cmd.Parameters.AddWithValue("@Act", strMarca)
            Using dr As SqlDataReader = cmd.ExecuteReader()
                Assert.True(dr.Read())
                Assert.Equal(modClaveUsuarioAcceso, dr.GetString(0))
                Assert.Equal(modNombreUsuarioAcceso, dr.GetString(1))
                Assert.Equal("R", dr.GetString(2))
                Assert.True(Math.Abs((Now - dr.GetDateTime(4)).TotalMinutes) < 5)
                ' A second row would mean the call wrote the entry more than once.
                Assert.False(dr.Read())
            End Using
        End Using
    End Sub
End Class
