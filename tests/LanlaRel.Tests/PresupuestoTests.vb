''' <summary>frmPre_Presupuesto, the quote screen, opened from the main menu.</summary>
Public Class PresupuestoTests

    Private strCli, strIns1, strIns2 As String

    Public Sub New()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim m As String = CStr(New Random().Next(10000, 99999))
        strCli = m : strIns1 = "1" & m : strIns2 = "3" & m
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeAlm VALUES ('001', 'ALMACEN GENERAL', '1101 0001', 'INVENTARIOS')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeAge VALUES ('0001', 'AGENTE UNO')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeIva VALUES ('1', 16, 'GENERAL')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeCiu VALUES ('001', 'MONTERREY', 'NUEVO LEON')")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Rfc, OpeCli_Nom, OpeCli_Dom, OpeCli_Col, OpeCli_Ciu, OpeCli_Cp, OpeCli_Tel, OpeCli_Cta, OpeCli_NomCta, OpeCli_Cta2, OpeCli_NomCta2) " &
                "VALUES (@p0, 'XAXX010101000', @p1, 'CALLE 1', 'CENTRO', '001', '64000', '8180000000', '1105 0001', 'CLIENTES', '1105 0002', 'CLIENTES DLS')", strCli, "CLIENTE " & m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Pco, OpeIns_Iva, OpeIns_Gpo, OpeIns_Pve, OpeIns_Pre, OpeIns_Pes) VALUES " &
                "(@p0, 'TORNILLO', 'PZA', 5, '1', '001', 12, 10, 9), (@p1, 'TUERCA', 'PZA', 2, '1', '001', 6, 5, 4)", strIns1, strIns2)
    End Sub

    ''' <summary>Warehouse, client, agent and IVA table of a new quote.</summary>
    Private Sub Cabecera(ByVal f As frmPre_Presupuesto)
        f.txtAlm.Text = "001"
        f.txtCli.Text = strCli
        f.txtAge.Text = "0001"
        f.txtTabIva.Text = "1"
    End Sub

    ''' <summary>Enters one item line as a user does: type, key, quantity (Enter), price (Enter).</summary>
    Private Sub Linea(ByVal f As frmPre_Presupuesto, ByVal strIns As String, ByVal strCan As String, ByVal strUni As String)
        f.txtTipIns.Text = strIns.Substring(0, 1)
        f.txtIns.Text = strIns.Substring(1)
        f.txtCan.Text = strCan
        Tecla(f.txtCan, Keys.Enter)
        f.txtUni.Text = strUni
        Tecla(f.txtUni, Keys.Enter)
    End Sub

    <Fact>
    Public Sub Presupuesto_NuevoConDosLineasSeGraba()
        Dim strSub As String = "", intLineas As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "2", "100")
                Linea(f, strIns2, "3", "50")
                intLineas = CInt(f.lblReg.Text)
                strSub = f.lblSub.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuPresupuesto.PerformClick()
        Termina(tmr)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(2, intLineas)
        Assert.Equal("350.00", strSub)
        Dim strClave As String = CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
        Assert.Equal(modAno, strClave.Substring(0, 4))
        Assert.Equal(2, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(350D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(56D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpePre_Iva FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub Presupuesto_GrabarEImprimirMuestraLasLineasEnElReporte()
        Dim intFilas As Integer = -1
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "1", "10")
                Linea(f, strIns2, "4", "5")
                Pulsa(f.tbaPrincipal, 12)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(24, modRep)
        Assert.Equal(2, intFilas)
        Assert.Equal(1, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Num = @p0", strCli)))
    End Sub

    <Fact>
    Public Sub Presupuesto_ClienteInexistenteDaElMensajeDelCodigo()
        Dim strError As String = ""
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                f.txtAlm.Text = "001"
                f.txtCli.Text = "X" & strCli.Substring(1)
                strError = f.ErrorProv.GetError(f.txtCli)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("No existe el cliente", strError)
    End Sub
End Class
