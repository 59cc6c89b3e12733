Option Strict Off
Option Explicit On
Imports System.data.OleDb
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmPre_ManModPresupuesto
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Disposing this container disposes every component that was added to it.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
	Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' A ToolBarButton raises no click event of its own. Clicks arrive through the toolbar's
	''' ButtonClick event, whose argument carries the pressed button, and code identifies it by
	''' comparing against these fields. Renaming or replacing a field breaks that comparison without
	''' a compile error if the handler compares by Text or Tag instead.
	''' </summary>
	Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' An icon set with SetError stays beside its control until SetError is called again for that
	''' control with an empty message. Validation that sets errors must also clear them, or old
	''' marks remain after the input is corrected.
	''' </summary>
	Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
	''' <summary>
	''' Value must lie between MinDate and MaxDate. Assigning a date outside that range, such as one
	''' read from the database, throws ArgumentOutOfRangeException.
	''' </summary>
	Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents btnBorrar As System.Windows.Forms.Button
	Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents txtIns As System.Windows.Forms.TextBox
	Friend WithEvents txtTipIns As System.Windows.Forms.TextBox
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents lblUni As System.Windows.Forms.Label
	Friend WithEvents Label26 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents txtAlm As System.Windows.Forms.TextBox
	Friend WithEvents lblAlm As System.Windows.Forms.Label
	''' <summary>
	''' SelectedIndex is -1 and SelectedItem is Nothing while no entry is chosen. Code reading the
	''' selection must allow for that state, including right after the list is refilled.
	''' </summary>
	Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
	Friend WithEvents chkIva As System.Windows.Forms.CheckBox
	Friend WithEvents lblIva As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	''' <summary>
	''' RadioButtons with AutoCheck on exclude each other only among siblings of the same parent
	''' container. Moving one to another container lets both be checked at once.
	''' </summary>
	Friend WithEvents radD As System.Windows.Forms.RadioButton
	Friend WithEvents radP As System.Windows.Forms.RadioButton
	Friend WithEvents fraMon As System.Windows.Forms.GroupBox
	''' <summary>
	''' With Option Strict Off, assigning this box's Text to a Decimal or Integer converts
	''' implicitly. Text that is not a number throws InvalidCastException at that assignment, so it
	''' must be checked before any arithmetic uses it.
	''' </summary>
	Friend WithEvents txtCan As System.Windows.Forms.TextBox
	Friend WithEvents txtUni As System.Windows.Forms.TextBox
	Friend WithEvents lblTot As System.Windows.Forms.Label
	Friend WithEvents lblSub As System.Windows.Forms.Label
	Friend WithEvents txtIva As System.Windows.Forms.TextBox
	Friend WithEvents cmnuAlm As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConAlm As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltAlm As System.Windows.Forms.MenuItem
	Friend WithEvents btnGrabar As System.Windows.Forms.Button
	Friend WithEvents Nueva As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
	Friend WithEvents txtTabIva As ControlTextBoxEntero.clase_TextBoxEntero
	Friend WithEvents cmnuIva As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConIva As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltIva As System.Windows.Forms.MenuItem
	Friend WithEvents txtFac As ControlTextBoxString.clase_TextBoxString
	Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
	Friend WithEvents lblDom As System.Windows.Forms.Label
	Friend WithEvents lblCiu As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
	Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltIns As System.Windows.Forms.MenuItem
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblNomMes As System.Windows.Forms.Label
	Friend WithEvents Parametros As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
	Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
	Friend WithEvents lblMsgBD As System.Windows.Forms.Label
	Friend WithEvents Cuenta As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Descripcion As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Concepto As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Debe As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Haber As DataGridTextBoxColumnNoActiveCell
	''' <summary>
	''' A DataGridTableStyle applies only when its MappingName equals the name of the table bound to
	''' the grid. Each column style shows data only when its MappingName matches a column name in
	''' that table. Renaming a table or column in a query silently drops the styled layout.
	''' </summary>
	Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
	Friend WithEvents Insumo As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Desc As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Can As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Unid As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Unit As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Ext As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Iva As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents fraTabIva As System.Windows.Forms.GroupBox
	Friend WithEvents fraTipo As System.Windows.Forms.GroupBox
	Friend WithEvents fraIva As System.Windows.Forms.GroupBox
	Friend WithEvents fraTipCam As System.Windows.Forms.GroupBox
	Friend WithEvents txtTca As System.Windows.Forms.TextBox
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	Friend WithEvents InsumoX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DescX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents CanX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents UnidX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents UnitX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents ExtX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents IvaX As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents btnLimpiar As System.Windows.Forms.Button
	Friend WithEvents txtCli As ControlTextBoxEntero.clase_TextBoxEntero
	Friend WithEvents lblCli As System.Windows.Forms.Label
	Friend WithEvents cmnuCli As System.Windows.Forms.ContextMenu
	Friend WithEvents mncCli As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltCli As System.Windows.Forms.MenuItem
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents cmbPre As System.Windows.Forms.ComboBox
	Friend WithEvents fraPre As System.Windows.Forms.GroupBox
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents txtOrd As System.Windows.Forms.TextBox
	Friend WithEvents txtAge As System.Windows.Forms.TextBox
	''' <summary>
	''' The same sibling rule applies to this pair. Both must stay in the same parent container to
	''' remain mutually exclusive.
	''' </summary>
	Friend WithEvents radCre As System.Windows.Forms.RadioButton
	Friend WithEvents radCon As System.Windows.Forms.RadioButton
	Friend WithEvents txtHoj As System.Windows.Forms.TextBox
	Friend WithEvents cmnuAge As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConAge As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltAge As System.Windows.Forms.MenuItem
	Friend WithEvents lblExiTit As System.Windows.Forms.Label
	Friend WithEvents lblExi As System.Windows.Forms.Label
	Friend WithEvents chkFac As System.Windows.Forms.CheckBox
	Friend WithEvents mnuConAgr As System.Windows.Forms.MenuItem
	Friend WithEvents DataGridTextBoxColumn1 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn2 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn3 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn4 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn5 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn6 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn7 As DataGridTextBoxColumnNoActiveCell
	''' <summary>
	''' Toolbar buttons refer to images by ImageIndex. Inserting or reordering images in this list
	''' changes which icon each button shows.
	''' </summary>
	Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
	Friend WithEvents mnuPre As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConPre As System.Windows.Forms.MenuItem
	Friend WithEvents fraCC As System.Windows.Forms.GroupBox
	Friend WithEvents fraOrd As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
	Friend WithEvents chkDls As System.Windows.Forms.CheckBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents lblDls As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents txtDsc As System.Windows.Forms.TextBox
	Friend WithEvents lblZn As System.Windows.Forms.Label
	Friend WithEvents lblZon As System.Windows.Forms.Label
	Friend WithEvents lblDescZon As System.Windows.Forms.Label
	Friend WithEvents lblIns As System.Windows.Forms.TextBox
	Friend WithEvents cmnuPed As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConSer As System.Windows.Forms.MenuItem
	Friend WithEvents mnuConPed As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
	Friend WithEvents mnuComent As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Modificar As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' Value must stay between Minimum and Maximum. Setting it outside that range throws
	''' ArgumentOutOfRangeException, so Maximum has to be set before Value is advanced toward it.
	''' </summary>
	Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents lblDoc As System.Windows.Forms.Label
	Friend WithEvents lblReg As System.Windows.Forms.Label
	Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	Friend WithEvents cmbHorEnt As System.Windows.Forms.ComboBox
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents Label29 As System.Windows.Forms.Label
	''' <summary>
	''' The same MinDate and MaxDate rule applies to the delivery date. A stored date outside the
	''' picker's range throws ArgumentOutOfRangeException when it is loaded into the picker.
	''' </summary>
	Friend WithEvents dtpFecEnt As System.Windows.Forms.DateTimePicker
	Friend WithEvents txtDesLey As System.Windows.Forms.TextBox
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents txtDesEsp As System.Windows.Forms.TextBox
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents lblSal As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents txtAnt As System.Windows.Forms.TextBox
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents Label36 As System.Windows.Forms.Label
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents lblPorIva As System.Windows.Forms.Label
	Friend WithEvents lblMon As System.Windows.Forms.Label
	Friend WithEvents lblAno As System.Windows.Forms.Label

    Private claExhibeLogo As claseExhibeLogo
	''' <summary>
	''' Each SqlConnection serves only one open SqlDataReader at a time unless
	''' MultipleActiveResultSets is enabled. A reader must be closed before its connection runs
	''' another command. Reusing one connection field for a nested lookup while a reader is still
	''' open on it throws InvalidOperationException.
	''' </summary>
	Private cnnBDOpe As SqlConnection
    Private cnnBDPolSerie As SqlConnection


	Private cnnBDOpePed As SqlConnection
	Private cnnBDOpeCdx2 As SqlConnection
	Private cnnBDOpeZon As SqlConnection
	Private cnnBDOpeCli As SqlConnection
	Private cnnBDOpeMov As SqlConnection
	Private cnnBDOpeIni As SqlConnection
	Private cnnBDOpeAge As SqlConnection
	Private cnnBDOpePre As SqlConnection
	Private cnnBDOpeFol As SqlConnection
	Private cnnBDOpeCom As SqlConnection
	Private cnnBDOpeDoc As SqlConnection
	Private cnnBDOpeCiu As SqlConnection
	Private cnnBDOpeCdx As SqlConnection
	Private cnnBDOpeCdx3 As SqlConnection
	Private cnnBDOpeCdxIns As SqlConnection
	Private cnnBDOpePorIva As SqlConnection
    Private claImpTxt As claseImporteAtexto
		
		'Variables para el manejo del DataAdapter y DataGrid
	'Variables para buscar cuentas
	Dim dapCnt As SqlDataAdapter
	Dim dasCnt As DataSet
	''' <summary>
	''' Readers held as class fields outlive the method that opened them. A reader left open keeps
	''' its connection busy until Close is called or the connection closes, even after the next
	''' method starts.
	''' </summary>
	Dim darCnt As SqlDataReader
	Dim cmdCnt As SqlCommand
	Dim davCnt As DataView
	''' <summary>
	''' String fields start as Nothing, not as a zero-length string. Calling a method on one before
	''' it is assigned throws NullReferenceException.
	''' </summary>
	Dim strCnt As String
		'Variables para buscar insumos
	Dim dapIns As SqlDataAdapter
	Dim cmdIns As SqlCommand
	Dim darIns As SqlDataReader
	Dim dasIns As DataSet
	Dim strIns As String
	Dim davCdx As DataView
	Dim dapCdx As SqlDataAdapter
	Dim dasCdx As DataSet
	Dim datCdx As DataTable
	Dim strCdx As String
	Dim cmdCdx As SqlCommand
	Dim darCdx As SqlDataReader
		'Variables para buscar Zonas
	Dim dapZon As SqlDataAdapter
	Dim cmdZon As SqlCommand
	Dim darZon As SqlDataReader
	Dim dasZon As DataSet
	Dim strZon As String
		'Variables para buscar series
	Dim dapSerie As SqlDataAdapter
	Dim cmdSerie As SqlCommand
	Dim darSerie As SqlDataReader
	Dim dasSerie As DataSet
	Dim strSerie As String
	Dim dapPed As SqlDataAdapter
	Dim cmdPed As SqlCommand
	Dim darPed As SqlDataReader
	Dim dasPed As DataSet
	Dim strPed As String
		'Variables para buscar insumos
	Dim davCdx2 As DataView
	Dim dapCdx2 As SqlDataAdapter
	Dim dasCdx2 As DataSet
	Dim datCdx2 As DataTable
	Dim strCdx2 As String
	Dim cmdCdx2 As SqlCommand
	Dim darCdx2 As SqlDataReader
	Dim davCdx3 As DataView
	Dim dapCdx3 As SqlDataAdapter
	Dim dasCdx3 As DataSet
	Dim datCdx3 As DataTable
	Dim strCdx3 As String
	Dim cmdCdx3 As SqlCommand
	Dim darCdx3 As SqlDataReader
	Dim davCdxIns As DataView
	Dim dapCdxIns As SqlDataAdapter
	Dim dasCdxIns As DataSet
	Dim datCdxIns As DataTable
	Dim strCdxIns As String
	Dim cmdCdxIns As SqlCommand
	Dim darCdxIns As SqlDataReader
		'Variables para buscar almacenes
	Dim dapAlm As SqlDataAdapter
	Dim cmdAlm As SqlCommand
	Dim darAlm As SqlDataReader
	Dim dasAlm As DataSet
	Dim strAlm As String
		'Variables para buscar ordenes de compra
	Dim dapOc As SqlDataAdapter
	Dim strOc As String
		'Variables para buscar documentos a consultar
	Dim dapDoc As SqlDataAdapter
	Dim cmdDoc As SqlCommand
	Dim darDoc As SqlDataReader
	Dim dasDoc As DataSet
	Dim strDoc As String
	Dim davDoc As DataView
	Dim datDoc As DataTable
	Dim davDoc2 As DataView
	Dim dapDoc2 As SqlDataAdapter
	Dim dasDoc2 As DataSet
	Dim datDoc2 As DataTable
	Dim strDoc2 As String
	Dim cmdDoc2 As SqlCommand
	Dim darDoc2 As SqlDataReader
		'Variables para buscar folios
	Dim dapFol As SqlDataAdapter
	Dim cmdFol As SqlCommand
	Dim darFol As SqlDataReader
	Dim dasFol As DataSet
	Dim strFol As String
		'Variables para buscar compras
	Dim dapCompras As SqlDataAdapter
	Dim cmdCompras As SqlCommand
	Dim darCompras As SqlDataReader
	Dim dasCompras As DataSet
	Dim strCompras As String
		'Variables para buscar ciudades
	Dim dapCiudades As SqlDataAdapter
	Dim darCiudades As SqlDataReader
	Dim cmdCiudades As SqlCommand
	Dim strCiudades As String
	Dim strDatos As String
	Dim cmdDatos As SqlCommand
		'Variables para buscar iva
	Dim cmdIva As SqlCommand
	Dim darIva As SqlDataReader
	Dim dasIva As DataSet
	Dim dapIva As SqlDataAdapter
	Dim strIva As String
		'Variables para buscar precios
	Dim cmdPre As SqlCommand
	Dim darPre As SqlDataReader
	Dim dasPre As DataSet
	Dim dapPre As SqlDataAdapter
	Dim strPre As String
	Dim davPre As DataView
	Dim datPre As DataTable
		'Variables para buscar movimientos
	Dim cmdMov As SqlCommand
	Dim darMov As SqlDataReader
	Dim dasMov As DataSet
	Dim dapMov As SqlDataAdapter
	Dim strMov As String
	Dim davMov As DataView
	Dim datMov As DataTable
		'Variables para buscar movimientos
	Dim cmdIni As SqlCommand
	Dim darIni As SqlDataReader
	Dim dasIni As DataSet
	Dim dapIni As SqlDataAdapter
	Dim strIni As String
	Dim davIni As DataView
	Dim datIni As DataTable
		'Variables para buscar agentes
	Dim cmdAge As SqlCommand
	Dim darAge As SqlDataReader
	Dim dasAge As DataSet
	Dim dapAge As SqlDataAdapter
	Dim strAge As String
		'Variables para buscar % de iva
	Dim cmdPorIva As SqlCommand
	Dim darPorIva As SqlDataReader
	Dim dasPorIva As DataSet
	Dim dapPorIva As SqlDataAdapter
	Dim strPorIva As String
		'Variables para buscar proveedores
	Dim dapProveedores As SqlDataAdapter
	Dim cmdProveedores As SqlCommand
	Dim darProveedores As SqlDataReader
	Dim dasProveedores As DataSet
	Dim strProveedores As String
		'Variables para buscar registros a seleccionar
	Dim dapSel As SqlDataAdapter
	Dim cmdSel As SqlCommand
	Dim darSel As SqlDataReader
	Dim dasSel As DataSet
	Dim datSel As DataTable
	Dim davSel As DataView
	Dim strSel As String
		'Variables para buscar grupos
	Dim dapGpo As SqlDataAdapter
	Dim cmdGpo As SqlCommand
	Dim darGpo As SqlDataReader
	Dim dasGpo As DataSet
	Dim strGpo As String
		'Variables para validar registros agregados en la pantalla de consulta
	Dim dr1 As DataRow
	Dim dr2 As DataRow
	Dim dr3 As DataRow
	Dim dr4 As DataRow
	Dim strInsX As String 'variable para pasar el valor de la columna Cuenta
	Dim strDesX As String 'variable para pasar el valor de la columna descripcion
	Dim strCanX As String 'variable para pasar el valor de la columna Referencia
	Dim strUcoX As String 'variable para pasar el valor de la columna Concepto
	Dim strUniX As String 'variable para pasar el valor de la columna Debe
	Dim strExtX As String 'variable para pasar el valor de la columna Haber
	Dim strTivX As String 'variable para saber si la la cuenta cargada afecta los movimientos
	
	
	Dim strFac As String 'variable temporal para traer el facturador en uso
	Dim strDes As String
	Dim strUni As String
	''' <summary>
	''' Boolean flags start False for each new instance of the form. They keep whatever value the
	''' last routine set until something resets them.
	''' </summary>
	Dim bolExisteDoc As Boolean 'Checa si ya existe el DOCUMENTO antes de imprimir
	Dim bolNuevoCdx As Boolean 'Checa si ya existe la CUENTA antes de guardar
	Dim bolExisteAge As Boolean 'Checa si ya existe el AGENTE antes de guardar
	Dim bolExisteGpo As Boolean 'Checa si ya existe el GRUPO antes de guardar
	Dim bolExistePre As Boolean 'Checa si ya existe el CODIGO DE GRUPO antes de guardar
	Dim bolExisteSerie As Boolean 'Recibe registro del SERIE para saber si solo va a consultarlo
	Dim bolError As Boolean 'Variable que sirve para saber si hubo un error
	Dim bolExisteAlm As Boolean 'Variable que sirve para saber si hubo un error
	Dim bolExisteIva As Boolean 'Variable que sirve para saber si hubo un error
    Dim bolExisteCli As Boolean
	Dim bolExisteIns As Boolean
	Dim bolExisteCiu As Boolean
	Dim bolExisteZon As Boolean
	Dim bolExistePed As Boolean
		
    Dim intMensaje As Integer 'Recibe la respuesta de si se esta seguro de querer Eliminar el registro
	Dim intAnos As Integer 'Cuenta los años que se deben integrar en la tabla Tipo_Cambio
	''' <summary>
	''' Option Strict is Off, so member access on an Object is late-bound and resolved only at run
	''' time. A misspelled member or a wrong argument type fails when that line runs, not at compile
	''' time.
	''' </summary>
	Dim Respuesta As Object
	Dim intI As Integer 'Variables para recorrido en copia de datos
	Dim intJ As Integer 'Variables para recorrido en copia de datos
	Dim intReg As Integer
	Dim intDoc As Integer
	Dim intAno As Integer
	Dim strGrupo As String
	Dim strTemporal As String
	Dim strCiu As String
	Dim strTip As String
	Dim strMon As String
	Dim strClave As String 'Variable para formar Clave del Pedido
	Dim strClaveIns As String 'Variable para formar Clave del insumo
	Dim strSfa As String 'Variable para recibir el tipo del movimiento al facturar
	''' <summary>
	''' Array fields declared with empty parentheses are Nothing until ReDim or an assignment gives
	''' them elements. Indexing them before that throws NullReferenceException. ReDim without
	''' Preserve also discards any earlier contents.
	''' </summary>
	Dim MsgErr() As String
	Dim strZfac As String ' Para formar la clave del insumo facturado
	Dim ctrlSel() As CheckBox 'Para recorrer el conjunto de controles
	''' <summary>
	''' VB checks integer arithmetic by default. Incrementing past 2,147,483,647 throws
	''' OverflowException rather than wrapping to a negative folio.
	''' </summary>
	Dim intMax As Integer 'Para obtener Folio Máximo
	Dim strMax As String 'Para obtener Folio Máximo
	Dim strClaveCnt As String
	''' <summary>
	''' Decimal is base-10 exact, so amounts add without binary drift. For example, 0.1D + 0.2D is
	''' exactly 0.3, while the same sum in Double gives 0.30000000000000004. Decimal fields start at
	''' 0, and results beyond about 7.9E+28 throw OverflowException.
	''' </summary>
	Dim decIva As Decimal 'Para calcular cantidad de Iva
	Dim decPiv As Decimal 'Para calcular cantidad de Iva
	Dim decTca As Decimal 'Para obtener Subtotales
	Dim decCan As Decimal 'Para obtener Subtotales
	Dim decCanA As Decimal 'Para obtener Subtotales
	Dim decSur As Decimal 'Para obtener Subtotales
	Dim decUni As Decimal 'Para obtener Subtotales
	Dim decExt As Decimal 'Para obtener Subtotales
	Dim decTotSub As Decimal 'Para obtener Subtotales
	Dim decTotIva As Decimal 'Para obtener Subtotales
	Dim decTotTot As Decimal 'Para obtener Subtotales
	Dim decCto As Decimal 'Para obtener Subtotales
	Dim strTabIva As String 'Para obtener el IVA segun nivel del cliente
	Dim strTiv As String 'Para obtener el IVA de la Cuenta integrada
	Dim strFechaG As String 'Variable para convertir fecha a texto
	Dim decPorIva As Decimal 'Variable para obtener valor de iva
	Dim decTem As Decimal 'Variable para obtener valor temporal
	Dim decIvaIns As Decimal 'Variable para obtener valor de iva por insumo
	Dim strDesEsp As String 'Variable para Guardar la descripcion especial
	Dim strDesLey As String 'Variable para Guardar la descripcion especial
	Dim strFechaEntG As String 'Variable para Guardar la fecha Entrega
	Dim strHorEnt As String 'Variable para Guardar la Hora de entrega
	Private strfechaG2 As String
	Dim decAnt As Decimal 'Variable para saber el % de anticipo
    Dim strCtaAlm As String 'Variable para obtener la cta de almacen
    Dim strCtaIva As String 'Variable para obtener la cta de iva
    Dim strCtaCli As String 'Variable para obtener la cta de CLIENTE
    Dim strCtaCli2 As String 'Variable para obtener la cta de Clival
    Dim strNomAlm As String 'Variable para obtener la nombre de almacen
    Dim strNomIva As String 'Variable para obtener la nombre de iva
    Dim strNomCli As String 'Variable para obtener la nombre de CLIENTE
    Dim strNomCli2 As String 'Variable para obtener la nombre de Clival
	Dim strPrm As String 'Para obtener el ultimo folio de movimiento
	Dim staFac As String 'Variable que sirve para saber si el facturador ya existe
		'Para guardar en tabla detallepgp
	Dim strCta As String
	Dim strNom As String
	Dim strRef As String
	Dim strCon As String
	Dim strCc As String
	Dim decDeb As Decimal
	Dim decHab As Decimal
	Dim decDebe As Decimal
	Dim decHaber As Decimal
	Dim decDif As Decimal
	Dim decTot As Decimal
	Dim decSub As Decimal
		' Conexiones para la base de datos de contabilidad
		Dim cnnBDCnt As SqlConnection
    Dim cnnBDCnt2 As SqlConnection
    Dim cnnBDCntCdx As SqlConnection
    Dim cnnBDCntNomCta As SqlConnection
    Dim cnnBDCntfolio As SqlConnection
		'Variables para obtener el nombre de la cuenta
		Dim cmdNomCta As SqlConnection
		Dim strNomCta As String
		Dim strCtaM123 As String
		Dim strCtaContab As String
		Dim strDesc As String
		Dim strDescX As String
		'Para control de la cuenta contable al cambiar linea
		Dim strCtaContabAnt As String
		Dim strCtaContabX As String
        Dim staCnx As String
  Dim strClavePol As String 'Para obtener la clave de la tabla de polizas en contabilidad
 Dim strCta2 As String  'Para buscar la cuenta de los egresos
Dim strDesCta2 As String 'Para obtener la descripcion de la cta
Dim strSta As String 'Para saber el estado del polizaenc
Dim bolExisteNivInf As Boolean ' Recibe estado de la CUENTA para saber si es de ultimo nivel
Dim bolExisteCnt As Boolean ' Recibe estado de la CUENTA para saber si es de ultimo nivel
Dim bolExisteRegistro As Boolean ' Variables para recorrido en copia de datos
	'Variables para buscar cuentas
	Dim dapCuenta As SqlDataAdapter
	Dim cmdCuenta As SqlCommand
	Dim darCuenta As SqlDataReader
	Dim strCuenta As String
		'Variables para buscar polizas
	Dim dapPol As SqlDataAdapter
	Dim cmdPol As SqlCommand
	Dim darPol As SqlDataReader
	Dim strPol As String
		'Variables para buscar nivel informativo
	Dim dapNivInf As SqlDataAdapter
	Dim cmdNivInf As SqlCommand
	Dim darNivInf As SqlDataReader
	Dim strNivInf As String
		'Para obtener el folio del movimiento
	Dim strIncFolio As String
	Dim cmdFolio As SqlCommand
	Dim strFolio As String
	Dim intFolio As Integer
    Dim intFolioCheque As Integer
	Dim strTipoMov As String
	Dim intTipMov As Integer
	Dim decIni As Decimal
	Dim decEnt As Decimal
	Dim decSal As Decimal
	Dim decCanInvFisicoInicial As Decimal
	Dim decExi As Decimal
	Dim decDsc As Decimal
	Dim strFiltro As String 'Variable para filtrar datos
	Dim strFilTip As String 'Variable para filtrar datos
	Dim strFilAlm As String 'Variable para filtrar datos
	Dim strFilIns As String 'Variable para filtrar datos
	Dim strEdo As String 'Variable para determinar si incrementa o no el folio
		' Variables para generar numero de serie en forma automática
	Dim strNumSer As String 'Variable para generar numero de serie
	Dim strAduPed As String 'Variable para saber si se va a generar una nueva aduana o pedimento
		Dim intAut As Integer 'Variable para colocar autorizacion por Insumo
	Dim intKont As Integer 'Variable para colocar autorizacion por Insumo
		Dim intPre0 As Integer 'Variable para que busque solo precios diferente de 0
		Dim intPre1 As Integer 'Variable para que busque solo precios diferente de 1
	Dim intMaxOpc As Integer 'Variable que sirve para saber cuantos controles hay en forma Arreglo
	Dim ctrlMenu() As MenuItem 'Para definir arreglo de controles en forma dinámica
    Dim claRegSeg As claseRegistraSeguridad
		
		'Combos fecha
    Dim bLoad As Boolean
End Class
