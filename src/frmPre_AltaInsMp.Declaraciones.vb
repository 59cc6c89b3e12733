Imports System.Drawing.Printing
Imports System.Data.SqlClient
Imports funciones.CFErrores
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public Sub New()
        ' Field initializers such as the connections and claExhibeLogo run right after MyBase.New
        ' and before InitializeComponent. The controls, however, do not exist until
        ' InitializeComponent returns.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit Dispose; on the finalizer path
        ' managed objects may already be collected.
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Must stay last so the base form releases its handle after the child components are gone.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer

#End Region

#Region "Declaracion de Variables"

    Dim claExhibeLogo As New claseExhibeLogo
    ''' <summary>
    ''' Each data set gets its own connection object. Without MARS a SqlConnection allows only one
    ''' open data reader at a time, so a lookup running while another reader is open on the same
    ''' connection would fail.
    ''' </summary>
    Dim cnnBDOpe As SqlConnection = New SqlConnection
    Dim cnnBDOpeIns As SqlConnection = New SqlConnection
    Dim cnnBDOpeCdx As SqlConnection = New SqlConnection
    Dim cnnBDOpeUpc As SqlConnection = New SqlConnection
    Dim cnnBDOpeGpo As SqlConnection = New SqlConnection
    Dim cnnBDOpeSel As SqlConnection = New SqlConnection
    Dim cnnBDOpeIva As SqlConnection = New SqlConnection
    Dim cnnBDOpeIesp As SqlConnection = New SqlConnection
    Dim cnnBDOpeInsBas As SqlConnection = New SqlConnection

    Dim dapTip As SqlDataAdapter = New SqlDataAdapter
    Dim dasTip As DataSet = New DataSet
    Dim cmdTip As SqlCommand = New SqlCommand
    Dim davTip As DataView = New DataView
    Dim datTip As DataTable = New DataTable

    Dim dapInsBas As SqlDataAdapter = New SqlDataAdapter
    Dim cmdInsBas As SqlCommand = New SqlCommand
    Dim dasInsBas As DataSet = New DataSet

    Dim dapIns As SqlDataAdapter = New SqlDataAdapter
    Dim cmdIns As SqlCommand = New SqlCommand
    Dim dasIns As DataSet = New DataSet

    Dim dapCdx As SqlDataAdapter = New SqlDataAdapter
    Dim cmdCdx As SqlCommand = New SqlCommand
    Dim dasCdx As DataSet = New DataSet

    Dim dapUpc As SqlDataAdapter = New SqlDataAdapter
    Dim cmdUpc As SqlCommand = New SqlCommand
    Dim dasUpc As DataSet = New DataSet

    Dim dapGpo As SqlDataAdapter = New SqlDataAdapter
    Dim cmdGpo As SqlCommand = New SqlCommand
    Dim dasGpo As DataSet = New DataSet

    Dim dapIva As SqlDataAdapter = New SqlDataAdapter
    Dim cmdIva As SqlCommand = New SqlCommand
    Dim dasIva As DataSet = New DataSet


    Dim dapIesp As SqlDataAdapter = New SqlDataAdapter
    Dim cmdIesp As SqlCommand = New SqlCommand
    Dim dasIesp As DataSet = New DataSet

    Dim dapSel As SqlDataAdapter = New SqlDataAdapter
    Dim cmdSel As SqlCommand = New SqlCommand
    Dim dasSel As DataSet = New DataSet
    Dim datSel As DataTable = New DataTable
    Dim davSel As DataView = New DataView


    Dim cmdDatos As SqlCommand = New SqlCommand

#End Region

#Region "Declaracion de Varibles a Nivel de Formulario"

    Dim strTip, strIns, strDes, strUco, strPco,
    strCgr, strCge, strCgv, strPrv,
    strGpo, strUco_Cdx, strPco_Cdx, strPrv_Cdx, strPrv_Gpo, strUco_Gpo,
    strExi, strSta, strUsr, strFec, strPth, strHor, strUbi, strSmn, strProv,
    strIceCil, strTipBeb,
    strNumSer, strUnip, strPiva, strApdp, strMda, strClaveLargo, strCveLargoTwo,
    strSql, strWhere, strEmp, strNomBD As String


    ''' <summary>
    ''' Eleven slots, indexes 0 to 10.
    ''' </summary>
    Dim MsgErr(10) As String
    ''' <summary>
    ''' Starts at zero for every new form instance.
    ''' </summary>
    Dim decPes As Decimal = 0
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 11 entries, indexes 0 to 10, while ten CheckBox
    ''' fields are declared above.
    ''' </summary>
    Dim ctrlSel(10) As CheckBox
    Dim intMaxSel As Integer = 10
    ''' <summary>
    ''' Holds the same number as intMaxSel, written with three digits.
    ''' </summary>
    Dim strMax As String = "010"
    Dim proProc As New Process
    Dim strCia, strNomCia, strNomArc, strAge As String
    Dim intUsr, intCia, intResult As Integer
    Dim intMaxOpc As Integer = 2



    '*********************** Variables - Registro de Seguridad ****************************'
    Dim intTamBuf, lngTamFnt As Integer
    ''' <summary>
    ''' Three slots, indexes 0 to 2, matching the three MenuItem fields declared above and the upper
    ''' bound held in intMaxOpc.
    ''' </summary>
    Dim ctrlMenu(2) As MenuItem
    Dim strBuf, strBuf2, strVer, strComando, strRes As String
    Dim claRegSeg As New claseRegistraSeguridad
    '*********************** Aqui terminan las Variables - Registro de Seguridad ***********'


    'Variables Utilizadas para exhibir asientos
    Dim datEncMov As DataTable
    ''' <summary>
    ''' These fields are declared without New, so they are Nothing until assigned, and any use
    ''' before that throws a NullReferenceException.
    ''' </summary>
    Dim dasEncMov As DataSet
    Dim dapEncMov As SqlDataAdapter
    Dim cmdEncMov As SqlCommand
    Dim davEncMov As DataView
    Dim dapReg As SqlDataAdapter
    Dim cmdReg As SqlCommand
    Dim dasReg As DataSet

    ' ************************* Variables para el campo del Tipo de Datos ********************* '
    Dim strTip2 As String = "Tip.Dat"
    Dim strTipDat As String = "00"

    'Variables Para copiar Imagenes
    Dim strPathDocs As String = My.Settings.strPathDocs
    ''' <summary>
    ''' The Inventarios folder under the line above. This path ends in a backslash, so a file name
    ''' can be appended straight on, as in strPathDocsInv &amp; strNomArc.
    ''' </summary>
    Dim strPathDocsInv As String = My.Settings.strPathDocs & "\Inventarios\"
    Dim strOrigen, strDestino As String

    ' ************************************************************* '

    ' ************************* Variables para el campo de Schema V40 ********************* '
    Dim strSchema As String
    ' ************************************************************* '

#End Region

#Region "Declaracion de Variables para Cuentas"

    ''' <summary>
    ''' These are separate from the operations connections above, so the accounting-database lookups
    ''' do not share state with the inventory queries.
    ''' </summary>
    Dim cnnBDCntNomCta As New SqlConnection
    Dim cnnBDCnt As New SqlConnection
    Dim cnnBDCnt2 As New SqlConnection 'Un nuevo objeto de conexion a la BD se crea, para no interferir con la conexion del formulario
    Dim cmdNomCta As New SqlCommand
    Dim dapCuenta As New SqlDataAdapter
    Dim datCuenta As DataTable
    Dim cmdCuenta As New SqlCommand
    Dim dapNivInf As New SqlDataAdapter
    Dim cmdNivInf As New SqlCommand

#End Region

#Region " Explorador "

    ''' <summary>
    ''' One dialog is created per form instance and reused for every picture selection, so its last
    ''' folder and filter carry over between uses.
    ''' </summary>
    Dim opfExplorador As New OpenFileDialog

#End Region

#Region "DeclaracionVariables Programador"

    Dim proLoc As New Process

#End Region

End Class
