' Declares the controls and class-level state of a Windows Forms screen with two DataGrids: one
' showing document rows (date, invoice, number, supplier name, subtotal, tax, total) and one
' showing detail lines (item, name, quantity, unit, unit price, extension). Filter inputs include
' name and invoice text boxes, a type combo, start and end date pickers, and several check boxes.
' A toolbar, context menus and read-only labels for header values and totals sit around the grids.
' Below the designer fields, each data source gets its own group of ADO.NET fields (command, SQL
' string, reader or adapter, DataSet, DataTable, DataView). Because these are class fields rather
' than locals, their contents survive from one event handler to the next.
Imports System.Data.SqlClient
Imports System.Windows.Forms

Partial Public Class frmPre_ConsultarPrespFact
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds non-visual components such as ToolTip1, ErrorProv and imlToolBar so they can be
    ''' disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' A ToolBar raises one ButtonClick event for all of its buttons and passes the pressed
    ''' ToolBarButton, so a handler tells the buttons apart by comparing against fields such as
    ''' ToolBarButton8, Imprimir or Insertar.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' An ErrorProvider shows an icon with a message beside whichever control it is set on, and the
    ''' message stays until it is set again for that control.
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
    ''' radD and radP share the fraMon container, and radio buttons in the same container are
    ''' mutually exclusive, so checking one unchecks the other.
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
    ''' ContextMenu and MenuItem are the older WinForms menu classes; WithEvents on each MenuItem
    ''' lets a Handles clause bind to its Click event.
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
    ''' <summary>
    ''' A DataGrid uses a DataGridTableStyle only when the style's MappingName equals the bound
    ''' table's name, and each column style only when its MappingName equals a column name. On a
    ''' mismatch the grid falls back to default columns.
    ''' </summary>
    Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    ''' <summary>
    ''' Every column style in this form uses this LanlaRel column type rather than the stock
    ''' DataGridTextBoxColumn.
    ''' </summary>
    Friend WithEvents Insumo As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nombre As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Cantidad As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidad As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitario As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extension As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents lblReg As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TablaIva As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents lblNomMes As System.Windows.Forms.Label
    Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
    Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' These header fields (txtFac, txtPrv, txtTabIva, txtTca, cmbTip, dtpFec, txtIva) are declared
    ''' as Label despite their prefixes, so they are display-only and their values go through Text.
    ''' </summary>
    Friend WithEvents txtFac As System.Windows.Forms.Label
    Friend WithEvents txtPrv As System.Windows.Forms.Label
    Friend WithEvents txtTabIva As System.Windows.Forms.Label
    Friend WithEvents txtTca As System.Windows.Forms.Label
    Friend WithEvents cmbTip As System.Windows.Forms.Label
    Friend WithEvents dtpFec As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' grdDoc is the grid for the document list, with DataGridTableStyle2 holding the Fecha through
    ''' Total column styles.
    ''' </summary>
    Friend WithEvents grdDoc As System.Windows.Forms.DataGrid
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtNombre As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    ''' <summary>
    ''' DateTimePicker.Value carries a time of day as well as the date, so a range test between
    ''' dtpFechaIni and dtpFechaFin has to drop or bound the time part. Otherwise rows on the end
    ''' date can fall outside the range.
    ''' </summary>
    Friend WithEvents dtpFechaIni As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpFechaFin As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Fecha As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Factura As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Numero As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents NombreProveedor As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subtotal As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Iva As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Total As LanlaRel.DataGridTextBoxColumnNoActiveCell
    ''' <summary>
    ''' cmbTipo is the editable type selector, distinct from the cmbTip label.
    ''' </summary>
    Friend WithEvents cmbTipo As System.Windows.Forms.ComboBox
    Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtFactura As System.Windows.Forms.TextBox
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Insertar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Imprimir2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents chkR As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' This further block of column-style fields only takes effect once a style is added to a
    ''' DataGridTableStyle's GridColumnStyles collection.
    ''' </summary>
    Friend WithEvents Fec As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Fac As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Num As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nom As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Subt As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Ivat As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Tota As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Insx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Nomx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Canx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Surx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unidx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Unitx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Extx As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents TabIvax As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents chkFac As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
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
    Friend WithEvents DataGridTextBoxColumn15 As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents fraTipo As System.Windows.Forms.GroupBox
    Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
    Friend WithEvents chkDet As System.Windows.Forms.CheckBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents cALCULAR As System.Windows.Forms.ToolBarButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' A ProgressBar throws ArgumentException if Value is set outside Minimum to Maximum, so any
    ''' step count must be clamped to that range.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar


#End Region

#Region " Declaraciones "

    ' Declaraciones de Conexiones
    Private claExhibeLogo As claseExhibeLogo
    ''' <summary>
    ''' Twelve separate connections are declared. Without multiple active result sets, a connection
    ''' with an open SqlDataReader cannot run another command until that reader is closed, so
    ''' separate connections let readers for different groups be open at the same time.
    ''' </summary>
    Private cnnBDOpe, cnnBDOpeCoc, cnnBDOpePrv, cnnBDOpeCom, cnnBDOpeDoc, cnnBDOpeCdx, cnnBDOpeCdxIns, cnnBDOpePorIva, cnnBDOpeIva, cnnBDOpeAlm, cnnBDOpeCiu, cnnBDOpeFec As SqlConnection
    Private claImpTxt As claseImporteAtexto

    ' Declaraciones Total
    Private cmdSum As SqlCommand
    ''' <summary>
    ''' This group has only a command and its SQL string, with no adapter, reader or DataSet of its
    ''' own.
    ''' </summary>
    Private strSum As String

    ' Declaraciones Fechas
    Private dapFec As SqlDataAdapter
    ''' <summary>
    ''' A DataView over a DataTable can be re-filtered through RowFilter and Sort without querying
    ''' the server again, and a grid bound to the view updates to match.
    ''' </summary>
    Private dasFec As DataSet
    Private cmdFec As SqlCommand
    Private strFec As String
    Private davFec As DataView
    Private datFec As DataTable

    ' Declaraciones Insumo
    Private dapIns As SqlDataAdapter
    Private cmdIns As SqlCommand
    ''' <summary>
    ''' A SqlDataReader is forward-only and keeps its connection busy until Close is called, so it
    ''' must be closed before that connection is reused.
    ''' </summary>
    Private darIns As SqlDataReader
    Private dasIns As DataSet
    Private strIns As String

    ' Declaraciones Conceptos
    Private davCdx As DataView
    Private dapCdx As SqlDataAdapter
    Private dasCdx As DataSet
    Private datCdx As DataTable
    Private strCdx As String
    Private cmdCdx As SqlCommand
    Private darCdx As SqlDataReader

    ' Declaraciones Coordinador
    Private davCoc As DataView
    Private dapCoc As SqlDataAdapter
    Private dasCoc As DataSet
    Private datCoc As DataTable
    Private strCoc As String
    Private cmdCoc As SqlCommand
    Private darCoc As SqlDataReader
    ''' <summary>
    ''' A second view in this group can hold a different RowFilter or Sort from davCoc at the same
    ''' time.
    ''' </summary>
    Private davCocO As DataView

    ' Declaraciones Conceptos Insumo
    Private davCdxIns As DataView
    Private dapCdxIns As SqlDataAdapter
    Private dasCdxIns As DataSet
    Private datCdxIns As DataTable
    Private strCdxIns As String
    Private cmdCdxIns As SqlCommand
    Private darCdxIns As SqlDataReader

    ' Declaraciones Almacen
    Private dapAlm As SqlDataAdapter
    Private cmdAlm As SqlCommand
    Private darAlm As SqlDataReader
    Private dasAlm As DataSet
    Private strAlm As String


    'Declaraciones Documento
    Private davDoc As DataView
    Private dapDoc As SqlDataAdapter
    Private dasDoc As DataSet
    Private datDoc As DataTable
    Private strDoc As String
    Private cmdDoc As SqlCommand
    Private darDoc As SqlDataReader


    ' Declaraciones Proveedor
    Private dapCompras As SqlDataAdapter
    Private cmdCompras As SqlCommand
    Private darCompras As SqlDataReader
    Private dasCompras As DataSet
    Private strCompras As String

    ' Declaraciones Ciudades
    Private dapCiudades As SqlDataAdapter
    Private darCiudades As SqlDataReader
    Private cmdCiudades As SqlCommand
    Private strCiudades As String

    ' Declaraciones Generales
    Private strDatos As String
    Private cmdDatos As SqlCommand

    'Declaraciones Iva
    Private cmdIva As SqlCommand
    Private darIva As SqlDataReader
    Private dasIva As DataSet
    Private dapIva As SqlDataAdapter
    Private strIva As String

    'Declaraciones Por Iva
    Private cmdPorIva As SqlCommand
    Private darPorIva As SqlDataReader
    Private dasPorIva As DataSet
    Private dapPorIva As SqlDataAdapter
    Private strPorIva As String

    ' Declaraciones Proveedor
    Private dapProveedores As SqlDataAdapter
    Private cmdProveedores As SqlCommand
    Private darProveedores As SqlDataReader
    Private dasProveedores As DataSet
    Private strProveedores As String

    ' Declaraciones Seleccion
    Private dapSel As SqlDataAdapter
    Private cmdSel As SqlCommand
    Private darSel As SqlDataReader
    Private dasSel As DataSet
    Private datSel As DataTable
    Private davSel As DataView
    Private strSel As String

    'Declaraciones de grupo
    Private dapGpo As SqlDataAdapter
    Private cmdGpo As SqlCommand
    Private darGpo As SqlDataReader
    Private dasGpo As DataSet
    Private strGpo As String

    ' Declaraciones Varias
    Private bolExisteDoc, bolNuevoCdx, bolError, bolExisteAlm, bolExisteIva, bolExistePrv, bolExisteIns, bolExisteCiu As Boolean
    ''' <summary>
    ''' Integer class fields start at 0, so a counter or index read before assignment yields 0
    ''' rather than an error.
    ''' </summary>
    Private intMensaje, intSta As Integer
    Private Respuesta As Object
    Private intI, intJ, intReg, intDoc As Integer
    Private strGrupo, strTemporal, strCiu, strTip, strMon, strClave, strClaveIns, strSta As String
    ''' <summary>
    ''' An array declared without bounds is Nothing until ReDim or assignment, so indexing MsgErr
    ''' before then throws NullReferenceException.
    ''' </summary>
    Private MsgErr() As String
    Private strZfac As String

    ''' <summary>
    ''' ctrlSel is Nothing until an array is assigned, and each element of a new CheckBox array is
    ''' Nothing until a control is stored in it.
    ''' </summary>
    Private ctrlSel() As CheckBox

    Private intMax As Integer
    Private strMax As String

    ' Declaraciones Cantidades
    Private decIva, decPiv, decTca, decCan, decUni, decExt, decTotSub, decTotIva, decTotTot, decCto, decSur As Decimal
    Private strTabIva, strTiv As String
    Private decPorIva, decTem, decSub, DecTipCam, decTotal As Decimal
    ''' <summary>
    ''' dr1 and dr2 are Nothing until assigned a row, and a row taken from a table is only valid
    ''' while it stays in that table.
    ''' </summary>
    Private dr1, dr2 As DataRow
    ''' <summary>
    ''' These strings hold separate pieces of row-filter text, one per filter input, kept beside
    ''' strFiltro.
    ''' </summary>
    Private strFilNombre, strFilTipo, strFilFecha, strFilFac, strFilSta As String
    Private strFiltro, strMsg, strFilSfa, strFechaIni, strFechaFin, strFecha1, strFecha2, strEdo As String
    ''' <summary>
    ''' An unassigned Date field holds Date.MinValue (year 1), which lies outside the range a SQL
    ''' Server datetime column accepts. So datFecha1 and datFecha2 must be set before being sent as
    ''' parameters.
    ''' </summary>
    Private datFecha1, datFecha2 As Date
    Private intAut, intMaxOpc As Integer

    ''' <summary>
    ''' ctrlMenu is Nothing until an array of MenuItem references is assigned to it.
    ''' </summary>
    Private ctrlMenu() As MenuItem

    Private claRegSeg As claseRegistraSeguridad
    ''' <summary>
    ''' bLoad starts False, like every Boolean class field here.
    ''' </summary>
    Private bLoad As Boolean

#End Region

End Class
