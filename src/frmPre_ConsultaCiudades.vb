' Shows a searchable list of cities and lets the user pick one. On load it displays the logo,
' fills a grid from vwCiu into the DataSet table tblCiu, and keeps that table's default view in
' davCiudades. Double-clicking a row, or toolbar button 1, copies the row's trimmed aCve into the
' module-level modClaveCiudad and closes the form. Toolbar button 3 hands the same view to the
' report form through module-level values and then records the action with Registra_seguridad.
Option Explicit On 

Imports Microsoft.VisualBasic.ControlChars
Imports System.Data.SqlClient
Imports System.ValueType
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Public Class frmPre_ConsultaCiudades
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Dim claExhibeLogo As New claseExhibeLogo
    Dim cnnBDOpe As New SqlConnection
    Dim dapCiudades As New SqlDataAdapter
    Dim dasCiudades As New DataSet
    Dim cmdCiudades As New SqlCommand
    Dim strCiudades As String
    Dim davCiudades As New DataView
    Dim claRegSeg As New claseRegistraSeguridad
    Dim intMensaje As Integer
    Dim intRenglon As Integer = -1
    Dim intCol As Integer = -1
    Dim intColAnt As Integer = -1
    Dim strColSort As String

    Private Sub frmCom_CatalogoCiudades_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()                                        'Exhibir logo de la empresa.
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' Reset before loading so a key left by an earlier lookup is not taken as this form's
        ' choice.
        modClaveCiudad = ""
        Exhibe_grid() 'exhibir grid
        Tool_tips()   'exhibir tool_tips
        modStrSort = ""
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick

        ' Index 1 selects and closes, and index 3 prints. Any other button index does nothing.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1
                ' Errors here are swallowed. If Asigna_campos throws, for example with no current
                ' row, Me.Close is skipped and the form stays open.
                Try
                    Asigna_campos()
                    Me.Close()
                Catch ex As Exception
                End Try
            Case 3
                Try
                    ' The report form is configured only through these module-level values, set
                    ' before ShowDialog. It gets davCiudades, the same view the grid shows.
                    mRep = 0
                    modRep = 5
                    modDataView = davCiudades
                    Dim forma = New frmPre_ImpReportes
                    forma.ShowDialog()
                    ' The security entry is written only after the report dialog closes, using the
                    ' type "R" and this activity text.
                    strTipo = "R"
                    strActividad = "Reporte: Catálogo de ciudades"
                    Registra_seguridad()
                Catch ex As Exception
                    MessageBox.Show("Error al imprimir reporte: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select

    End Sub
  
    ''' <summary>
    ''' Handles DoubleClick as well, so a double-click highlights the row and also runs
    ''' grdCiudades_DoubleClick.
    ''' </summary>
    Private Sub grdCiudades_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCiudades.Click, grdCiudades.DoubleClick  'C
        ' A CurrentRowIndex of -1 means there is no current row. The count check avoids selecting
        ' in an empty view.
        If grdCiudades.CurrentRowIndex <> -1 AndAlso davCiudades.Count > 0 Then
            grdCiudades.Select(grdCiudades.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdCiudades_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCiudades.DoubleClick  'C
        If grdCiudades.CurrentRowIndex <> -1 AndAlso davCiudades.Count > 0 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Inactivar_campos()  'C
        grdCiudades.Enabled = False
        tbaPrincipal.Buttons(1).Enabled = False   'Insertar
        tbaPrincipal.Buttons(3).Enabled = False   'Imprimir
    End Sub

    Private Sub Asigna_campos()  'C
        ' The grid row index is used directly on davCiudades because the grid is bound to the
        ' table's default view, so positions match even after sorting by a column. For example,
        ' the third visible row gives index 2, which reads davCiudades(2)("aCve").
        modClaveCiudad = davCiudades.Item(grdCiudades.CurrentRowIndex).Item("aCve").ToString.Trim   'catálogo de ciudades
    End Sub

    Private Sub Tool_tips()  'C
        ToolTip1.SetToolTip(grdCiudades, "Doble click en registro para insertar" & Chr(13) & _
                                            "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_mensaje()  'C
        ' Any value other than 1 or 2 shows no message.
        Select Case intMensaje
            Case 1  'campo sin info
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    Private Sub Exhibe_grid() 'C
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            ' The connection stays open only for the fill. The Finally block closes it.
            cnnBDOpe.Open() 'abre la conexión a la BD

            strCiudades = "SELECT * " & _
                     "FROM vwCiu "

            dapCiudades = New SqlDataAdapter(strCiudades, cnnBDOpe)

            dasCiudades = New DataSet
            dapCiudades.Fill(dasCiudades, "tblCiu")
            If Not dasCiudades Is Nothing Then
                grdCiudades.DataSource = dasCiudades.Tables("tblCiu")
                ' The style is added only if it is missing, so a repeated load does not add it
                ' twice.
                If Not grdCiudades.TableStyles.Contains(DataGridTableStyle1) Then grdCiudades.TableStyles.Add(DataGridTableStyle1)
                davCiudades = dasCiudades.Tables("tblCiu").DefaultView
                If grdCiudades.CurrentRowIndex <> -1 AndAlso davCiudades.Count > 0 Then
                    grdCiudades.Select(0)
                End If
            End If
        Catch exc As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' This block runs after both success and failure, so the connection is closed even
            ' when the fill throws.
            dapCiudades.Dispose()
            dasCiudades.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

End Class
