Imports System.Data.SqlClient
''' <summary>
''' The start of the quote screen: runs InitializeComponent and creates the connections, adapters and
''' helper objects that the other pieces use without creating them.
''' </summary>
Partial Public Class frmPre_Presupuesto

    ''' <summary>Loads a saved quote (mnuConOrdCom_Click); it closes the item menu, after its last separator.</summary>
    Friend WithEvents mnuConOrdCom As System.Windows.Forms.MenuItem

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Mono ignores a new CurrentRowIndex on a read-only grid, and the totals walk the lines by
        ' moving it. The columns take no edit caret, so the grid stays read-only to the user.
        grdCdx.ReadOnly = False
        mnuConOrdCom = New System.Windows.Forms.MenuItem("Consultar &presupuestos")
        cmnuIns.MenuItems.Add(mnuConOrdCom)
        claExhibeLogo = New claseExhibeLogo
        claImpTxt = New claseImporteAtexto
        cnnBDOpe = New SqlConnection : cnnBDPol = New SqlConnection : cnnBDOpePed = New SqlConnection
        cnnBDPolSerie = New SqlConnection : cnnBDOpeCli = New SqlConnection : cnnBDOpeMov = New SqlConnection
        cnnBDOpeIni = New SqlConnection : cnnBDOpeAge = New SqlConnection : cnnBDOpeFol = New SqlConnection
        cnnBDOpeDoc = New SqlConnection : cnnBDOpeCiu = New SqlConnection : cnnBDOpeCdx = New SqlConnection
        cnnBDOpeCdx3 = New SqlConnection : cnnBDOpeCdxIns = New SqlConnection : cnnBDOpePorIva = New SqlConnection
        cnnBDCnt = New SqlConnection : cnnBDCntfolio = New SqlConnection
        dapDoc = New SqlDataAdapter : dapMov = New SqlDataAdapter : dapCdxIns = New SqlDataAdapter
        dapCompras = New SqlDataAdapter : dapCdx = New SqlDataAdapter : dapIns = New SqlDataAdapter
        dapAlm = New SqlDataAdapter : dapIva = New SqlDataAdapter : dapPorIva = New SqlDataAdapter
        dapProveedores = New SqlDataAdapter : dapCiudades = New SqlDataAdapter : dapZon = New SqlDataAdapter
        dapAge = New SqlDataAdapter : dapOc = New SqlDataAdapter : dapFol = New SqlDataAdapter
        dapCnt = New SqlDataAdapter : dapIni = New SqlDataAdapter : dapGpo = New SqlDataAdapter
        dapCdx3 = New SqlDataAdapter : dapSerie = New SqlDataAdapter : dapPed = New SqlDataAdapter
        dasCdx = New DataSet
        ' Menu slots 1 to 7 (Carga_controles) and the messages 0 to 7 (Msg_Error).
        intMaxOpc = 7
        ReDim ctrlMenu(intMaxOpc)
        ReDim MsgErr(7)
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
