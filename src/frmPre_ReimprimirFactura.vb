' Declares the form-level state and the designer controls of a Windows Forms window, with no query
' or report logic of its own beyond construction and disposal. Each lookup area gets its own SQL
' Server connection plus a matching set of command, adapter, reader, dataset and sometimes table
' and view fields. Flags, filter strings, date fields and Decimal running totals sit beside those
' handlers. All of these are shared by every member of the class, so each keeps its last assigned
' value from one event to the next until code overwrites it. The Crystal Reports engine and shared
' namespaces are imported alongside ADO.NET.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmPre_ReimprimirFactura
    Inherits System.Windows.Forms.Form
#Region " Inicio "

    ' Objeto para la clase de exhibe logo
    Dim claExhibeLogo As New claseExhibeLogo

    ' Manejadores de base de datos
    Dim cnnBDOpe As New SqlClient.SqlConnection
    ''' <summary>
    ''' Each area has its own SqlConnection object. An open SqlDataReader keeps its connection busy
    ''' until it is closed, so separate connections let one reader stay open while a command for
    ''' another area runs on a different connection.
    ''' </summary>
    Dim cnnBDOpePrv As New SqlClient.SqlConnection
    Dim cnnBDOpeCom As New SqlClient.SqlConnection
    Dim cnnBDOpeDoc As New SqlClient.SqlConnection
    Dim cnnBDOpeCdx As New SqlClient.SqlConnection
    Dim cnnBDOpeCdxIns As New SqlClient.SqlConnection
    Dim cnnBDOpePorIva As New SqlClient.SqlConnection
    Dim cnnBDOpeIva As New SqlClient.SqlConnection
    Dim cnnBDOpeAlm As New SqlClient.SqlConnection
    Dim cnnBDOpeCiu As New SqlClient.SqlConnection
    Dim cnnBDOpeFec As New SqlClient.SqlConnection

    'Declaracion para calcular la longitud de un importe
    Dim claImpTxt As New claseImporteAtexto

    ' Variable de sumatoria de documentos
    Dim cmdSum As New SqlClient.SqlCommand
    ''' <summary>
    ''' A form-level string keeps whatever was last assigned to it across events, so any path that
    ''' reuses cmdSum has to set its text again rather than rely on an earlier value.
    ''' </summary>
    Dim strSum As String

    'Manejadores de fecha
    Dim dapFec As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Dates are handled through an adapter, a dataset, a table and a view. A DataView reads the
    ''' rows of the DataTable it is bound to without copying them, so its contents follow that
    ''' table.
    ''' </summary>
    Dim dasFec As New DataSet
    Dim cmdFec As New SqlClient.SqlCommand
    Dim strFec As String
    Dim davFec As New DataView
    Dim datFec As New DataTable

    'Manejadores de Insumos y sus campos
    Dim dapIns As New SqlClient.SqlDataAdapter
    Dim cmdIns As New SqlClient.SqlCommand
    ''' <summary>
    ''' This reader field is declared without New because SqlDataReader has no public constructor
    ''' and is obtained only from ExecuteReader. Until then the field is Nothing, and the same holds
    ''' for every reader field below.
    ''' </summary>
    Dim darIns As SqlClient.SqlDataReader
    Dim dasIns As New DataSet
    Dim strIns As String

    'Manejadores de Documentos y sus campos
    Dim davCdx As New DataView
    Dim dapCdx As New SqlClient.SqlDataAdapter
    Dim dasCdx As New DataSet
    Dim datCdx As New DataTable
    Dim strCdx As String
    Dim cmdCdx As New SqlClient.SqlCommand
    Dim darCdx As SqlClient.SqlDataReader

    'Manejadores de Insumos y sus campos de Compras x Insumos
    Dim davCdxIns As New DataView
    ''' <summary>
    ''' This is a second, parallel set with the CdxIns suffix, next to its own connection
    ''' cnnBDOpeCdxIns. It lets rows be read through these objects without disturbing the Cdx set
    ''' above.
    ''' </summary>
    Dim dapCdxIns As New SqlClient.SqlDataAdapter
    Dim dasCdxIns As New DataSet
    Dim datCdxIns As New DataTable
    Dim strCdxIns As String
    Dim cmdCdxIns As New SqlClient.SqlCommand
    Dim darCdxIns As SqlClient.SqlDataReader

    ' Manejadores para almacenes y sus campos
    Dim dapAlm As New SqlClient.SqlDataAdapter
    Dim cmdAlm As New SqlClient.SqlCommand
    Dim darAlm As SqlClient.SqlDataReader
    Dim dasAlm As New DataSet
    Dim strAlm As String

    ' Manejadores para documentos y sus campos
    Dim davDoc As New DataView
    Dim dapDoc As New SqlClient.SqlDataAdapter
    Dim dasDoc As New DataSet
    Dim datDoc As New DataTable
    Dim strDoc As String
    Dim cmdDoc As New SqlClient.SqlCommand
    Dim darDoc As SqlClient.SqlDataReader

    'Manejadores para Compras y sus campos
    Dim dapCompras As New sqlClient.SqlDataAdapter
    Dim cmdCompras As New SqlClient.SqlCommand
    Dim darCompras As SqlClient.SqlDataReader
    Dim dasCompras As New DataSet
    Dim strCompras As String

    ' Manejadores para ciudades y sus campos
    Dim dapCiudades As New SqlClient.SqlDataAdapter
    Dim darCiudades As SqlClient.SqlDataReader
    Dim cmdCiudades As New SqlClient.SqlCommand
    Dim strCiudades As String
    ''' <summary>
    ''' strDatos and cmdDatos have no connection field of their own, so a connection from another
    ''' area must be assigned before cmdDatos can run.
    ''' </summary>
    Dim strDatos As String
    Dim cmdDatos As New SqlClient.SqlCommand

    ' manejadores para IVA's y sus campos
    Dim cmdIva As New SqlClient.SqlCommand
    Dim darIva As SqlClient.SqlDataReader
    Dim dasIva As New DataSet
    Dim dapIva As New SqlClient.SqlDataAdapter
    Dim strIva As String

    ' manejadores para PorIVA's y sus campos
    Dim cmdPorIva As New SqlClient.SqlCommand
    Dim darPorIva As SqlClient.SqlDataReader
    Dim dasPorIva As New DataSet
    Dim dapPorIva As New SqlClient.SqlDataAdapter
    Dim strPorIva As String

    ' manejadores para Proveedores y sus campos
    Dim dapProveedores As New SqlClient.SqlDataAdapter
    Dim cmdProveedores As New SqlClient.SqlCommand
    Dim darProveedores As SqlClient.SqlDataReader
    Dim dasProveedores As New DataSet
    Dim strProveedores As String

    ' manejadores para Clientes y sus campos
    Dim dapSel As New SqlClient.SqlDataAdapter
    Dim cmdSel As New SqlClient.SqlCommand
    Dim darSel As SqlClient.SqlDataReader
    Dim dasSel As New DataSet
    Dim datSel As New DataTable
    Dim davSel As New DataView
    Dim strSel As String

    'Manejadores de Grupos y sus campos
    Dim dapGpo As New SqlClient.SqlDataAdapter
    Dim cmdGpo As New SqlClient.SqlCommand
    Dim darGpo As SqlClient.SqlDataReader
    Dim dasGpo As New DataSet
    Dim strGpo As String

    ' Variable de control
    Dim bolExisteDoc As Boolean
    ''' <summary>
    ''' These Booleans start False and the Integers start 0 when the form is created. Each bolExiste
    ''' flag shares a suffix with one of the lookup areas declared above.
    ''' </summary>
    Dim bolNuevoCdx As Boolean
    Dim bolError As Boolean
    Dim bolExisteAlm As Boolean
    Dim bolExisteIva As Boolean
    Dim bolExistePrv As Boolean
    Dim bolExisteIns As Boolean
    Dim bolExisteCiu As Boolean
    Dim intMensaje As Integer
    ''' <summary>
    ''' With no As clause this field is typed Object, which compiles only while Option Strict is
    ''' Off. It can therefore hold any return value, such as a dialog result.
    ''' </summary>
    Dim Respuesta
    Dim intI As Integer
    Dim intReg As Integer
    Dim intDoc As Integer
    Dim strGrupo As String
    Dim strTemporal As String
    Dim strCiu As String        ' Para guardar la clave de la ciudad
    Dim strTip As String
    Dim strMon As String
    Dim strClave As String
    Dim strClaveIns As String
    ''' <summary>
    ''' VB array declarations give the upper bound, not the length, so MsgErr(10) has 11 slots,
    ''' indexes 0 through 10.
    ''' </summary>
    Dim MsgErr(10) As String
    ''' <summary>
    ''' This is initialised at creation from a fixed literal rather than from the database, so its
    ''' text is the same for every instance of the form.
    ''' </summary>
    Dim strZfac As String = "ZFACTURA"

    ' - Cuadros de seleccion de documentos
    Dim ctrlSel(10) As System.Windows.Forms.CheckBox

    ' - Maximo elemento de los arreglos de documentos
    Dim intMax As Integer = 10
    ''' <summary>
    ''' strMax is the three-digit, zero-padded text of intMax, so 10 becomes "010". Nothing ties the
    ''' two together, so changing one means changing the other by hand.
    ''' </summary>
    Dim strMax As String = "010"
    ''' <summary>
    ''' Decimal keeps amounts in base ten, so a sum such as 0.1 + 0.2 comes out as exactly 0.3
    ''' rather than a binary approximation. That matters when subtotal, tax and total must add up to
    ''' the cent.
    ''' </summary>
    Dim decIva As Decimal
    Dim decPiv As Decimal
    Dim decTca As Decimal
    Dim decCan As Decimal
    Dim decUni As Decimal
    Dim decExt As Decimal
    Dim decTotSub As Decimal
    Dim decTotIva As Decimal
    Dim decTotTot As Decimal
    Dim decCto As Decimal
    Dim strTabIva As String
    Dim strTiv As String
    Dim decPorIva As Decimal
    Dim decTem As Decimal
    Dim decSub As Decimal
    Dim DecTipCam As Decimal

    ' - Totales
    Dim decTotal As Decimal

    ' - datos del insumo
    Dim dr1 As DataRow

    'Cabecera de documento
    Dim dr2 As DataRow

    'Variables para filtro
    Dim strFilNombre As String
    Dim strFilTipo As String
    Dim strFilFecha As String
    Dim strFilFac As String
    Dim strFiltro As String
    Dim strFechaIni As String
    Dim strFechaFin As String
    Dim strTipoMov As String
    Dim strClavePol As String
    Dim strFecha1 As String
    Dim strFecha2 As String
    ''' <summary>
    ''' These are the Date counterparts of strFecha1 and strFecha2. A Date field that has never been
    ''' assigned holds Date.MinValue rather than Nothing, so comparisons against it never fail on
    ''' null.
    ''' </summary>
    Dim datFecha1 As Date
    Dim datFecha2 As Date

    'Autorizacion
    Dim intAut As Integer
    'Menu
    Dim intJ As Integer
    ''' <summary>
    ''' ctrlMenu(3) holds four MenuItem slots, indexes 0 to 3. intMaxOpc = 3 is therefore its upper
    ''' index, not its length, and a loop from 0 to intMaxOpc visits all four.
    ''' </summary>
    Dim intMaxOpc As Integer = 3
    Dim ctrlMenu(3) As System.Windows.Forms.MenuItem
    'Clase de seguridad
    Dim claRegSeg As New claseRegistraSeguridad
    ''' <summary>
    ''' This starts True at creation, unlike the other Boolean fields, which default to False.
    ''' </summary>
    Dim bLoad As Boolean = True

#End Region
#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Runs the base Form constructor, then InitializeComponent, which creates and lays out the
    ''' WithEvents controls declared below. Any code added here must come after that call, or it
    ''' will find the control fields still Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposing is True when Dispose is called explicitly and False when the finalizer calls
        ' it. Managed components are released only in the first case, and the Nothing check covers
        ' a form whose designer created no container.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This call is reached whichever branch ran above, so the base Form always gets to free
        ' its window handle and child controls.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar carries the Imprimir, Insertar and Calcular buttons among its ToolBarButton
    ''' fields, and imlToolBar is the image list declared for it.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAlm As System.Windows.Forms.Label
    ''' <summary>
    ''' chkIva, radD and radP are the editable inputs in this header area. The surrounding fields
    ''' with input-style names are Labels.
    ''' </summary>
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents lblPorIva As System.Windows.Forms.Label
    Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConAlm As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltAlm As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIva As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltIva As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuPrv As System.Windows.Forms.ContextMenu
    Friend WithEvents mncPrv As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltPrv As System.Windows.Forms.MenuItem
    Friend WithEvents lblDom As System.Windows.Forms.Label
    Friend WithEvents lblCiu As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle

    ''' <summary>
    ''' Grid columns are declared as LanlaRel.DataGridTextBoxColumnNoActiveCell rather than the
    ''' standard DataGridTextBoxColumn, and that type is used for every column field in this class.
    ''' </summary>
    Friend WithEvents Insumo As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As LanlaRel.DataGridTextBoxColumnNoActiveCell

    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TablaIva As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Although these fields carry txt, cmb and dtp prefixes, each is declared as a Label. They
    ''' display header values and accept no typing, so code must set their Text, not a Value or
    ''' SelectedItem property.
    ''' </summary>
    Friend WithEvents txtAlm As System.Windows.Forms.Label
    Friend WithEvents txtFac As System.Windows.Forms.Label
    Friend WithEvents txtPrv As System.Windows.Forms.Label
    Friend WithEvents txtTabIva As System.Windows.Forms.Label
    Friend WithEvents txtTca As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.Label
    Friend WithEvents txtPed As System.Windows.Forms.Label
    Friend WithEvents txtAdu As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.Label
    Friend WithEvents dtpFei As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' The filter area's inputs here, txtNombre, dtpFechaIni, dtpFechaFin, cmbTipo and txtFactura,
    ''' are genuine TextBox, DateTimePicker and ComboBox controls, unlike the Labels above.
    ''' </summary>
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label

    ''' <summary>
    ''' This is a second table style for grdDoc's list, with its own Fecha, Factura, Numero,
    ''' NombreProveedor, Subtotal, Iva and Total columns.
    ''' </summary>
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fecha As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Numero As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreProveedor As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As LanlaRel.DataGridTextBoxColumnNoActiveCell

    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents lblPol As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' These X-suffixed columns repeat the column names above under separate fields. Which ones a
    ''' grid shows depends on the table style each is added to and the MappingName it carries.
    ''' </summary>
    Friend WithEvents FechaX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents FacturaX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NumeroX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreClienteX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents SubTotalX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents IvaX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TotalX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents InsumoX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents CantidadX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents UnidadX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents UnitarioX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ExtensionX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TablaIvaX As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblTit As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList

    ''' <summary>
    ''' Fourteen more generically named columns of the same custom type. Their captions and mappings
    ''' exist only in their property settings, so their names give no hint of the data they show.
    ''' </summary>
    Friend WithEvents DataGridTextBoxColumn1 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn2 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn3 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn4 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn5 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn6 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn7 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn8 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn9 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn10 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn11 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn12 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn13 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn14 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' A ProgressBar throws ArgumentOutOfRangeException if Value is set outside Minimum to Maximum.
    ''' Any code that steps PBar1 through rows must therefore set Maximum to the row count first.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Calcular As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label

#End Region
End Class
