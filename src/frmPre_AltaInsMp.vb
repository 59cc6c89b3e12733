' Declares the controls and class-level state of a Windows Forms form written as a partial class.
' The controls are a toolbar of buttons, group boxes holding text, combo, check and picture boxes,
' a DataGrid with a table style, several context menus and a progress bar; the state is a long set
' of data readers, strings, decimals, integers and flags. None is Shared, so every method of the
' form reads and writes the same fields, and their values last from one event handler to the next
' until reset. With Option Strict Off, assignments among these fields may convert implicitly, so a
' non-numeric String put into a Decimal field fails only at run time, with an
' InvalidCastException; Option Explicit On still requires every variable to be declared.
Option Strict Off
Option Explicit On

Imports System.Management
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO
Imports ClasesBDOpeDat.clsConsultas
Imports ClasesBDOpeDat.clsDataTable
Imports ClasesBDOpeDat.clsCommand
Imports ClasesAdmVar.clsConsultasAdmVar
Imports CapaNegocio
Imports System.Security.Cryptography

Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets methods attach to their events with a Handles clause, and
    ''' assigning a new instance to such a field moves those handlers from the old object to the new
    ''' one.
    ''' </summary>
    Friend WithEvents ToolBarButton11 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Grabar As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    ''' <summary>
    ''' A ToolBarButton has no Click event of its own, so presses on any of the buttons declared
    ''' here arrive through this ToolBar's ButtonClick event, and a handler must tell them apart
    ''' from the button passed in the event arguments.
    ''' </summary>
    Friend WithEvents tbaPrincipal As System.Windows.Forms.ToolBar
    Friend WithEvents ttbaSep1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton10 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ConsultarTipos As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton6 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton7 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton8 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton9 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton1 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Cancelar As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton13 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Borrar As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' One ErrorProvider can flag many controls, each with its own message, and a flag stays beside
    ''' its control until it is reset for that control.
    ''' </summary>
    Friend WithEvents ErrorProv As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' A single ToolTip component serves every control given a tip through SetToolTip, so one
    ''' instance is enough for the whole form.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PicLogo As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' This box and the other clase_TextBoxString and clase_TextBoxDecimal fields are typed as
    ''' those classes rather than as TextBox, so any code working through these fields can use
    ''' members that exist only on those classes.
    ''' </summary>
    Friend WithEvents txtUco As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPco As ControlTextBoxDecimal.clase_TextBoxDecimal
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtIns As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    ''' <summary>
    ''' Until the user picks an item, a ComboBox reports SelectedIndex as -1 and SelectedItem as
    ''' Nothing, so reads of the selection have to allow for that case.
    ''' </summary>
    Friend WithEvents cmbTip As System.Windows.Forms.ComboBox
    Friend WithEvents txtDes As ControlTextBoxString.clase_TextBoxString
    ''' <summary>
    ''' A DateTimePicker keeps Value between MinDate and MaxDate, and setting Value outside that
    ''' range throws ArgumentOutOfRangeException.
    ''' </summary>
    Friend WithEvents dtpFec As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtTip As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the image it showed before, so a
    ''' replaced image keeps its resources until disposed elsewhere.
    ''' </summary>
    Friend WithEvents picIns As System.Windows.Forms.PictureBox
    Friend WithEvents cmbIns As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents ToolBarButton2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton3 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Seleccion As System.Windows.Forms.ToolBarButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents txtGpo As System.Windows.Forms.TextBox
    Friend WithEvents txtPrv As ControlTextBoxString.clase_TextBoxString
    ''' <summary>
    ''' The ten check boxes are told apart only by number, so which one means what depends on how
    ''' each is laid out and labelled on the form.
    ''' </summary>
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents fraSel As System.Windows.Forms.GroupBox
    Friend WithEvents lblGpo As System.Windows.Forms.Label
    ''' <summary>
    ''' The table style changes the grid's look only when its MappingName matches the name of the
    ''' list bound to the grid; otherwise the grid falls back to default columns.
    ''' </summary>
    Friend WithEvents grdSel As System.Windows.Forms.DataGrid
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Cve As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents Desc As LanlaRel.DataGridTextBoxColumnNoActiveCell
    Friend WithEvents ToolBarButton4 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton5 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton12 As System.Windows.Forms.ToolBarButton
    ''' <summary>
    ''' The older ContextMenu and MenuItem types are used here, while the menus declared further
    ''' down use ContextMenuStrip and ToolStripMenuItem; both kinds report a chosen item through
    ''' that item's Click event.
    ''' </summary>
    Friend WithEvents cmnuConGpo As System.Windows.Forms.ContextMenu
    Friend WithEvents cmnuGpo As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuIns As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuConIns As System.Windows.Forms.MenuItem
    Friend WithEvents mnuAltGpo As System.Windows.Forms.MenuItem
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents lblGpoIng As System.Windows.Forms.Label
    Friend WithEvents txtGpoIng As System.Windows.Forms.TextBox
    Friend WithEvents lblGpoCom As System.Windows.Forms.Label
    Friend WithEvents txtGpoCom As System.Windows.Forms.TextBox
    Friend WithEvents cmnuPolIng As System.Windows.Forms.ContextMenu
    Friend WithEvents mnuGpoPolIng As System.Windows.Forms.MenuItem
    Friend WithEvents cmnuPolCom As System.Windows.Forms.ContextMenu
    Friend WithEvents fraCtaContab As System.Windows.Forms.GroupBox
    Friend WithEvents fraCta2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSub3 As System.Windows.Forms.Label
    Friend WithEvents lblSub2 As System.Windows.Forms.Label
    Friend WithEvents lblSub1 As System.Windows.Forms.Label
    Friend WithEvents lblMayor As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents fraCta As System.Windows.Forms.GroupBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents fraCuenta As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc4 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCc2 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A ContextMenuStrip shows when the user right-clicks a control whose ContextMenuStrip
    ''' property points to it.
    ''' </summary>
    Friend WithEvents cmsConCatCta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCatCta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblMsgBD As System.Windows.Forms.Label
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents fraCtaContabx As System.Windows.Forms.GroupBox
    Friend WithEvents fraCom2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSub3x As System.Windows.Forms.Label
    Friend WithEvents lblSub2x As System.Windows.Forms.Label
    Friend WithEvents lblSub1x As System.Windows.Forms.Label
    Friend WithEvents lblMayorx As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents fraCom As System.Windows.Forms.GroupBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents fraCuentaX As System.Windows.Forms.GroupBox
    Friend WithEvents txtCc1x As System.Windows.Forms.TextBox
    Friend WithEvents txtcc4x As System.Windows.Forms.TextBox
    Friend WithEvents txtcc3x As System.Windows.Forms.TextBox
    Friend WithEvents txtcc2x As System.Windows.Forms.TextBox
    Friend WithEvents cmsConCatCtaVta As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuConCatCtaCntVta As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnLimpiar As System.Windows.Forms.Button
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' A ProgressBar throws ArgumentOutOfRangeException if Value is set below Minimum or above
    ''' Maximum, so any step count has to stay inside that range.
    ''' </summary>
    Friend WithEvents PBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolBarButton16 As System.Windows.Forms.ToolBarButton
    Friend WithEvents AltaSku As System.Windows.Forms.ToolBarButton
    Friend WithEvents lblIesp As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents cmsTablaIesp As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarTablaDeIespToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AltaDeTablaDeIespToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents txtIesp As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtCms3 As System.Windows.Forms.TextBox
    Friend WithEvents txtCms2 As System.Windows.Forms.TextBox
#End Region
#Region "Integracion de otros desarrollos"

#End Region
#Region "Dimensiones para conexión a la base de datos"
#End Region
#Region "Dimensiones TIPOS DEL SISTEMA PARA COMPS DE BASES Y CERTIFG"

#End Region
#Region " Dimensiones INSUMOS BASICOS "
    ''' <summary>
    ''' A SqlDataReader reads forward only, and while it is open its connection cannot run another
    ''' command unless multiple active result sets are enabled. Because these readers are fields,
    ''' one left open stays open across calls until it is closed.
    ''' </summary>
    Dim darInsBas As SqlDataReader
    Dim strInsBas As String
#End Region
#Region "Dimensiones INSUMOS"

    Dim darIns As SqlDataReader

#End Region
#Region "Dimensiones CLASIFICADORES"

    Dim darCdx As SqlDataReader
    Dim strCdx As String

#End Region
#Region "Dimensiones CLAVES DE PRODUCTOS (UPCS)"

    Dim darUpc As SqlDataReader
    Dim strUpc As String

#End Region
#Region "Dimensiones GRUPOS"

    Dim darGpo As SqlDataReader

#End Region
#Region "Dimensiones IVA"

    Dim darIva As SqlDataReader
    Dim strIva As String

#End Region
#Region "Dimensiones TABLAS DE IESP"

    Dim darIesp As SqlDataReader
    Dim strIesp As String

#End Region
#Region "Dimensiones SELECCION"

    Dim darSel As SqlDataReader
    Dim strSel As String

#End Region
#Region "Dimensiones DATOS"

    Dim strDatos As String
    ''' <summary>
    ''' DataRow fields start as Nothing, so a member access before assignment throws
    ''' NullReferenceException.
    ''' </summary>
    Dim dr1 As DataRow
    Dim dr2 As DataRow

#End Region
#Region "Variables para Imágen"
    ''' <summary>
    ''' An Image holds unmanaged drawing resources, and keeping it in a field holds those resources
    ''' for as long as the form keeps the reference or until it is disposed.
    ''' </summary>
    Dim imgImagen As Image
    Dim byteImagen As Byte
#End Region
#Region "Variables de control y trabajo"

    ''' <summary>
    ''' Boolean fields start as False, so each of these flags reads False until code sets it.
    ''' </summary>
    Dim bolExisteIns As Boolean, bolExisteGpo As Boolean, bolExisteIva As _
        Boolean, bolExisteUpc As Boolean

    Dim intMensaje As Integer
    Dim bolError As Boolean
    Dim strTemporal As String
    Dim strClave As String
    Dim strFechaG As String
    Dim intI As Integer
    Dim intJ As Integer
    Dim strPF As String
    Dim strImg As String
    Dim strJ As String

    Dim strUem As String
    ''' <summary>
    ''' Decimal fields start at 0 and use base-10 arithmetic with 28 to 29 significant digits, so
    ''' 0.1D + 0.2D is exactly 0.3D, where Double arithmetic gives 0.30000000000000004.
    ''' </summary>
    Dim decPco As Decimal
    Dim decPan As Decimal, decFco As Decimal, decMin As Decimal, decMax As Decimal
    Dim decPreVta As Decimal, decPreRev As Decimal, decPreEsp As Decimal
    Dim decPorVta As Decimal, decPorRev As Decimal, decPorEsp As Decimal
    Dim decPcd0 As Decimal, decPvd1 As Decimal, decPvd2 As Decimal
    Dim decPvd3 As Decimal, decPv4 As Decimal, decPv5 As Decimal
    Dim decEmp As Decimal
    Dim decPorIva As Decimal
    'VARIABLES DEL CONTROL MENU
    Dim intMax As Integer

    Dim strInsA As String
    Dim strTablaIva As String
    Dim intAut As Integer
#End Region
#Region " Variables de Seguridad de la Aplicación "
#End Region
#Region " Variables TIPOS DE IVA PARA COMPS DE BASES Y CERTIFG"

#End Region
#Region "Variable para ruta de Guardar Archivo"
    Dim RegCarpeta As CARPETA
#End Region
#Region "Dimensiones GPO ING y GPO COMP"
    ''' <summary>
    ''' Each name on these lines carries its own As clause, so the mixed Integer, String and Boolean
    ''' declarations on one line each get the type written beside them.
    ''' </summary>
    Dim intSel As Integer, strLinea As String, strSelX As String
    Dim strDesc As String, strGpoX As String, strVecIng As String, strVecCom As String
    Dim strDescComp As String
    Dim bolExisteSel As Boolean
#End Region
#Region "Dimensiones Nivel Información"
    Dim darCuenta As SqlDataReader
    Dim strCuenta As String
    Dim darNivInf As SqlDataReader
    Dim strNivInf As String
    Dim strCtaContab As String, strCtaM123 As String, strNomCta As String
    Dim strCtaContabX As String
    Dim strCtaContabAnt As String
    Dim strDescX As String
    Dim staCnx As String
    Dim bolExisteNivInf As Boolean
    Dim bolExisteCnt As Boolean
    ''' <summary>
    ''' A Stream is IDisposable; kept in a field, an opened stream stays open, along with any file
    ''' it wraps, until it is closed or disposed.
    ''' </summary>
    Dim stmRuta As Stream

    Dim strTxt As String
    Dim strLinea2 As String
    Dim strArch As String, strCaContab As String, strMov As String
    Dim strMsgErr As String, strRef As String, strRep As String
    ''' <summary>
    ''' Integer fields are 32-bit and start at 0; Visual Basic checks overflow by default, so a
    ''' counter at 2147483647 plus 1 throws OverflowException rather than wrapping.
    ''' </summary>
    Dim strTp As String, strTablaIesp As String, intKont As Integer, intErr As Integer
    Dim intKP As Integer, intKM As Integer, intRegPolAnt As Integer, intK As Integer, intKT As Integer
    Dim intKA As Integer
    Dim bolErr As Boolean, bolErrLinea As Boolean, bolExisteIesp As Boolean
    ''' <summary>
    ''' A Date field is a value type and starts at Date.MinValue, never Nothing, so a check for "not
    ''' yet set" must compare with that value.
    ''' </summary>
    Dim datFec As Date
    Dim strCveUpc As String, strNomUpc As String, strTabIvaUpc As String, strVec As String
    Dim strNomcUpc As String
    Dim decPreUpc As Decimal
    ''' <summary>
    ''' These Decimal fields share names with the txtCms text boxes but start at 0 independently, so
    ''' any link between them has to be made by assignment.
    ''' </summary>
    Dim decCms1 As Decimal, decCms2 As Decimal, decCms3 As Decimal

    ''' <summary>
    ''' Like the other flags, this Boolean starts as False until assigned.
    ''' </summary>
    Dim bolPri As Boolean

    Dim bolExisteInsBas As Boolean
    Dim strCvePrv As String
    Dim strCveInsBas As String
    Dim strTxtPrv As String

    ''' <summary>
    ''' String fields start as Nothing; calling a member such as Length on one before assignment
    ''' throws NullReferenceException, while the Len function returns 0 for it.
    ''' </summary>
    Dim strCveProdSat As String
    Dim strCveUniSat As String
    Dim strUniSatDes As String
    Dim strUniSat As String
    Dim strCveUnidSat As String
    Dim strCveSatDes As String
    Dim strCtaPredial As String

#End Region
End Class
