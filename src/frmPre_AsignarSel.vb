Imports System.Data.SqlClient
''' <summary>
''' The selections (vwSel) that item modIns (modDes) belongs to. Grabar keeps them in modVecSel, one
''' character per selection number ("1" belongs), and in the item's OpeIns_Sel.
''' </summary>
Public Class frmPre_AsignarSel
    Inherits System.Windows.Forms.Form

    Friend WithEvents clbSel As New CheckedListBox With {.CheckOnClick = True}
    Friend WithEvents btnGrabar As New Button With {.Text = "Grabar"}
    Friend lblIns As New Label
    ''' <summary>
    ''' Each vwSel key is kept in the same order as the list items, so index i here matches item i
    ''' in clbSel when saving.
    ''' </summary>
    Dim strClaves As New List(Of String)
    ' The item key: modIns is a number, which drops the key's leading zeros.
    Dim strIns As String

    Public Sub New()
        MyBase.New()
        lblIns.SetBounds(8, 8, 420, 20)
        clbSel.SetBounds(8, 32, 420, 300)
        btnGrabar.SetBounds(8, 340, 80, 26)
        Controls.AddRange(New Control() {lblIns, clbSel, btnGrabar})
        ClientSize = New Size(436, 374)
        Text = "Sistema de Presupuestos - Asignar selecciones"
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub frmPre_AsignarSel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The key is padded back to six digits. For example, 42 becomes "000042".
        strIns = Format(modIns, "000000")
        lblIns.Text = strIns & "  " & modDes
        Try
            Using cnn As New SqlConnection(modstrcnnBDOpe)
                cnn.Open()
                Dim cmdIns As New SqlCommand("SELECT OpeIns_Sel FROM OpeIns WHERE OpeIns_Cve = @Cve", cnn)
                cmdIns.Parameters.AddWithValue("@Cve", strIns)
                ' A missing row or a null column gives "", and padding to 100 with "0" ensures
                ' every Mid lookup from 1 to 100 finds a character. For example, "101" becomes
                ' "101" followed by 97 zeros.
                modVecSel = Convert.ToString(cmdIns.ExecuteScalar()).PadRight(100, "0"c)
                Dim dr As SqlDataReader = New SqlCommand("SELECT * FROM vwSel ORDER BY aCve", cnn).ExecuteReader()
                While dr.Read()
                    strClaves.Add(dr.GetString(0).Trim)
                    ' Val reads the leading digits, so "007" gives 7. A non-numeric key gives 0,
                    ' which falls outside 1 to 100, so that item starts unchecked.
                    Dim intSel As Integer = CInt(Val(dr.GetString(0)))
                    clbSel.Items.Add(dr.GetString(0).Trim & "  " & dr("aDes").ToString, intSel >= 1 AndAlso intSel <= 100 AndAlso Mid(modVecSel, intSel, 1) = "1")
                End While
                dr.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al leer selecciones: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' The flags are rebuilt from 100 zeros, so any position with no listed, checked key is
        ' saved as "0".
        Dim chrSel As Char() = StrDup(100, "0").ToCharArray()
        For i As Integer = 0 To strClaves.Count - 1
            Dim intSel As Integer = CInt(Val(strClaves(i)))
            ' Key 7 sets chrSel(6), which is character 7 of the string. This matches the 1-based
            ' Mid position read at load.
            If intSel >= 1 AndAlso intSel <= 100 AndAlso clbSel.GetItemChecked(i) Then chrSel(intSel - 1) = "1"c
        Next
        ' modVecSel takes the new flags before the update, so it holds them even if the update
        ' fails.
        modVecSel = New String(chrSel)
        Try
            Using cnn As New SqlConnection(modstrcnnBDOpe)
                cnn.Open()
                Dim cmdSel As New SqlCommand("UPDATE OpeIns SET OpeIns_Sel = @Sel WHERE OpeIns_Cve = @Cve", cnn)
                cmdSel.Parameters.AddWithValue("@Sel", modVecSel)
                cmdSel.Parameters.AddWithValue("@Cve", strIns)
                cmdSel.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al grabar: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On failure the dialog stays open and the choices can be saved again.
            Exit Sub
        End Try
        Close()
    End Sub
End Class
