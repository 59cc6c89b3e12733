Imports System.Data.SqlClient
''' <summary>
''' Base of the lookup dialogs, in the manner of frmPre_ConsultaCiudades: a grid over one query, a
''' filter box on the name column, and a toolbar whose Insertar (or a double click on a row) hands the
''' chosen row back through Module1 and closes. Closing without a pick hands back an empty key.
''' </summary>
Public Class frmPre_Consulta
    Inherits System.Windows.Forms.Form

    Friend WithEvents tbaPrincipal As New ToolBar
    Friend WithEvents txtFiltro As New TextBox
    Friend WithEvents grdDatos As New DataGrid
    Friend lblReg As New Label
    ''' <summary>
    ''' The view starts empty, so the record count at load still works when the query fails.
    ''' </summary>
    Friend davDatos As New DataView
    Dim tbsDatos As New DataGridTableStyle
    ''' <summary>
    ''' The connection string is read when the form is created.
    ''' </summary>
    Protected strConexion As String = modstrcnnBDOpe
    Protected strSql As String
    Protected strCampoFiltro As String
    ''' <summary>
    ''' Only CommandText and Connection are set at load, so any parameters added to this command
    ''' beforehand are kept.
    ''' </summary>
    Protected cmdDatos As New SqlCommand

    Public Sub New()
        MyBase.New()
        ' The separator takes index 0, so Insertar is index 1, the index the ButtonClick handler
        ' tests.
        tbaPrincipal.Buttons.Add(New ToolBarButton With {.Style = ToolBarButtonStyle.Separator})
        tbaPrincipal.Buttons.Add(New ToolBarButton("Insertar") With {.ToolTipText = "Insertar"})
        Dim lblFiltro As New Label With {.Text = "Búsqueda por nombre", .Location = New Point(8, 52), .AutoSize = True}
        txtFiltro.SetBounds(140, 48, 260, 20)
        lblReg.SetBounds(420, 52, 80, 20)
        grdDatos.SetBounds(8, 76, 520, 440)
        grdDatos.ReadOnly = True
        grdDatos.CaptionVisible = False
        ' The mapping name matches the DataTable name used at load, so the column styles from
        ' Configura apply to it.
        tbsDatos.MappingName = "tblDatos"
        grdDatos.TableStyles.Add(tbsDatos)
        Controls.AddRange(New Control() {grdDatos, lblReg, txtFiltro, lblFiltro, tbaPrincipal})
        ClientSize = New Size(536, 524)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False
    End Sub

    ''' <summary>Title, query, filter column, then the grid columns as mapping name, header, width.</summary>
    Protected Sub Configura(ByVal strTitulo As String, ByVal strConsulta As String, ByVal strFiltro As String, ByVal ParamArray columnas As Object())
        Text = "Sistema de Presupuestos - " & strTitulo
        strSql = strConsulta
        strCampoFiltro = strFiltro
        ' The arguments are read in threes, so their count must be a multiple of three. For
        ' example, "aCve", "Clave", 60 adds one column 60 wide.
        For i As Integer = 0 To columnas.Length - 1 Step 3
            tbsDatos.GridColumnStyles.Add(New DataGridTextBoxColumnNoActiveCell With {.MappingName = CStr(columnas(i)), .HeaderText = CStr(columnas(i + 1)), .Width = CInt(columnas(i + 2)), .NullText = ""})
        Next
    End Sub

    ''' <summary>Hands the row back through Module1; Nothing hands back an empty key.</summary>
    Protected Overridable Sub Asigna(ByVal drv As DataRowView)
    End Sub

    Private Sub frmPre_Consulta_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' This runs before the query, so the empty key is in place even if loading fails.
        Asigna(Nothing)
        Try
            Using cnn As New SqlConnection(strConexion)
                cmdDatos.CommandText = strSql
                cmdDatos.Connection = cnn
                Dim dtDatos As New DataTable("tblDatos")
                Dim dapDatos As New SqlDataAdapter(cmdDatos)
                ' Fill opens and closes the still-closed connection itself, and Using then
                ' disposes it.
                dapDatos.Fill(dtDatos)
                davDatos = dtDatos.DefaultView
                ' With no new-row line, the count shows only data rows and every grid row maps to
                ' a real view row.
                davDatos.AllowNew = False
                grdDatos.DataSource = davDatos
            End Using
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        lblReg.Text = davDatos.Count.ToString
        ActiveControl = txtFiltro
    End Sub

    Private Sub txtFiltro_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFiltro.TextChanged
        ' Apostrophes are doubled because the value goes inside a quoted filter literal, so O'Neil
        ' becomes O''Neil.
        Dim strValor As String = Escapa_Comodines(txtFiltro.Text.Replace("'", "''"))
        ' Empty text clears the filter. Otherwise, with strCampoFiltro = "aDes", typing "ana"
        ' gives aDes LIKE '%ana%', a match anywhere in the column.
        davDatos.RowFilter = If(strValor = "", "", strCampoFiltro & " LIKE '%" & strValor & "%'")
        lblReg.Text = davDatos.Count.ToString
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        If tbaPrincipal.Buttons.IndexOf(e.Button) = 1 Then Elige()
    End Sub

    Private Sub grdDatos_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDatos.DoubleClick
        Elige()
    End Sub

    Private Sub Elige()
        ' CurrentRowIndex is -1 on an empty grid, and the check stops an out-of-range index from
        ' reaching the view.
        If grdDatos.CurrentRowIndex < 0 OrElse grdDatos.CurrentRowIndex >= davDatos.Count Then Exit Sub
        ' The grid is bound to davDatos, so the grid row index points to the same row in the
        ' filtered and sorted view.
        Asigna(davDatos(grdDatos.CurrentRowIndex))
        Close()
    End Sub
End Class
