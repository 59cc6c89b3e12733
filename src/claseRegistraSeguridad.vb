Imports System.Data.SqlClient
''' <summary>
''' Audit log writer: one row in SegBit of the BDSEG database (modstrCnnBDSEG) per call to
''' Registra_Seguridad, with the date and time, the user, the type of the action and its text.
''' </summary>
Public Class claseRegistraSeguridad
    Public NumeroUsuario As String
    Public NombreUsuario As String
    Public Tipo As String
    Public Actividad As String

    Public Sub Registra_Seguridad()
        Using cnnBDSEG As New SqlConnection(modstrCnnBDSEG)
            Dim cmdSeg As New SqlCommand("INSERT INTO SegBit (SegBit_Fec, SegBit_Usr, SegBit_Nom, SegBit_Tip, SegBit_Act) VALUES (@Fec, @Usr, @Nom, @Tip, @Act)", cnnBDSEG)
            cmdSeg.Parameters.AddWithValue("@Fec", Now)
            cmdSeg.Parameters.AddWithValue("@Usr", "" & NumeroUsuario)
            cmdSeg.Parameters.AddWithValue("@Nom", "" & NombreUsuario)
            cmdSeg.Parameters.AddWithValue("@Tip", "" & Tipo)
            cmdSeg.Parameters.AddWithValue("@Act", "" & Actividad)
            cnnBDSEG.Open()
            cmdSeg.ExecuteNonQuery()
        End Using
    End Sub
End Class
