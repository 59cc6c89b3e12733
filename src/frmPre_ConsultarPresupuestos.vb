' Declares the controls and private state of a Windows Forms window that combines a ToolBar, two
' DataGrids with custom column styles, filter inputs, date pickers and context menus with a large
' set of SQL Server data-access fields. Every control field is Friend WithEvents, so any Handles
' clause on it stays attached when a new instance is assigned to the field. The data-access fields
' come in groups that share a suffix such as Fec, Ins, Cdx, Coc, Doc or Alm, each holding some mix
' of SqlDataAdapter, SqlCommand, SqlDataReader, DataSet, DataTable, DataView and String. No field
' has an initializer, so each one starts at its type default: False, zero, Nothing or the zero
' Date.
Imports System.Data.SqlClient
Imports ControlTextBoxEntero
Partial Public Class frmPre_ConsultarPresupuestos
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' A ToolBarButton has no click event of its own; clicks arrive through the ToolBar's
    ''' ButtonClick event, whose arguments carry the button that was pressed, so code compares that
    ''' button with fields such as Imprimir or Calcular.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' An ErrorProvider shows an icon beside a control once SetError is given a non-empty message;
    ''' passing an empty string removes the icon for that control.
    ''' </summary>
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
    ''' <summary>
    ''' RadioButtons that share one parent container and have AutoCheck on are mutually exclusive,
    ''' so checking radD clears radP and the reverse.
    ''' </summary>
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents lblPrv As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents lblPorIva As System.Windows.Forms.Label
    ''' <summary>
    ''' A ContextMenu appears on right-click only for controls whose ContextMenu property is set to
    ''' it, and each MenuItem raises its own Click event.
    ''' </summary>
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
    ''' <summary>
    ''' A DataGridTableStyle is applied only while its MappingName matches the name of the table
    ''' bound to the grid; if the names differ, the grid falls back to default columns and these
    ''' column fields are not shown.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' This column and every other column field in this class are declared as
    ''' DataGridTextBoxColumnNoActiveCell rather than the stock DataGridTextBoxColumn.
    ''' </summary>
    Friend WithEvents Insumo As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TablaIva As DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Although the name prefix suggests an input control, this field and the six that follow are
    ''' declared as Label, so they only show text and take no typing from the user.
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
    ''' <summary>
    ''' A DateTimePicker's Value is a DateTime that carries the time of day as well as the date, so
    ''' a range built from these two pickers includes whatever time each one holds.
    ''' </summary>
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
    ''' <summary>
    ''' When nothing is selected, SelectedIndex is -1 and SelectedItem is Nothing, so any read of
    ''' the chosen type has to allow for that case.
    ''' </summary>
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextBox.Text returns an empty string rather than Nothing when the box is blank.
    ''' </summary>
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Imprimir2 As System.Windows.Forms.ToolBarButton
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
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Calcular As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' Setting Value outside the range from Minimum to Maximum throws ArgumentOutOfRangeException;
    ''' with the default range of 0 to 100, a value of 101 fails.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblDoc As System.Windows.Forms.Label
    Friend WithEvents lblReg As System.Windows.Forms.Label
    ''' <summary>
    ''' Toolbar buttons choose their images by ImageIndex within whichever ImageList is assigned to
    ''' the ToolBar's ImageList property; an index past the end of the list shows no image.
    ''' </summary>
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents fraOrAgeOrd As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtHoj As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
#End Region

    Private claExhibeLogo As claseExhibeLogo
    ''' <summary>
    ''' An open SqlDataReader keeps its connection busy, and without multiple active result sets
    ''' that connection runs no other command until the reader closes; several connections let one
    ''' reader stay open while commands run on the others.
    ''' </summary>
    Private cnnBDOpe As SqlConnection
    Private cnnBDOpeCoc As SqlConnection
    Private cnnBDOpePrv As SqlConnection
    Private cnnBDOpeCom As SqlConnection
    Private cnnBDOpeDoc As SqlConnection
    Private cnnBDOpeCdx As SqlConnection
    Private cnnBDOpeCdxIns As SqlConnection
    Private cnnBDOpePorIva As SqlConnection
    Private cnnBDOpeIva As SqlConnection
    Private cnnBDOpeAlm As SqlConnection
    Private cnnBDOpeCiu As SqlConnection
    Private cnnBDOpeFec As SqlConnection
    Private claImpTxt As claseImporteAtexto

    ''' <summary>
    ''' Only a command and a string are declared for the Sum group, with no adapter, dataset or
    ''' reader.
    ''' </summary>
    Private cmdSum As SqlCommand
    Private strSum As String

    Private dapFec As SqlDataAdapter
    Private dasFec As DataSet
    Private cmdFec As SqlCommand
    Private strFec As String
    ''' <summary>
    ''' Setting RowFilter or Sort on a DataView changes which rows it shows and in what order
    ''' without changing its DataTable or querying the database again.
    ''' </summary>
    Private davFec As DataView
    Private datFec As DataTable

    Private dapIns As SqlDataAdapter
    Private cmdIns As SqlCommand
    ''' <summary>
    ''' A SqlDataReader is forward-only; Read returns False once the rows run out, and the reader
    ''' must be closed before its connection can run another command.
    ''' </summary>
    Private darIns As SqlDataReader
    Private dasIns As DataSet
    Private strIns As String
    Private davCdx As DataView

    Private dapCdx As SqlDataAdapter
    Private dasCdx As DataSet
    Private datCdx As DataTable
    Private strCdx As String
    Private cmdCdx As SqlCommand
    Private darCdx As SqlDataReader
    Private davCoc As DataView
    Private dapCoc As SqlDataAdapter
    Private dasCoc As DataSet
    Private datCoc As DataTable
    Private strCoc As String
    Private cmdCoc As SqlCommand
    Private darCoc As SqlDataReader
    Private davCocO As DataView

    Private davCdxIns As DataView
    Private dapCdxIns As SqlDataAdapter
    Private dasCdxIns As DataSet
    Private datCdxIns As DataTable
    Private strCdxIns As String
    Private cmdCdxIns As SqlCommand
    Private darCdxIns As SqlDataReader

    Private dapAlm As SqlDataAdapter
    Private cmdAlm As SqlCommand
    Private darAlm As SqlDataReader
    Private dasAlm As DataSet
    Private strAlm As String

    Private davDoc As DataView
    Private dapDoc As SqlDataAdapter
    Private dasDoc As DataSet
    Private datDoc As DataTable
    Private strDoc As String
    Private cmdDoc As SqlCommand
    Private darDoc As SqlDataReader

    Private dapCompras As SqlDataAdapter
    Private cmdCompras As SqlCommand
    Private darCompras As SqlDataReader
    Private dasCompras As DataSet
    Private strCompras As String
    Private dapCiudades As SqlDataAdapter
    Private darCiudades As SqlDataReader
    Private cmdCiudades As SqlCommand
    Private strCiudades As String
    Private strDatos As String
    Private cmdDatos As SqlCommand
    Private cmdIva As SqlCommand
    Private darIva As SqlDataReader
    Private dasIva As DataSet
    Private dapIva As SqlDataAdapter
    Private strIva As String
    Private cmdPorIva As SqlCommand
    Private darPorIva As SqlDataReader
    Private dasPorIva As DataSet
    Private dapPorIva As SqlDataAdapter
    Private strPorIva As String


    Private dapProveedores As SqlDataAdapter
    Private cmdProveedores As SqlCommand
    Private darProveedores As SqlDataReader
    Private dasProveedores As DataSet
    Private strProveedores As String

    Private dapSel As SqlDataAdapter
    Private cmdSel As SqlCommand
    Private darSel As SqlDataReader
    Private dasSel As DataSet
    Private datSel As DataTable
    Private davSel As DataView
    Private strSel As String

    Private dapGpo As SqlDataAdapter
    Private cmdGpo As SqlCommand
    Private darGpo As SqlDataReader
    Private dasGpo As DataSet
    Private strGpo As String

    ''' <summary>
    ''' These flags start as False until something assigns them.
    ''' </summary>
    Private bolExisteDoc As Boolean
    Private bolNuevoCdx As Boolean
    Private bolError As Boolean
    Private bolExisteAlm As Boolean
    Private bolExisteIva As Boolean
    Private bolExistePrv As Boolean
    Private bolExisteIns As Boolean
    Private bolExisteCiu As Boolean
    Private intMensaje As Integer
    Private intSta As Integer
    ''' <summary>
    ''' Typed as Object, so any value it holds is late-bound and value types such as Integer are
    ''' boxed.
    ''' </summary>
    Private Respuesta As Object
    Private intI As Integer
    Private intJ As Integer
    Private intReg As Integer
    Private intDoc As Integer
    Private strGrupo As String
    Private strTemporal As String
    Private strCiu As String
    Private strTip As String
    Private strMon As String
    Private strClave As String
    Private strClaveIns As String
    Private strSta As String

    ''' <summary>
    ''' The array is Nothing until ReDim sizes it, so indexing it before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private MsgErr() As String

    Private strZfac As String

    ''' <summary>
    ''' Like MsgErr, this array is Nothing until sized; after ReDim ctrlSel(n) it has n + 1 slots,
    ''' each still Nothing until a CheckBox is stored in it.
    ''' </summary>
    Private ctrlSel() As CheckBox
    Private intMax As Integer
    Private strMax As String
    ''' <summary>
    ''' Decimal stores base-10 values exactly, so adding 0.1 and 0.2 gives exactly 0.3, while Double
    ''' would give 0.30000000000000004; division still rounds, for example 1 / 3 keeps 28 decimal
    ''' places.
    ''' </summary>
    Private decIva As Decimal
    Private decPiv As Decimal
    Private decTca As Decimal
    Private decCan As Decimal
    Private decUni As Decimal
    Private decExt As Decimal
    Private decTotSub As Decimal
    Private decTotIva As Decimal
    Private decTotTot As Decimal
    Private decCto As Decimal
    Private decSur As Decimal
    Private strTabIva As String
    Private strTiv As String
    Private decPorIva As Decimal
    Private decTem As Decimal
    Private decSub As Decimal
    Private DecTipCam As Decimal
    Private decTotal As Decimal
    ''' <summary>
    ''' A DataRow has no public constructor; it comes from a DataTable's NewRow method or from that
    ''' table's Rows collection.
    ''' </summary>
    Private dr1 As DataRow
    Private dr2 As DataRow

    ''' <summary>
    ''' These strings start as Nothing; VB's &amp; operator treats Nothing as an empty string, so
    ''' "a" &amp; strFilNombre gives "a", but calling a member such as Length on a Nothing string
    ''' throws NullReferenceException.
    ''' </summary>
    Private strFilNombre As String
    Private strFilTipo As String
    Private strFilFecha As String
    Private strFilFac As String
    Private strFilSta As String
    Private strFiltro As String
    Private strMsg As String
    Private strFilSfa As String
    Private strFechaIni As String
    Private strFechaFin As String
    Private strFecha1 As String
    Private strFecha2 As String
    Private strSfa As String
    Private strEdo As String
    ''' <summary>
    ''' An unassigned Date holds midnight on 1 January of year 1, not Nothing, so it cannot be
    ''' tested with Is Nothing to see whether it was ever set.
    ''' </summary>
    Private datFecha1 As Date
    Private datFecha2 As Date
    Private intAut As Integer
    Private intMaxOpc As Integer
    ''' <summary>
    ''' Like ctrlSel, this array is Nothing until ReDim sizes it, and ReDim without Preserve drops
    ''' any MenuItem references it held before.
    ''' </summary>
    Private ctrlMenu() As MenuItem
    Private claRegSeg As claseRegistraSeguridad
    ''' <summary>
    ''' Starts as False, like the other Boolean fields.
    ''' </summary>
    Private bLoad As Boolean

End Class
