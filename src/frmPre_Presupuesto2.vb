' Declares the instance state of a Windows Forms form class whose declaration is split across
' partial files: SQL Server connections, groups of ADO.NET objects that bundle an adapter,
' command, reader, data set and string around one shared suffix, scratch strings, flags and
' Decimal totals, and the controls placed on the form. Every field lives on the form instance, so
' any method of the class reads and overwrites the same objects, and a value left behind by one
' call is what the next call sees. Plain Dim fields are private to the class, while the Friend
' WithEvents controls are reachable from the whole assembly and can bind handlers through Handles
' clauses. With Option Strict Off, implicit narrowing and late binding compile, so assigning a
' String such as "12.5" to a Decimal field converts at run time and throws InvalidCastException
' when the text is not numeric.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports System.Management
Partial Public Class frmPre_Presupuesto2
	Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "
	
	''' <summary>
	''' Class-typed helper fields such as this one, claImpTxt and claRegSeg start as Nothing, so
	''' each must be created before any member is called on it or a NullReferenceException follows.
	''' </summary>
	Dim claExhibeLogo As claseExhibeLogo
	''' <summary>
	''' Sixteen SqlConnection fields start here, with six more declared further down; without
	''' MultipleActiveResultSets a connection allows only one open SqlDataReader at a time, so two
	''' readers held open together need two distinct connections, and each must be closed after use
	''' to return it to the pool.
	''' </summary>
	Dim cnnBDOpe As SqlConnection
	Dim cnnBDPol As SqlConnection
	Dim cnnBDOpePed As SqlConnection
	Dim cnnBDPolSerie As SqlConnection
	Dim cnnBDOpeCli As SqlConnection
	Dim cnnBDOpeMov As SqlConnection
	Dim cnnBDOpeIni As SqlConnection
	Dim cnnBDOpeAge As SqlConnection
	Dim cnnBDOpeFol As SqlConnection
	Dim cnnBDOpeCom As SqlConnection
	Dim cnnBDOpeDoc As SqlConnection
	Dim cnnBDOpeCiu As SqlConnection
	Dim cnnBDOpeCdx As SqlConnection
	Dim cnnBDOpeCdx3 As SqlConnection
	Dim cnnBDOpeCdxIns As SqlConnection
	Dim cnnBDOpePorIva As SqlConnection
	Dim claImpTxt As claseImporteAtexto
	''' <summary>
	''' SqlDataAdapter.Fill opens a closed connection and closes it again itself, whereas
	''' ExecuteReader on a command needs an already open connection that stays busy until the reader
	''' is closed.
	''' </summary>
	Dim dapCnt As SqlDataAdapter
	Dim dasCnt As DataSet
	Dim darCnt As SqlDataReader
	Dim cmdCnt As SqlCommand
	''' <summary>
	''' A DataView filters and sorts a DataTable's rows through RowFilter and Sort without copying
	''' them, so edits made through the view land in the underlying table.
	''' </summary>
	Dim davCnt As DataView
	Dim strCnt As String
	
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
	
	Dim dapIns As SqlDataAdapter
	Dim cmdIns As SqlCommand
	Dim darIns As SqlDataReader
	Dim dasIns As DataSet
	Dim strIns As String
	
	
	
	
	''' <summary>
	''' The Cdx, Cdx2, Cdx3 and CdxIns groups each keep their own DataTable and DataView, so setting
	''' RowFilter or Sort on one view leaves the other groups' views unchanged.
	''' </summary>
	Dim davCdx As DataView
	Dim dapCdx As SqlDataAdapter
	Dim dasCdx As DataSet
	Dim datCdx As DataTable
	Dim strCdx As String
	Dim cmdCdx As SqlCommand
	Dim darCdx As SqlDataReader
	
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
	
	Dim dapZon As SqlDataAdapter
	Dim cmdZon As SqlCommand
	Dim darZon As SqlDataReader
	Dim dasZon As DataSet
	Dim strZon As String
	
	Dim davCdxIns As DataView
	Dim dapCdxIns As SqlDataAdapter
	Dim dasCdxIns As DataSet
	Dim datCdxIns As DataTable
	Dim strCdxIns As String
	Dim cmdCdxIns As SqlCommand
	Dim darCdxIns As SqlDataReader
	
	Dim dapAlm As SqlDataAdapter
	Dim cmdAlm As SqlCommand
	Dim darAlm As SqlDataReader
	Dim dasAlm As DataSet
	Dim strAlm As String
	
	Dim dapOc As SqlDataAdapter
	Dim strOc As String
	
	Dim dapDoc As SqlDataAdapter
	Dim cmdDoc As SqlCommand
	Dim darDoc As SqlDataReader
	Dim dasDoc As DataSet
	Dim strDoc As String
	
	Dim dapFol As SqlDataAdapter
	Dim cmdFol As SqlCommand
	Dim darFol As SqlDataReader
	Dim dasFol As DataSet
	Dim strFol As String
	
	Dim dapCompras As SqlDataAdapter
	Dim cmdCompras As SqlCommand
	Dim darCompras As SqlDataReader
	Dim dasCompras As DataSet
	Dim strCompras As String
	
	Dim dapCiudades As SqlDataAdapter
	Dim darCiudades As SqlDataReader
	Dim cmdCiudades As SqlCommand
	Dim strCiudades As String
	Dim strDatos As String
	Dim cmdDatos As SqlCommand
	Dim cmdIva As SqlCommand
	Dim darIva As SqlDataReader
	Dim dasIva As DataSet
	Dim dapIva As SqlDataAdapter
	Dim strIva As String
	
	Dim cmdMov As SqlCommand
	Dim darMov As SqlDataReader
	Dim dasMov As DataSet
	Dim dapMov As SqlDataAdapter
	Dim strMov As String
	Dim davMov As DataView
	Dim datMov As DataTable
	
	Dim cmdIni As SqlCommand
	Dim darIni As SqlDataReader
	Dim dasIni As DataSet
	Dim dapIni As SqlDataAdapter
	Dim strIni As String
	Dim davIni As DataView
	Dim datIni As DataTable
	
	Dim cmdAge As SqlCommand
	Dim darAge As SqlDataReader
	Dim dasAge As DataSet
	Dim dapAge As SqlDataAdapter
	Dim strAge As String
	
	Dim cmdPorIva As SqlCommand
	Dim darPorIva As SqlDataReader
	Dim dasPorIva As DataSet
	Dim dapPorIva As SqlDataAdapter
	Dim strPorIva As String
	
	Dim dapProveedores As SqlDataAdapter
	Dim cmdProveedores As SqlCommand
	Dim darProveedores As SqlDataReader
	Dim dasProveedores As DataSet
	Dim strProveedores As String
	
	''' <summary>
	''' Like the Cdx groups, the Sel group pairs a DataTable with its own DataView, so filtering
	''' here does not disturb rows shown through any other group.
	''' </summary>
	Dim dapSel As SqlDataAdapter
	Dim cmdSel As SqlCommand
	Dim darSel As SqlDataReader
	Dim dasSel As DataSet
	Dim datSel As DataTable
	Dim davSel As DataView
	Dim strSel As String
	
	Dim dapGpo As SqlDataAdapter
	Dim cmdGpo As SqlCommand
	Dim darGpo As SqlDataReader
	Dim dasGpo As DataSet
	Dim strGpo As String
	
	''' <summary>
	''' ShowDialog returns DialogResult.OK only when the user confirms a file; OpenFile then yields
	''' a Stream such as stmRuta, which holds the file open until it is closed or disposed.
	''' </summary>
	Dim opfExplorador As OpenFileDialog
	Dim stmRuta As System.IO.Stream
	Dim proProc As Process
	''' <summary>
	''' In VB.NET one As clause types every name in the list, so all four are DataRow and each is
	''' Nothing until a row is assigned; the same holds for every multi-name String, Boolean and
	''' Decimal line below.
	''' </summary>
	Dim dr1, dr2, dr3, dr4 As DataRow
	
	Dim strInsX As String
	Dim strDesX As String
	Dim strCanX As String
	Dim strUcoX, strUniX As String
	Dim strExtX As String
	Dim strTivX As String
	Dim strFac As String
	Dim strDes As String
	Dim strUni As String
	Dim strPdf As String
	''' <summary>
	''' Every Boolean flag starts False and, being a field, keeps whatever value the last method
	''' set, so a flag raised during one operation still reads True in the next unless it is
	''' reassigned.
	''' </summary>
	Dim bolExisteDoc, bolNuevoCdx As Boolean
	Dim bolExisteAge, bolExisteGpo, bolImp As Boolean
	Dim bolError, bolExisteAlm, bolExisteIva As Boolean
	Dim bolExisteCli, bolExisteIns, bolExisteCiu As Boolean
	Dim intMensaje As Integer
	''' <summary>
	''' Declared As Object, so it can hold any value, and with Option Strict Off member calls and
	''' comparisons on it are resolved at run time through late binding.
	''' </summary>
	Dim Respuesta As Object
	''' <summary>
	''' Class-level counters are shared by every method, so a loop that calls another method using
	''' the same counter sees its value changed when that call returns.
	''' </summary>
	Dim intI, intJ As Integer
	Dim intReg As Integer
	Dim intDoc As Integer
	Dim strGrupo, strTemporal, strCiu As String
	Dim strTip As String
	Dim strMon As String
	Dim strClave, strClaveIns, strEdo As String
	Dim strMsgTra As String
	''' <summary>
	''' An array declared without bounds is Nothing; it must be sized with ReDim or assigned before
	''' indexing, and ReDim without Preserve discards any elements already stored.
	''' </summary>
	Dim MsgErr() As String
	Dim strZfac As String
	Dim ctrlSel() As CheckBox
	Dim intMax As Integer
	Dim strMax As String
	Dim strClaveCnt As String
	''' <summary>
	''' Decimal fields start at 0 and hold base-10 fractions exactly, so 0.1D + 0.2D equals 0.3D,
	''' and CDec on text follows the current culture's decimal separator.
	''' </summary>
	Dim decIva, decPiv As Decimal
	Dim decTca As Decimal
	Dim decCan, decCanA, decSur, decUni, decExt, decTotSub, decTotIva, decTotTot As Decimal
	Dim decCto As Decimal
	''' <summary>
	''' Dates kept as Strings compare character by character, which matches date order only when the
	''' text is laid out year first.
	''' </summary>
	Dim strTabIva, strTiv, strFechaG, strFechaG2 As String
	Dim decPorIva, decTem, decIvaIns As Decimal
	Dim strCtaAlm As String
	Dim strCtaIva As String
	
	Dim strCtaCli, strCtaCli2, strNomAlm, strNomIva, strNomCli, strNomCli2 As String
	Dim strPrm, staFac, strNumSer, strCta, strNom, strRef, strCon, strCc As String
	''' <summary>
	''' Math.Round on a Decimal uses banker's rounding by default, so Math.Round(2.345D, 2) gives
	''' 2.34 while Math.Round(2.355D, 2) gives 2.36; MidpointRounding.AwayFromZero must be passed to
	''' always round halves up.
	''' </summary>
	Dim decDeb, decHab, decDebe, decHaber, decDif, decTot, decSub As Decimal
	Dim cnnBDCnt, cnnBDCnt2 As SqlConnection
	Dim cnnBDCntCdx, cnnBDCntNomCta As SqlConnection
	''' <summary>
	''' cmdNomCta is typed As SqlConnection together with cnnBDCntfolio, so it exposes connection
	''' members and cannot hold a SqlCommand.
	''' </summary>
	Dim cnnBDCntfolio, cmdNomCta As SqlConnection
	Dim strNomCta, strCtaM123, strCtaContab, strDesc, strDescX, strCtaContabAnt, strCtaContabX As String
	Dim staCnx, strClavePol As String
	Dim strAduPed, strCta2, strDesCta2, strClaveMov, strGpoIns As String
	Dim bolExisteNivInf As Boolean
	Dim bolExisteCnt, bolExisteRegistro, bolExisteSerie, bolExistePed, bolExisteZon As Boolean
	''' <summary>
	''' The Cuenta, Pol and NivInf groups carry a reader but no DataSet, so any rows they fetch come
	''' forward-only through the reader while the owning connection stays busy.
	''' </summary>
	Dim dapCuenta As SqlDataAdapter
	Dim cmdCuenta As SqlCommand
	Dim darCuenta As SqlDataReader
	Dim strCuenta As String
	Dim dapPol As SqlDataAdapter
	Dim cmdPol As SqlCommand
	Dim darPol As SqlDataReader
	
	Dim strPol As String
	Dim dapNivInf As SqlDataAdapter
	Dim cmdNivInf As SqlCommand
	Dim darNivInf As SqlDataReader
	Dim strNivInf As String
	Dim strIncFolio As String
	
	Dim cmdFolio As SqlCommand
	Dim strFolio As String
	''' <summary>
	''' VB checks Integer arithmetic for overflow by default, so adding 1 to 2147483647 throws
	''' OverflowException instead of wrapping to a negative number.
	''' </summary>
	Dim intFolio As Integer
	Dim intFolioCheque As Integer
	Dim strTipoMov As String
	Dim intTipMov As Integer
	
	Dim decIni, decEnt, decSal, decCanInvFisicoInicial As Decimal
	Dim decExi, decDsc As Decimal
	Dim strFiltro, strFilTip, strFilAlm, strFilIns As String
	Dim strIvaZon As String
	Dim decTotEqu, decTotIns As Decimal
	Dim intAut, intMaxOpc As Integer
	''' <summary>
	''' Like ctrlSel, this array of controls is Nothing until sized or assigned, and filling its
	''' slots does not add the controls to any form or menu.
	''' </summary>
	Dim ctrlMenu() As MenuItem
	''' <summary>
	''' Decimal division keeps up to 28 significant digits, so 100D / 3D yields
	''' 33.3333333333333333333333333, and results meant for display or storage need explicit
	''' rounding.
	''' </summary>
	Dim decSubX, decPorDscX, decPorAntX, decMes12X, decMes3X, decPorMes3X, decPorMes12X As Decimal
	Dim decDscX, decTotX, decAntX, decTotMes3X, decTotMes12X As Decimal
	Dim strDirSie As String
	Dim strDirMai, strPf As String
	Dim strDesEsp, strDesLey, strFechaEntG, strHorEnt, strSolPor, strNomIns As String
	Dim decAnt As Decimal
	Dim strCliX As String
	Dim claRegSeg As claseRegistraSeguridad
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	''' <summary>
	''' A ToolBar raises one ButtonClick event for all its buttons, and e.Button identifies which
	''' ToolBarButton was pressed, because ToolBarButton has no Click event of its own.
	''' </summary>
	Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
	Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
	''' <summary>
	''' SetError shows an icon and message beside the given control, and the icon stays until
	''' SetError is called again for that same control without a message.
	''' </summary>
	Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
	''' <summary>
	''' Tips are attached per control with SetToolTip; ToolTip3 is a separate instance with its own
	''' delay and display settings.
	''' </summary>
	Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
	''' <summary>
	''' Value always carries a time of day as well as the date, so checks on the date alone go
	''' through Value.Date.
	''' </summary>
	Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label25 As System.Windows.Forms.Label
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
	''' SelectedIndex is -1 and SelectedItem is Nothing when no entry is selected, which holds for
	''' cmbPre as well.
	''' </summary>
	Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
	''' <summary>
	''' Checked reports only on or off, whereas CheckState also distinguishes Indeterminate when
	''' ThreeState is enabled.
	''' </summary>
	Friend WithEvents chkIva As System.Windows.Forms.CheckBox
	Friend WithEvents lblIva As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	''' <summary>
	''' RadioButtons sharing a parent container are mutually exclusive, so checking one clears the
	''' others there, and CheckedChanged fires on both the newly checked and the cleared button;
	''' radCre and radCon behave the same way.
	''' </summary>
	Friend WithEvents radD As System.Windows.Forms.RadioButton
	Friend WithEvents radP As System.Windows.Forms.RadioButton
	Friend WithEvents lblMon As System.Windows.Forms.Label
	Friend WithEvents fraMon As System.Windows.Forms.GroupBox
	''' <summary>
	''' Text is always a String; under Option Strict Off it converts implicitly to a Decimal, and
	''' non-numeric text throws InvalidCastException at the point of conversion.
	''' </summary>
	Friend WithEvents txtCan As System.Windows.Forms.TextBox
	Friend WithEvents txtUni As System.Windows.Forms.TextBox
	Friend WithEvents lblTot As System.Windows.Forms.Label
	Friend WithEvents lblSub As System.Windows.Forms.Label
	Friend WithEvents lblPorIva As System.Windows.Forms.Label
	Friend WithEvents txtIva As System.Windows.Forms.TextBox
	''' <summary>
	''' A ContextMenu appears on right-click only after it is assigned to a control's ContextMenu
	''' property, and each MenuItem raises Click, which a Handles clause can catch through these
	''' WithEvents fields.
	''' </summary>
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
	''' <summary>
	''' A DataGrid applies a DataGridTableStyle only when the style's MappingName matches the bound
	''' list's name; otherwise it shows default columns.
	''' </summary>
	Friend WithEvents grdCdx As System.Windows.Forms.DataGrid
	Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
	Friend WithEvents mnuAltIns As System.Windows.Forms.MenuItem
	Friend WithEvents lblReg As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents lblNomMes As System.Windows.Forms.Label
	Friend WithEvents Parametros As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
	Friend WithEvents cmnuCom As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConCom As System.Windows.Forms.MenuItem
	Friend WithEvents Imprimir As System.Windows.Forms.ToolBarButton
	Friend WithEvents lblImporteTexto As System.Windows.Forms.Label
	Friend WithEvents lblMsgBD As System.Windows.Forms.Label
	''' <summary>
	''' A column style joins a grid only once added to a table style's GridColumnStyles, and its
	''' MappingName must equal a data column name for the cell to bind.
	''' </summary>
	Friend WithEvents Cuenta As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Descripcion As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Concepto As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Debe As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents Haber As DataGridTextBoxColumnNoActiveCell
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
	Friend WithEvents mnuConFacDet As System.Windows.Forms.MenuItem
	Friend WithEvents mnuConFacRes As System.Windows.Forms.MenuItem
	Friend WithEvents mnuModFacCom As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
	''' <summary>
	''' A second set of seven column styles follows the seven from Insumo to Iva, and a third set of
	''' seven appears further down as DataGridTextBoxColumn1 through DataGridTextBoxColumn7.
	''' </summary>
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
	Friend WithEvents imlToolBar As System.Windows.Forms.ImageList
	Friend WithEvents DataGridTextBoxColumn1 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn2 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn3 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn4 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn5 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn6 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents DataGridTextBoxColumn7 As DataGridTextBoxColumnNoActiveCell
	Friend WithEvents fraCC As System.Windows.Forms.GroupBox
	Friend WithEvents fraOrd As System.Windows.Forms.GroupBox
	Friend WithEvents mnuComent As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
	Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
	''' <summary>
	''' Declared as a TextBox despite its prefix, so the user can edit its Text unless ReadOnly is
	''' set.
	''' </summary>
	Friend WithEvents lblIns As System.Windows.Forms.TextBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
	Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
	Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
	Friend WithEvents chkDls As System.Windows.Forms.CheckBox
	Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
	Friend WithEvents fraDls As System.Windows.Forms.GroupBox
	Friend WithEvents lblDls As System.Windows.Forms.Label
	Friend WithEvents cmnuPed As System.Windows.Forms.ContextMenu
	Friend WithEvents mnuConSer As System.Windows.Forms.MenuItem
	Friend WithEvents mnuConPed As System.Windows.Forms.MenuItem
	Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox5 As System.Windows.Forms.PictureBox
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents txtDsc As System.Windows.Forms.TextBox
	Friend WithEvents lblZn As System.Windows.Forms.Label
	Friend WithEvents lblZon As System.Windows.Forms.Label
	Friend WithEvents lblDescZon As System.Windows.Forms.Label
	Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
	Friend WithEvents SoloImprimir As System.Windows.Forms.ToolBarButton
	Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
	Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents txtPorAnt As System.Windows.Forms.TextBox
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents txtPorDsc As System.Windows.Forms.TextBox
	Friend WithEvents txtPorInt3 As System.Windows.Forms.TextBox
	Friend WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents lblMes3 As System.Windows.Forms.Label
	Friend WithEvents lblPorAnt As System.Windows.Forms.Label
	Friend WithEvents lblTotCdsc As System.Windows.Forms.Label
	Friend WithEvents Label29 As System.Windows.Forms.Label
	Friend WithEvents lblPorDes As System.Windows.Forms.Label
	Friend WithEvents lblMes12 As System.Windows.Forms.Label
	Friend WithEvents txtPorInt12 As System.Windows.Forms.TextBox
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents txtMes12 As System.Windows.Forms.TextBox
	Friend WithEvents txtMes3 As System.Windows.Forms.TextBox
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents btnActualizar As System.Windows.Forms.Button
	Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
	Friend WithEvents Pdf As System.Windows.Forms.ToolBarButton
	Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
	Friend WithEvents SieMail As System.Windows.Forms.ToolBarButton
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents txtPins As System.Windows.Forms.TextBox
	Friend WithEvents btnAct As System.Windows.Forms.Button
	Friend WithEvents chkTot As System.Windows.Forms.CheckBox
	Friend WithEvents Label31 As System.Windows.Forms.Label
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents chkCalcInst As System.Windows.Forms.CheckBox
	Friend WithEvents txtDescripcion As System.Windows.Forms.TextBox
	''' <summary>
	''' CheckedChanged on a CheckBox fires on every toggle, including changes made from code, so
	''' setting Checked programmatically also runs any handler bound to it.
	''' </summary>
	Friend WithEvents chkSer As System.Windows.Forms.CheckBox
#End Region
End Class
