Imports System.Data.SqlClient

Partial Public Class frmPre_ManBorPresupuesto
    Inherits System.Windows.Forms.Form

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in other parts of this partial class attach with a Handles clause.
    ''' Assigning a new control to the field moves those handlers to the new instance.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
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
    ''' Every grid column on this form is declared as DataGridTextBoxColumnNoActiveCell rather than
    ''' the stock DataGridTextBoxColumn. A new column declared with another type will not match the
    ''' rest.
    ''' </summary>
    Friend WithEvents Insumo As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TablaIva As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' txtFac through txtIva are Labels despite their prefixes, so they only display values. Code
    ''' sets their Text and cannot read a typed entry, a selected item or a picked date from them.
    ''' </summary>
    Friend WithEvents txtFac As System.Windows.Forms.Label
    Friend WithEvents txtPrv As System.Windows.Forms.Label
    Friend WithEvents txtTabIva As System.Windows.Forms.Label
    Friend WithEvents txtTca As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fecha As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Numero As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreProveedor As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkR As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents Fec As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fac As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Num As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nom As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subt As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ivat As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tota As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Insx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nomx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Canx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Surx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extx As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TabIvax As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents chkFac As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents DataGridTextBoxColumn1 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn2 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn3 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn4 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn5 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn6 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn7 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn8 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn9 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn10 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn11 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn12 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn13 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn14 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents DataGridTextBoxColumn15 As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents fraTipo As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ToolBarButton raises no Click of its own. The toolbar's ButtonClick event fires for every
    ''' button, and the handler must tell Borrar and BorrarTodos apart through e.Button.
    ''' </summary>
    Friend WithEvents Borrar As System.Windows.Forms.ToolBarButton
    Friend WithEvents BorrarTodos As System.Windows.Forms.ToolBarButton
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Calcular As System.Windows.Forms.ToolBarButton

    'Declaracion de variables de conexion: una para acceso por columnas y para DataReaders
    Dim cnnBDOpe, cnnBDOpeCoc, cnnBDOpePrv, cnnBDOpeCom, cnnBDOpeDoc, cnnBDOpeCdx, cnnBDOpeCdxIns, cnnBDOpeCdx2 As SqlConnection
    ''' <summary>
    ''' Every name listed before As takes that type, so all of these are SqlConnection and stay
    ''' Nothing until assigned. Without MARS a connection allows only one open SqlDataReader at a
    ''' time, so readers that overlap need separate connections.
    ''' </summary>
    Dim cnnBDOpePorIva As SqlConnection
    Dim cnnBDOpeIva, cnnBDOpeAlm, cnnBDOpeCiu As SqlConnection
    Dim cnnBDOpeFec As SqlConnection

    'Declara variables de manejo de importe en cadena de texto y objeto correspondiente 
    Private claImpTxt As claseImporteAtexto

    'Declaracion de objetos para acceso con DataReader para saber la fecha maxima
    Dim cmdSum As SqlCommand
    Dim strSum As String

    'Declaracion de objetos para acceso con DataReader para saber la fecha
    Dim dapFec As SqlDataAdapter
    Dim dasFec As DataSet
    Dim cmdFec As SqlCommand
    Dim strFec As String
    Dim davFec As DataView
    Dim datFec As DataTable

    'Declaracion de objetos para acceso con DataReader para validar la existencia de insumos
    Dim dapIns As SqlDataAdapter
    Dim cmdIns As SqlCommand
    ''' <summary>
    ''' darIns is a class field, so a reader left open here outlives the method that opened it. It
    ''' keeps its connection busy for other commands.
    ''' </summary>
    Dim darIns As SqlDataReader
    Dim dasIns As DataSet
    Dim strIns As String

    'Declaracion de objetos de bd para consultar el concentrado
    Dim davCdx As DataView
    Dim dapCdx As SqlDataAdapter
    Dim dasCdx As DataSet
    Dim datCdx As DataTable
    Dim strCdx As String
    Dim cmdCdx As SqlCommand
    Dim darCdx As SqlDataReader

    'Declaracion de objetos de bd para consultar el documento
    Dim davCoc As DataView, davCocO As DataView
    Dim dapCoc As SqlDataAdapter
    Dim dasCoc As DataSet
    Dim datCoc As DataTable
    Dim strCoc As String
    Dim cmdCoc As SqlCommand
    Dim darCoc As SqlDataReader

    'Declaracion de objetos de bd para consultar el concentrado insumos
    Dim davCdxIns As DataView
    Dim dapCdxIns As SqlDataAdapter
    Dim dasCdxIns As DataSet
    Dim datCdxIns As DataTable
    Dim strCdxIns As String
    Dim cmdCdxIns As SqlCommand
    Dim darCdxIns As SqlDataReader

    'Declaracion de objetos de bd para consultar el concentrado insumos tipo 2
    Dim davCdx2 As DataView
    Dim dapCdx2 As SqlDataAdapter
    Dim dasCdx2 As DataSet
    Dim datCdx2 As DataTable
    Dim strCdx2 As String
    Dim cmdCdx2 As SqlCommand
    Dim darCdx2 As SqlDataReader

    'Declaracion de objetos de bd para consultar a la tabla de almacenes
    Dim dapAlm As SqlDataAdapter
    Dim cmdAlm As SqlCommand
    Dim darAlm As SqlDataReader
    Dim dasAlm As DataSet
    Dim strAlm As String

    'Variables para documento
    Dim davDoc As DataView
    Dim dapDoc As SqlDataAdapter
    Dim dasDoc As DataSet
    Dim datDoc As DataTable
    Dim strDoc As String
    Dim cmdDoc As SqlCommand
    Dim darDoc As SqlDataReader

    Dim davDoc2 As DataView
    Dim dapDoc2 As SqlDataAdapter
    Dim dasDoc2 As DataSet
    Dim datDoc2 As DataTable
    Dim strDoc2 As String
    Dim cmdDoc2 As SqlCommand
    Dim darDoc2 As SqlDataReader

    'Declaracion de objetos de bd para consultar la tabla de compras
    Dim dapCompras As SqlDataAdapter
    Dim cmdCompras As SqlCommand
    Dim darCompras As SqlDataReader
    Dim dasCompras As DataSet
    Dim strCompras As String

    'Declaracion de objetos de bd para consultar la tabla de ciudades
    Dim dapCiudades As SqlDataAdapter
    Dim darCiudades As SqlDataReader
    Dim cmdCiudades As SqlCommand
    Dim strCiudades As String
    Dim strDatos As String
    Dim cmdDatos As SqlCommand

    'Declaracion de objetos de bd para consultar la tabla de tipo de iva
    Dim cmdIva As SqlCommand
    Dim darIva As SqlDataReader
    Dim dasIva As DataSet
    Dim dapIva As SqlDataAdapter
    Dim strIva As String

    'Declaracion de objetos de bd para consultar la tabla de tablas e iva
    Dim cmdPorIva As SqlCommand
    Dim darPorIva As SqlDataReader
    Dim dasPorIva As DataSet
    Dim dapPorIva As SqlDataAdapter
    Dim strPorIva As String

    'Declaracion de objetos de bd para consultar la tabla de proveedores
    Dim dapProveedores As SqlDataAdapter
    Dim cmdProveedores As SqlCommand
    Dim darProveedores As SqlDataReader
    Dim dasProveedores As DataSet
    Dim strProveedores As String

    'Declaracion de objetos de bd para la seleccion
    Dim dapSel As SqlDataAdapter
    Dim cmdSel As SqlCommand
    Dim darSel As SqlDataReader
    Dim dasSel As DataSet
    Dim datSel As DataTable
    Dim davSel As DataView
    Dim strSel As String

    'Declaracion de objetos de bd para consultar la tabla de grupos
    Dim dapGpo As SqlDataAdapter
    Dim cmdGpo As SqlCommand
    Dim darGpo As SqlDataReader
    Dim dasGpo As DataSet
    Dim strGpo As String

    'Declaracion de variables de uso general
    Dim bolExisteDoc, bolNuevoCdx As Boolean, bolError, bolExisteAlm, bolExisteIva, bolExistePrv, bolExisteIns, bolExisteCiu As Boolean
    ''' <summary>
    ''' Class-level Integers start at 0 and keep their value between event handlers. Counters reused
    ''' across runs keep the previous run's value.
    ''' </summary>
    Dim intMensaje, intSta, intKont As Integer
    Dim Respuesta As Object
    Dim intI, intJ, intReg As Integer
    Dim intDoc As Integer
    Dim strGrupo, strTemporal, strCiu, strTip, strMon, strClave, strClaveIns As String 'Variables para localizar delegacion del usuario
    Dim strSta, MsgErr() As String 'Mensaje de error al grabar el concentrado
    Dim strZfac As String 'Variables para localizar iva
    ''' <summary>
    ''' ctrlSel is only an array reference and is Nothing until created or ReDim'd. Indexing it
    ''' before that throws NullReferenceException.
    ''' </summary>
    Dim ctrlSel As System.Windows.Forms.CheckBox() 'Arreglo de checkbox para tener acceso a sus propiedades
    Dim intMax As Integer
    Dim strMax As String
    ''' <summary>
    ''' Decimal keeps amounts, tax rates and exchange rates free of binary rounding. For example,
    ''' 0.1 + 0.2 gives exactly 0.3 here but not in Double. These fields start at 0 and are shared
    ''' by the whole form, so a running total carries over unless it is cleared before the next
    ''' document.
    ''' </summary>
    Dim decIva, decPiv, decTca, decCan, decUni, decExt, decTotSub, decTotIva, decTotTot, decCto, decSur As Decimal

    ''' <summary>
    ''' Each name takes the type written right after it: strTabIva and strTiv are String, and
    ''' decPorIva, decTem and decSub are Decimal.
    ''' </summary>
    Dim strTabIva As String, strTiv As String, decPorIva As Decimal, decTem As Decimal, decSub As Decimal
    Dim DecTipCam As Decimal, decTotal As Decimal

    ''' <summary>
    ''' dr1, dr2 and dr3 are all DataRow and are Nothing until a row is assigned.
    ''' </summary>
    Dim dr1, dr2, dr3 As DataRow

    'Cadenas y variables para el filtro
    Dim strFilNombre, strFilTipo, strFilFecha, strFilFac, strFilSta, strFiltro, strMsg, strFilSfa, strFechaIni, strFechaFin As String
    Dim strFecha1, strFecha2, strSfa As String 'Fecha inicial y final del periodo que se esta trabajando
    ''' <summary>
    ''' Until they are set, both hold the default value of Date, which compares equal to Nothing. A
    ''' check for an unset period must compare against that default.
    ''' </summary>
    Dim datFecha1, datFecha2 As Date 'Fecha del primer y ultimo dia del periodo a cerrar

    'Declaracion de variables para permisos de usuario
    Dim intAut As Integer, intMaxOpc As Integer, ctrlMenu() As MenuItem

    'Declaracion de variables para registrar la seguridad de los eventos que se realizan
    Dim claRegSeg As claseRegistraSeguridad

    'Declaracion de variable que se invoca para el exhibido del logo de la clase
    Dim claExhibeLogo As claseExhibeLogo

    ''' <summary>
    ''' bLoad starts as False and keeps its value for as long as the form instance lives.
    ''' </summary>
    Dim bLoad As Boolean

End Class
