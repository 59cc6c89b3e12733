' Declares a Windows Forms form: the controls it shows, each held in a WithEvents field so
' handlers can bind to it with a Handles clause, and a large set of private instance fields that
' any of the form's methods can read and write. The controls include a toolbar with its buttons
' and image list, group boxes, labels, text boxes, combo and check boxes, radio buttons, date
' pickers, context menus with their items, and a DataGrid with one table style and several grid
' column styles. The private state is mostly ADO.NET objects: many SqlConnection fields plus
' repeating sets of adapter, command, reader, dataset, view and string fields, followed by scratch
' strings, flags, counters and Decimal amounts. No field is initialized here, so every reference
' starts as Nothing, every number as zero and every Boolean as False until a method assigns it.
' Code that reads a field must therefore run after the code that fills it.
Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The toolbar raises one ButtonClick event for all of its buttons and passes the clicked
    ''' ToolBarButton in the event arguments, so a handler tells buttons such as Grabar, Cancelar,
    ''' Nueva or Imprimir apart by comparing that argument with these fields rather than through
    ''' per-button events.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' An ErrorProvider shows an icon beside whichever control is passed to SetError, with the
    ''' message as that icon's tooltip; one provider serves every control on the form, so each
    ''' control's error is set and cleared separately.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' A ToolTip attaches text to controls through SetToolTip; the form declares two of them,
    ''' ToolTip1 and ToolTip3, and each keeps its own control-to-text mapping and delay settings.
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
    ''' A DateTimePicker's Value is always a valid DateTime, even with nothing chosen by the user,
    ''' so code reading dtpFec or dtpFecEnt always gets a date, by default the current one.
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
    ''' A ComboBox reports its choice through SelectedIndex, which is -1 when nothing is selected;
    ''' SelectedItem is then Nothing, so code that reads cmbTip, cmbPre or cmbHorEnt needs a
    ''' selection first.
    ''' </summary>
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' A CheckBox raises CheckedChanged both when the user clicks it and when code sets Checked, so
    ''' a handler on chkIva, chkFac, chkDls or chkSer also runs when the form changes the box
    ''' itself.
    ''' </summary>
    Friend WithEvents chkIva As System.Windows.Forms.CheckBox
    Friend WithEvents lblIva As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' Radio buttons in the same parent container act as one group in which checking one unchecks
    ''' the others; radD and radP, like radCre and radCon, exclude each other only if they share
    ''' that container.
    ''' </summary>
    Friend WithEvents radD As System.Windows.Forms.RadioButton
    Friend WithEvents radP As System.Windows.Forms.RadioButton
    Friend WithEvents lblMon As System.Windows.Forms.Label
    Friend WithEvents fraMon As System.Windows.Forms.GroupBox
    Friend WithEvents txtCan As System.Windows.Forms.TextBox
    Friend WithEvents txtUni As System.Windows.Forms.TextBox
    Friend WithEvents lblTot As System.Windows.Forms.Label
    Friend WithEvents lblSub As System.Windows.Forms.Label
    Friend WithEvents lblPorIva As System.Windows.Forms.Label
    Friend WithEvents txtIva As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ContextMenu appears when it is assigned to a control's ContextMenu property and the user
    ''' right-clicks that control; each MenuItem raises its own Click. The same menu-with-items
    ''' pattern repeats for cmnuIva, cmnuIns, cmnuCom, cmnuCli, cmnuAge and cmnuPed.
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
    ''' A DataGrid applies a DataGridTableStyle only when the style's MappingName equals the name of
    ''' the bound table; otherwise it shows default columns and the styled columns declared below
    ''' are not used.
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
    ''' <summary>
    ''' An ImageList supplies the toolbar's pictures: each ToolBarButton picks its image by
    ''' ImageIndex into this list, so reordering the images changes which icon each button shows.
    ''' </summary>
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
    ''' lblIns is declared as a TextBox, not a Label, so it has text-editing members such as
    ''' ReadOnly and SelectionStart.
    ''' </summary>
    Friend WithEvents lblIns As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip3 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents chkDls As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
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
    Friend WithEvents lblSal As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txtAnt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents dtpFecEnt As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDesLey As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtDesEsp As System.Windows.Forms.TextBox
    Friend WithEvents cmbHorEnt As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents chkSer As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Objects of project types, declared but not created here; claExhibeLogo, claImpTxt and
    ''' claRegSeg stay Nothing until a method assigns an instance, and calling a member before that
    ''' raises NullReferenceException.
    ''' </summary>
    Dim claExhibeLogo As claseExhibeLogo
    ''' <summary>
    ''' In Visual Basic .NET, a single As clause after a comma-separated list gives every name that
    ''' type, so all of these are SqlConnection. A connection carries only one open SqlDataReader at
    ''' a time unless multiple active result sets are enabled, so separate connections let several
    ''' readers be open together; each must be opened before use and closed afterward to return it
    ''' to the pool.
    ''' </summary>
    Dim cnnBDOpe, cnnBDPol, cnnBDOpePed, cnnBDPolSerie, cnnBDOpeCli As SqlClient.SqlConnection
    Dim cnnBDOpeMov, cnnBDOpeIni, cnnBDOpeAge, cnnBDOpeFol As SqlClient.SqlConnection
    Dim cnnBDOpeCom, cnnBDOpeDoc, cnnBDOpeCiu, cnnBDOpeCdx, cnnBDOpeCdx3, cnnBDOpeCdxIns As SqlClient.SqlConnection
    Dim cnnBDOpePorIva As SqlClient.SqlConnection
    Dim claImpTxt As claseImporteAtexto
    ''' <summary>
    ''' From here the fields come in sets that share a suffix (Cnt, Serie, Ped, Ins, Cdx and so on):
    ''' an adapter, a command, a reader, a dataset, sometimes a DataView and DataTable, and a
    ''' string. An adapter's Fill opens and closes a closed connection by itself, whereas a
    ''' command's ExecuteReader needs its connection already open.
    ''' </summary>
    Dim dapCnt As SqlClient.SqlDataAdapter
    Dim dasCnt As DataSet
    ''' <summary>
    ''' A data reader moves forward only and keeps its connection busy until Close is called, so a
    ''' reader left open blocks any other command on that same connection.
    ''' </summary>
    Dim darCnt As SqlClient.SqlDataReader
    Dim cmdCnt As SqlClient.SqlCommand
    ''' <summary>
    ''' A DataView presents a filtered and sorted view of one DataTable; changing its RowFilter or
    ''' Sort changes what a bound grid shows while the rows in the table stay as they are.
    ''' </summary>
    Dim davCnt As DataView
    Dim strCnt As String
    Dim dapSerie As SqlClient.SqlDataAdapter
    Dim cmdSerie As SqlClient.SqlCommand
    Dim darSerie As SqlClient.SqlDataReader
    Dim dasSerie As DataSet
    Dim strSerie As String
    Dim dapPed As SqlClient.SqlDataAdapter
    Dim cmdPed As SqlClient.SqlCommand
    Dim darPed As SqlClient.SqlDataReader
    Dim dasPed As DataSet
    Dim strPed As String
    Dim dapIns As SqlClient.SqlDataAdapter
    Dim cmdIns As SqlClient.SqlCommand
    Dim darIns As SqlClient.SqlDataReader
    Dim dasIns As DataSet
    Dim strIns As String
    ''' <summary>
    ''' The three numbered Cdx sets and the CdxIns set each have their own view, adapter, dataset
    ''' and table, so each can hold a separate result at the same time; reusing one set for a new
    ''' query replaces what it held.
    ''' </summary>
    Dim davCdx As DataView
    Dim dapCdx As SqlClient.SqlDataAdapter
    Dim dasCdx As DataSet
    Dim datCdx As DataTable
    Dim strCdx As String
    Dim cmdCdx As SqlClient.SqlCommand
    Dim darCdx As SqlClient.SqlDataReader
    Dim davCdx2 As DataView
    Dim dapCdx2 As SqlClient.SqlDataAdapter
    Dim dasCdx2 As DataSet
    Dim datCdx2 As DataTable
    Dim strCdx2 As String
    Dim cmdCdx2 As SqlClient.SqlCommand
    Dim darCdx2 As SqlClient.SqlDataReader
    Dim davCdx3 As DataView
    Dim dapCdx3 As SqlClient.SqlDataAdapter
    Dim dasCdx3 As DataSet
    Dim datCdx3 As DataTable
    Dim strCdx3 As String
    Dim cmdCdx3 As SqlClient.SqlCommand
    Dim darCdx3 As SqlClient.SqlDataReader
    Dim dapZon As SqlClient.SqlDataAdapter
    Dim cmdZon As SqlClient.SqlCommand
    Dim darZon As SqlClient.SqlDataReader
    Dim dasZon As DataSet
    Dim strZon As String
    Dim davCdxIns As DataView
    Dim dapCdxIns As SqlClient.SqlDataAdapter
    Dim dasCdxIns As DataSet
    Dim datCdxIns As DataTable
    Dim strCdxIns As String
    Dim cmdCdxIns As SqlClient.SqlCommand
    Dim darCdxIns As SqlClient.SqlDataReader
    Dim dapAlm As SqlClient.SqlDataAdapter
    Dim cmdAlm As SqlClient.SqlCommand
    Dim darAlm As SqlClient.SqlDataReader
    Dim dasAlm As DataSet
    Dim strAlm As String
    Dim dapOc As SqlClient.SqlDataAdapter
    Dim strOc As String
    Dim dapDoc As SqlClient.SqlDataAdapter
    Dim cmdDoc As SqlClient.SqlCommand
    Dim darDoc As SqlClient.SqlDataReader
    Dim dasDoc As DataSet
    Dim strDoc As String
    Dim dapFol As SqlClient.SqlDataAdapter
    Dim cmdFol As SqlClient.SqlCommand
    Dim darFol As SqlClient.SqlDataReader
    Dim dasFol As DataSet
    Dim strFol As String
    Dim dapCompras As SqlClient.SqlDataAdapter
    Dim cmdCompras As SqlClient.SqlCommand
    Dim darCompras As SqlClient.SqlDataReader
    Dim dasCompras As DataSet
    Dim strCompras As String
    Dim dapCiudades As SqlClient.SqlDataAdapter
    Dim darCiudades As SqlClient.SqlDataReader
    Dim cmdCiudades As SqlClient.SqlCommand
    Dim strCiudades As String
    Dim strDatos As String
    Dim cmdDatos As SqlClient.SqlCommand
    Dim cmdIva As SqlClient.SqlCommand
    Dim darIva As SqlClient.SqlDataReader
    Dim dasIva As DataSet
    Dim dapIva As SqlClient.SqlDataAdapter
    Dim strIva As String
    Dim cmdMov As SqlClient.SqlCommand
    Dim darMov As SqlClient.SqlDataReader
    Dim dasMov As DataSet
    Dim dapMov As SqlClient.SqlDataAdapter
    Dim strMov As String
    Dim davMov As DataView
    Dim datMov As DataTable

    Dim cmdIni As SqlClient.SqlCommand
    Dim darIni As SqlClient.SqlDataReader
    Dim dasIni As DataSet
    Dim dapIni As SqlClient.SqlDataAdapter
    Dim strIni As String
    Dim davIni As DataView
    Dim datIni As DataTable

    Dim cmdAge As SqlClient.SqlCommand
    Dim darAge As SqlClient.SqlDataReader
    Dim dasAge As DataSet
    Dim dapAge As SqlClient.SqlDataAdapter
    Dim strAge As String

    Dim cmdPorIva As SqlClient.SqlCommand
    Dim darPorIva As SqlClient.SqlDataReader
    Dim dasPorIva As DataSet
    Dim dapPorIva As SqlClient.SqlDataAdapter
    Dim strPorIva As String

    Dim dapProveedores As SqlClient.SqlDataAdapter
    Dim cmdProveedores As SqlClient.SqlCommand
    Dim darProveedores As SqlClient.SqlDataReader
    Dim dasProveedores As DataSet
    Dim strProveedores As String

    Dim dapSel As SqlClient.SqlDataAdapter
    Dim cmdSel As SqlClient.SqlCommand
    Dim darSel As SqlClient.SqlDataReader
    Dim dasSel As DataSet
    Dim datSel As DataTable
    Dim davSel As DataView
    Dim strSel As String

    Dim dapGpo As SqlClient.SqlDataAdapter
    Dim cmdGpo As SqlClient.SqlCommand
    Dim darGpo As SqlClient.SqlDataReader
    Dim dasGpo As DataSet
    Dim strGpo As String

    ''' <summary>
    ''' A DataRow belongs to the table that created it, so a row taken from one table has to be
    ''' copied, for example with ImportRow, before it can be added to another.
    ''' </summary>
    Dim dr1, dr2, dr3, dr4 As DataRow

    Dim strInsX, strDesX, strCanX, strUcoX, strUniX, strExtX, strTivX As String
    Dim strFac, strDes, strUni As String

    ''' <summary>
    ''' Boolean flags start False and keep their last value between calls, so a method that relies
    ''' on one must set it on both the found and the not-found path, or it still reports the outcome
    ''' of an earlier lookup.
    ''' </summary>
    Dim bolExisteDoc, bolNuevoCdx, bolExisteAge, bolExisteGpo As Boolean
    Dim bolImp, bolError, bolExisteAlm, bolExisteIva, bolExisteCli, bolExisteIns, bolExisteCiu As Boolean
    Dim intMensaje As Integer
    Dim Respuesta As Object
    ''' <summary>
    ''' Integer holds -2,147,483,648 to 2,147,483,647, and Visual Basic checks integer arithmetic by
    ''' default, so adding 1 at the top of that range raises OverflowException instead of wrapping.
    ''' </summary>
    Dim intI, intJ, intReg, intDoc As Integer
    Dim strGrupo, strTemporal, strCiu, strTip, strMon As String
    ''' <summary>
    ''' MsgErr() has no bounds, so it is Nothing until ReDim or an assignment sizes it; indexing it
    ''' earlier raises NullReferenceException. ctrlSel and ctrlMenu follow the same rule.
    ''' </summary>
    Dim strClave, strClaveIns, strEdo, strMsgTra, MsgErr() As String
    Dim strZfac As String
    Dim ctrlSel() As CheckBox
    Dim intMax As Integer
    Dim strMax As String
    Dim strClaveCnt As String
    ''' <summary>
    ''' Decimal keeps base-10 digits exactly, so sums of amounts do not drift: 0.1D added three
    ''' times gives exactly 0.3, where Double gives 0.30000000000000004. Division still keeps up to
    ''' about 28 digits, so a result such as 100 / 3 needs Math.Round before it is shown or stored.
    ''' </summary>
    Dim decIva, decPiv, decTca, decCan, decCanA, decSur, decUni, decExt, decTotSub, decTotIva, decTotTot, decCto As Decimal
    Dim strTabIva, strTiv As String
    Dim strFechaG, strFechaG2 As String
    Dim decPorIva, decTem, decIvaIns As Decimal
    Dim strCtaAlm, strCtaIva, strCtaCli, strCtaCli2 As String
    Dim strNomAlm, strNomIva, strNomCli, strNomCli2 As String
    Dim strPrm, staFac, strNumSer, strCta, strNom, strRef, strCon, strCc As String
    Dim decDeb, decHab, decDebe, decHaber, decDif, decTot, decSub, decAnt As Decimal
    ''' <summary>
    ''' Each of these connections is a separate object, so opening one opens no other, and a
    ''' transaction begun on one connection does not cover commands run on another.
    ''' </summary>
    Dim cnnBDCnt, cnnBDCnt2, cnnBDCntCdx, cnnBDCntNomCta, cnnBDCntfolio As SqlClient.SqlConnection
    Dim cmdNomCta As SqlClient.SqlConnection
    Dim strNomCta, strCtaM123 As String
    Dim strCtaContab, strDesc, strDescX, strCtaContabAnt, strCtaContabX, staCnx, strClavePol, strAduPed As String
    Dim strCta2, strDesCta2 As String
    Dim strClaveMov As String
    Dim bolExisteNivInf, bolExisteCnt, bolExisteRegistro, bolExisteSerie As Boolean
    Dim bolExistePed, bolExisteZon As Boolean
    Dim strDesEsp, strDesLey, strFechaEntG, strHorEnt As String
    Dim dapCuenta As SqlClient.SqlDataAdapter
    Dim cmdCuenta As SqlClient.SqlCommand
    Dim darCuenta As SqlClient.SqlDataReader
    Dim strCuenta As String

    Dim dapPol As SqlClient.SqlDataAdapter
    Dim cmdPol As SqlClient.SqlCommand
    Dim darPol As SqlClient.SqlDataReader
    Dim strPol As String


    Dim dapNivInf As SqlClient.SqlDataAdapter
    Dim cmdNivInf As SqlClient.SqlCommand
    Dim darNivInf As SqlClient.SqlDataReader
    Dim strNivInf As String

    ''' <summary>
    ''' Converting text or a query value into intFolio or intFolioCheque with CInt raises
    ''' OverflowException when the number is outside the Integer range, and CInt rounds halves to
    ''' the even neighbor, turning 2.5 into 2 and 3.5 into 4.
    ''' </summary>
    Dim strIncFolio As String
    Dim cmdFolio As SqlClient.SqlCommand
    Dim strFolio As String
    Dim intFolio, intFolioCheque As Integer

    Dim strTipoMov As String
    Dim intTipMov As Integer

    ''' <summary>
    ''' These accumulators keep their values between method calls, so one that is added to must be
    ''' reset to zero before each new calculation; otherwise the previous result carries over, and
    ''' adding 5 to a field left at 10 gives 15, not 5.
    ''' </summary>
    Dim decIni, decEnt As Decimal
    Dim decSal As Decimal
    Dim decCanInvFisicoInicial As Decimal
    Dim decExi, decDsc As Decimal

    Dim strFiltro As String

    Dim strFilTip As String
    Dim strFilAlm As String
    Dim strFilIns As String

    Dim strIvaZon As String
    Dim strNomIns As String

    Dim strOrdX, strHojX, strAgeX As String

    Dim intAut, intMaxOpc As Integer

    ''' <summary>
    ''' Storing a MenuItem in ctrlMenu keeps a reference, not a copy, so setting Enabled or Visible
    ''' through an element changes the item shown on the form.
    ''' </summary>
    Dim ctrlMenu() As MenuItem

    Dim claRegSeg As claseRegistraSeguridad

End Class
