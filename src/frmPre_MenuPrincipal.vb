''' <summary>
''' Main menu: one entry per top-level screen.
''' </summary>
Public Class frmPre_MenuPrincipal
    Inherits System.Windows.Forms.Form

    Friend WithEvents mnuPrincipal As System.Windows.Forms.MainMenu
    Friend WithEvents mnuSistema As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSalir As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPresupuestos As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPresupuesto As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPresupuesto2 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuModPresupuesto As System.Windows.Forms.MenuItem
    Friend WithEvents mnuBorPresupuesto As System.Windows.Forms.MenuItem
    Friend WithEvents mnuPrespFact As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFacturas As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReimprimirFactura As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReportes As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCatalogos As System.Windows.Forms.MenuItem
    ''' <summary>The report modes that frmPre_ConsultarFacturas' Load knows, with their titles.</summary>
    Friend ReadOnly intModos As Integer() = {6, 8, 12, 13, 14, 20, 21, 22, 23, 38, 39, 45}
    ''' <summary>
    ''' Each title pairs by position with the report mode at the same index in intModos. The menu
    ''' loop runs over intModos.Length but reads strModos(i), so both arrays must keep the same
    ''' length and order.
    ''' </summary>
    Dim strModos As String() = {"Facturas por importe", "Facturas por cliente", "Facturas por fecha", "Facturas por insumo", _
        "Facturas por documento", "Clientes por insumo", "Insumos por cliente", "Facturación por grupo", "Facturación por tipo", _
        "Facturación por tipo de iva", "Facturas por agente", "Clientes por agente"}
    Friend WithEvents mnuInsumos As System.Windows.Forms.MenuItem

    Public Sub New()
        ' MyBase.New() must come first. VB runs field initializers right after it, so intModos and
        ' strModos are already filled when InitializeComponent builds the report entries from
        ' them.
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.mnuPrincipal = New System.Windows.Forms.MainMenu
        Me.mnuSistema = New System.Windows.Forms.MenuItem("&Sistema")
        Me.mnuSalir = New System.Windows.Forms.MenuItem("&Salir")
        Me.mnuSistema.MenuItems.Add(Me.mnuSalir)
        Me.mnuPresupuestos = New System.Windows.Forms.MenuItem("&Presupuestos")
        Me.mnuPresupuesto = New System.Windows.Forms.MenuItem("&Presupuestar")
        Me.mnuPresupuesto2 = New System.Windows.Forms.MenuItem("Presupuestar con &instalación y pagos")
        Me.mnuModPresupuesto = New System.Windows.Forms.MenuItem("&Modificar presupuestos")
        Me.mnuBorPresupuesto = New System.Windows.Forms.MenuItem("&Borrar presupuestos")
        Me.mnuPrespFact = New System.Windows.Forms.MenuItem("Consultar presupuestos &facturados")
        Me.mnuPresupuestos.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuPresupuesto, Me.mnuPresupuesto2, Me.mnuModPresupuesto, Me.mnuBorPresupuesto, Me.mnuPrespFact})
        Me.mnuFacturas = New System.Windows.Forms.MenuItem("&Facturas")
        Me.mnuReimprimirFactura = New System.Windows.Forms.MenuItem("&Consultar y reimprimir facturas")
        Me.mnuReportes = New System.Windows.Forms.MenuItem("&Reportes de facturas")
        For i As Integer = 0 To intModos.Length - 1
            Me.mnuReportes.MenuItems.Add(strModos(i), AddressOf mnuReporte_Click)
        Next
        Me.mnuFacturas.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReimprimirFactura, Me.mnuReportes})
        Me.mnuCatalogos = New System.Windows.Forms.MenuItem("&Catálogos")
        Me.mnuInsumos = New System.Windows.Forms.MenuItem("&Insumos")
        Me.mnuCatalogos.MenuItems.Add(Me.mnuInsumos)
        Me.mnuPrincipal.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuSistema, Me.mnuPresupuestos, Me.mnuFacturas, Me.mnuCatalogos})
        Me.Menu = Me.mnuPrincipal
        Me.ClientSize = New System.Drawing.Size(640, 120)
        Me.Name = "frmPre_MenuPrincipal"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Presupuestos y Facturas"
    End Sub

    Private Sub frmPre_MenuPrincipal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The title is built from module values: the company name, plus the month name and year
        ' that the parameters screen stores.
        Me.Text = "Presupuestos y Facturas - " & modNombreEmpresa & " - " & modNomMes & " " & modAno
    End Sub

    Private Sub mnuPresupuesto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPresupuesto.Click
        ' Each screen opens modally, so the menu is blocked until that screen closes.
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
    End Sub

    Private Sub mnuPresupuesto2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPresupuesto2.Click
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
    End Sub

    Private Sub mnuModPresupuesto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuModPresupuesto.Click
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
    End Sub

    ''' <summary>As a top-level screen: report mode 0, documents, picking allowed.</summary>
    Private Sub mnuReimprimirFactura_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuReimprimirFactura.Click
        ' All three shared values are reset to 0 here, so settings left by an earlier report entry
        ' don't carry into the reprint screen.
        modRep = 0 : modTip = 0 : modStaRep = 0
        Dim frm As New frmPre_ReimprimirFactura
        frm.ShowDialog()
    End Sub

    Private Sub mnuBorPresupuesto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBorPresupuesto.Click
        Dim frm As New frmPre_ManBorPresupuesto
        frm.ShowDialog()
    End Sub

    ''' <summary>frmPre_ConsultarFacturas in the entry's report mode, for every item type ("Todos").</summary>
    Private Sub mnuReporte_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Index is the item's position within mnuReportes, and the items were added in intModos
        ' order, so position i maps to intModos(i). For example, the third entry, "Facturas por
        ' fecha", has Index 2, which gives mode 12.
        modRep = intModos(CType(sender, MenuItem).Index)
        ' The status value is cleared to 0 on every report entry, as in the reprint entry.
        modStaRep = 0
        ' This differs from the reprint entry, which sets modTip to 0.
        modTip = 5
        Dim frm As New frmPre_ConsultarFacturas
        frm.ShowDialog()
    End Sub

    Private Sub mnuPrespFact_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrespFact.Click
        Dim frm As New frmPre_ConsultarPrespFact
        frm.ShowDialog()
    End Sub

    Private Sub mnuInsumos_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInsumos.Click
        Dim frm As New frmPre_AltaInsMp
        frm.ShowDialog()
    End Sub

    Private Sub mnuSalir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSalir.Click
        Me.Close()
    End Sub
End Class
