Imports System.Data.SqlClient
''' <summary>
''' Base of the dialogs that add a catalogue row: one box per column, Grabar inserts the row (an
''' existing key is refused), logs it and clears the boxes for the next one; Salir closes.
''' </summary>
Public Class frmPre_Alta
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnGrabar As New Button With {.Text = "Grabar"}
    Friend WithEvents btnSalir As New Button With {.Text = "Salir"}
    ''' <summary>
    ''' Configura fills this in step with strColumnas, so box i holds the value of column i; index 0
    ''' is the key.
    ''' </summary>
    Friend txtCampos As New List(Of TextBox)
    Friend ErrorProv As New ErrorProvider
    Protected strTabla As String
    Protected strTitulo As String
    Dim strColumnas As New List(Of String)

    Public Sub New()
        MyBase.New()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
    End Sub

    ''' <summary>Title, table, then each column as name, label and length; the first is the key.</summary>
    Protected Sub Configura(ByVal strTit As String, ByVal strTab As String, ByVal ParamArray campos As Object())
        ' Must run before the form is shown; Grabar reads boxes 0 and 1, so at least two columns
        ' are needed.
        strTitulo = strTit
        strTabla = strTab
        Text = "Sistema de Presupuestos - Alta de " & strTit
        For i As Integer = 0 To campos.Length - 1 Step 3
            ' Rows are 28 pixels apart, e.g. the third triple (i = 6) sits at y = 68.
            Dim intY As Integer = 12 + (i \ 3) * 28
            Controls.Add(New Label With {.Text = CStr(campos(i + 1)), .Location = New Point(12, intY + 3), .AutoSize = True})
            Dim txt As New TextBox With {.MaxLength = CInt(campos(i + 2)), .Name = "txt" & CStr(campos(i))}
            ' Width is 12 pixels plus 8 per allowed character, capped at 300: length 10 gives 92,
            ' length 40 gives 300.
            txt.SetBounds(130, intY, Math.Min(300, 12 + 8 * CInt(campos(i + 2))), 20)
            Controls.Add(txt)
            txtCampos.Add(txt)
            strColumnas.Add(CStr(campos(i)))
        Next
        ' The buttons go one row below the last box: three columns give y = 104.
        Dim intFin As Integer = 20 + (campos.Length \ 3) * 28
        btnGrabar.SetBounds(130, intFin, 80, 26)
        btnSalir.SetBounds(220, intFin, 80, 26)
        Controls.AddRange(New Control() {btnGrabar, btnSalir})
        ClientSize = New Size(460, intFin + 40)
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        ' Only the key and the second box are required; later boxes may be left empty.
        For i As Integer = 0 To 1
            If txtCampos(i).Text.Trim = "" Then
                ErrorProv.SetError(txtCampos(i), "Campo sin información")
                txtCampos(i).Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtCampos(i), "")
        Next
        Try
            Using cnn As New SqlConnection(modstrcnnBDOpe)
                cnn.Open()
                ' Table and column names come from Configura and are written into the text; only
                ' the key value goes through a parameter.
                Dim cmdExiste As New SqlCommand("SELECT COUNT(*) FROM " & strTabla & " WHERE " & strColumnas(0) & " = @Cve", cnn)
                cmdExiste.Parameters.AddWithValue("@Cve", txtCampos(0).Text.Trim)
                If CInt(cmdExiste.ExecuteScalar()) > 0 Then
                    ErrorProv.SetError(txtCampos(0), "Ya existe la clave")
                    txtCampos(0).Focus()
                    Exit Sub
                End If
                ' Placeholders are numbered like the boxes, e.g. three columns give @p0, @p1, @p2,
                ' matching the parameters added below.
                Dim cmdAlta As New SqlCommand("INSERT INTO " & strTabla & " (" & String.Join(", ", strColumnas) & ") VALUES (@p" & _
                    String.Join(", @p", Enumerable.Range(0, strColumnas.Count)) & ")", cnn)
                For i As Integer = 0 To txtCampos.Count - 1
                    ' A blank box is stored as NULL rather than an empty string.
                    cmdAlta.Parameters.AddWithValue("@p" & i, If(txtCampos(i).Text.Trim = "", CObj(DBNull.Value), txtCampos(i).Text.Trim))
                Next
                cmdAlta.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            ' On failure nothing is logged and the boxes keep their text, so the user can correct
            ' it and retry.
            MessageBox.Show("Error al grabar: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' Logging comes only after a successful insert, while the boxes still hold the saved key
        ' and second value.
        strTipo = "A"
        strActividad = "Alta: " & strTitulo & " " & txtCampos(0).Text.Trim & " " & txtCampos(1).Text.Trim
        Registra_seguridad()
        ' An override can still read the saved values from txtCampos here.
        Grabado()
        For Each txt As TextBox In txtCampos
            txt.Text = ""
        Next
        txtCampos(0).Focus()
    End Sub

    ''' <summary>Runs after a row is saved, before the boxes are cleared.</summary>
    Protected Overridable Sub Grabado()
    End Sub

    Private Sub btnSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSalir.Click
        Close()
    End Sub
End Class
