' Lists every row of the database view vwPed in a grid so the user can pick one pedimento, then
' hands its key back through the shared modClavePedimento. Load clears that key, fills the grid
' and sets tooltips. A double click or the toolbar insert button copies the current row's aPed
' value and closes the form. The DataView davCdx is the shared link: Asigna_campos reads rows from
' it, and the report button passes it to the report form.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Public Class frmPre_ConsultarPedimentos
    Inherits System.Windows.Forms.Form

    Dim claExhibeLogo As New claseExhibeLogo    'Objeto para exhibir logo

    'Variables para base de datos
    Dim cnnBDOpe As New System.Data.SqlClient.SqlConnection
    Dim dapCdx As New System.Data.SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim cmdCdx As New SqlCommand
    Dim strCdx As String

    'Variables para bindeo
    Dim davCdx As New DataView

    Public Sub New()
        MyBase.New()

        'El Diseñador de Windows Forms requiere esta llamada.
        InitializeComponent()

    End Sub

    'Variables para seguridad
    Dim claRegSeg As New claseRegistraSeguridad
    Private intMensaje As Integer

    Private intRenglon As Integer = -1, intCol As Integer = -1, intColAnt As Integer = -1
    Private strColSort As String

    Private Sub frmCom_CatalogoCdx_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        claExhibeLogo.clase_ExhibeLogo()            'Invoca método para obtener logo 
        PicLogo.Image = claExhibeLogo.clase_imgLogo 'Exhibe logo

        ' Cleared first, so a caller sees an empty key when the form closes without a selection.
        modClavePedimento = ""
        'Exhibe grid con la información de pedimentos
        Exhibe_grid()
        'Asigna tooltips
        Tool_tips()
        modStrSort = ""

    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Only the buttons at positions 1 and 3 act; a click on any other button does nothing.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 1  'insertar
                Try
                    'Inserta campos
                    Asigna_campos()
                    'Cierra form
                    Me.Close()
                Catch ex As Exception
                End Try


            Case 3 'impresión de reportes
                Try
                    ' Both shared values are set before ShowDialog so they are in place while the
                    ' report form is open, and the view passed is the grid's own with its current
                    ' sort.
                    modRep = 36
                    modDataView = davCdx
                    Dim frmImp As New frmPre_ImpReportes
                    frmImp.ShowDialog()

                    'Registra seguridad
                    strTipo = "R"
                    strActividad = "Reporte: Pedimentos"
                    Registra_seguridad()

                Catch ex As Exception
                    MessageBox.Show("Error al imprimir reporte: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
        End Select
    End Sub

    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        'Selecciona renglón del grid
        If Me.grdCdx.CurrentRowIndex <> -1 Then
            ' Highlights the whole current row so a single click visibly marks the row that insert
            ' or double click will take.
            Me.grdCdx.Select(Me.grdCdx.CurrentRowIndex)
        End If

    End Sub

    Private Sub grdCdx_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick

        If grdCdx.CurrentRowIndex <> -1 Then
            'Inserta campos
            Asigna_campos()
            'Cierra form
            Me.Close()
        End If

    End Sub

    Private Sub Inactivar_campos()

        grdCdx.Enabled = False
        tbaPrincipal.Buttons(1).Enabled = False
        tbaPrincipal.Buttons(3).Enabled = False

    End Sub

    Private Sub Asigna_campos()

        ' The grid is bound to the table whose DefaultView is davCdx, so the grid's current row
        ' index points at the same row here, also after a column sort.
        modClavePedimento = davCdx(grdCdx.CurrentRowIndex)("aPed").ToString.Trim

    End Sub

    Private Sub Tool_tips()

        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & Chr(13) & "Click en columna para ordenar")

    End Sub

    ''' <summary>
    ''' Values of intMensaje other than 1 or 2 show nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                MessageBox.Show("Campo sin información", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("No se permite doble click", "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

        End Select
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCdx = "SELECT * FROM vwPed "
            dapCdx = New SqlDataAdapter(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            ' The table name tblCdx is what the binding and the view below look up.
            dapCdx.Fill(dasCdx, "tblCdx")

            If Not dasCdx Is Nothing Then
                grdCdx.DataSource = dasCdx.Tables("tblCdx")
                ' The Contains check keeps the style from being added a second time, which the
                ' collection would reject.
                If Not grdCdx.TableStyles.Contains(DataGridTableStyle1) Then grdCdx.TableStyles.Add(DataGridTableStyle1)
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                If Me.grdCdx.CurrentRowIndex <> -1 AndAlso davCdx.Count > 0 Then Me.grdCdx.Select(0)
            End If

        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & CStr(Err.Number) & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs whether Fill succeeds or fails, so the connection is closed in both cases.
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

        'Exhibe número de registros
        lblReg.Text = davCdx.Count.ToString
    End Sub

End Class
