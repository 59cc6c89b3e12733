''' <summary>Rows both quote screens need: warehouse, agent, IVA table, city, a client and two items.</summary>
Public MustInherit Class DatosPresupuesto

    ''' <summary>
    ''' strCli is a five-digit number. Each item key is a type digit ("1" or "3") followed by
    ''' strCli, and the tests split it back into type and key with Substring(0, 1) and Substring(1).
    ''' </summary>
    Protected strCli, strIns1, strIns2 As String

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with freshly drawn keys and
    ''' its own rows.
    ''' </summary>
    Public Sub New()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim m As String = CStr(New Random().Next(10000, 99999))
        strCli = m : strIns1 = "1" & m : strIns2 = "3" & m
        ' A key drawn in an earlier run is freed first.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", strCli)
        ' The client's quotes and documents go as well. OpeCdx rows are removed before OpeDoc
        ' because they are found through OpeDoc_Num.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Cve IN (@p0, @p1)", strIns1, strIns2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpePre WHERE OpePre_Num = @p0", strCli)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCdx WHERE OpeCdx_Cve IN (SELECT OpeDoc_Cve FROM OpeDoc WHERE OpeDoc_Num = @p0)", strCli)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeDoc WHERE OpeDoc_Num = @p0", strCli)
        ' INSERT IGNORE leaves these shared catalog rows alone when an earlier run already created
        ' them.
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeAlm VALUES ('001', 'ALMACEN GENERAL', '1101 0001', 'INVENTARIOS')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeAge VALUES ('0001', 'AGENTE UNO')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeIva VALUES ('1', 16, 'GENERAL')")
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeCiu VALUES ('001', 'MONTERREY', 'NUEVO LEON')")
        ' The client belongs to city '001' and carries two accounts; the tests check the tax
        ' number and address in printed quotes.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Rfc, OpeCli_Nom, OpeCli_Dom, OpeCli_Col, OpeCli_Ciu, OpeCli_Cp, OpeCli_Tel, OpeCli_Cta, OpeCli_NomCta, OpeCli_Cta2, OpeCli_NomCta2) " &
                "VALUES (@p0, 'XAXX010101000', @p1, 'CALLE 1', 'CENTRO', '001', '64000', '8180000000', '1105 0001', 'CLIENTES', '1105 0002', 'CLIENTES DLS')", strCli, "CLIENTE " & m)
        ' Both items use IVA table '1' (16 %). Their OpeIns_Pco costs are 5 and 2.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Pco, OpeIns_Iva, OpeIns_Gpo, OpeIns_Pve, OpeIns_Pre, OpeIns_Pes) VALUES " &
                "(@p0, 'TORNILLO', 'PZA', 5, '1', '001', 12, 10, 9), (@p1, 'TUERCA', 'PZA', 2, '1', '001', 6, 5, 4)", strIns1, strIns2)
    End Sub

    ''' <summary>Warehouse, client, agent and IVA table of a new quote.</summary>
    Protected Sub Cabecera(ByVal f As frmPre_Presupuesto)
        f.txtAlm.Text = "001"
        f.txtCli.Text = strCli
        f.txtAge.Text = "0001"
        f.txtTabIva.Text = "1"
    End Sub

    ''' <summary>Saves a quote of two lines (2 x 100 and 3 x 50) through frmPre_Presupuesto; returns its key.</summary>
    Protected Function GrabaPresupuesto() As String
        ' The handler is registered before ShowDialog, which blocks until the screen closes.
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "2", "100")
                Linea(f, strIns2, "3", "50")
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        ' This lookup needs exactly one OpePre row with OpePre_Num = strCli. The constructor
        ' deletes older ones, and callers that save twice rename the first quote's number in
        ' between.
        Return CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
    End Function

    ''' <summary>A saved quote of this client, as the quote screens write one: in dollars, on credit, with agent, order
    ''' data and IVA table, at 18.5, and lines of 2 x 10 and 1 x 5 dollars, saved in pesos. Returns its key.</summary>
    Protected Function PresupuestoGrabado() As String
        ' The key is modAno followed by six digits from 900000–999999, so Substring(4) in the
        ' lookup leaves those six digits.
        Dim strClave As String = modAno & CStr(New Random().Next(900000, 999999))
        ' OpePre_Iva of 74 is 16 % of 25 dollars (4) times 18.5. OpePre_Mon '1' is what loads with
        ' radD checked.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePre (OpePre_Cve, OpePre_Num, OpePre_Fec, OpePre_Tca, OpePre_Piv, OpePre_Iva, OpePre_Mon, OpePre_Tiv, OpePre_Hoj, OpePre_Ord, OpePre_Age, OpePre_Cc, OpePre_Sfa) " &
                "VALUES (@p0, @p1, @p2, 18.5, 16, 74, '1', '1', 'HOJA9', 'OC-9', '0001', '1', '1')", strClave, strCli, Today)
        ' In pesos, 2 x 185 + 1 x 92.50 = 462.50, which is 25 dollars at 18.5 (2 x 10 + 1 x 5).
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeMpr (OpeMpr_Cve, OpeMpr_Ins, OpeMpr_Can, OpeMpr_Uni, OpeMpr_Sur, OpeMpr_Iva, OpeMpr_Txt) VALUES (@p0, @p1, 2, 185, 0, 0, 'TORNILLO'), (@p0, @p2, 1, 92.5, 0, 0, 'TUERCA')", strClave, strIns1, strIns2)
        Return strClave
    End Function

    ''' <summary>When the quotes lookup opens, picks quote strClave.</summary>
    Protected Function EligePresupuesto(ByVal strClave As String) As Timer
        Return AlAbrir(Of frmPre_ConsultarPresupuestos)(
            Sub(c)
                ' Same steps as Carga: the key without its four-character year prefix, then the
                ' first row.
                c.txtFactura.Text = strClave.Substring(4)
                c.grdDoc.CurrentRowIndex = 0
                Pulsa(c.tbaPrincipal, 2)
            End Sub)
    End Function

    ''' <summary>The header a loaded quote shows: agent, Ordenado por, Orden, IVA table, credit and dollars.</summary>
    Protected Function Encabezado(ByVal f As Form) As String
        ' Find searches nested containers. Taking element 0 throws when no control has that name,
        ' so both screens must use these names.
        Dim c = Function(strNombre As String) f.Controls.Find(strNombre, True)(0)
        ' Six values are joined with "|", and the two check states print as True or False.
        Return String.Join("|", c("txtAge").Text, c("txtOrd").Text, c("txtHoj").Text, c("txtTabIva").Text, _
            CType(c("radCre"), RadioButton).Checked, CType(c("radD"), RadioButton).Checked)
    End Function

    ''' <summary>Saves two quotes of this client through GrabaPresupuesto; returns their keys, the older first.</summary>
    Protected Function GrabaDosPresupuestos() As String()
        Dim strPrimero As String = GrabaPresupuesto()
        ' The first quote's number becomes 'X' so the second GrabaPresupuesto finds only its own
        ' row by OpePre_Num.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Num = 'X' WHERE OpePre_Cve = @p0", strPrimero)
        Dim strSegundo As String = GrabaPresupuesto()
        ' The client number is restored so both quotes belong to this client again.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Num = @p1 WHERE OpePre_Cve = @p0", strPrimero, strCli)
        Return New String() {strPrimero, strSegundo}
    End Function

    ''' <summary>Enters one item line as a user does: type, key, quantity (Enter), price (Enter).</summary>
    Protected Sub Linea(ByVal f As frmPre_Presupuesto, ByVal strIns As String, ByVal strCan As String, ByVal strUni As String)
        f.txtTipIns.Text = strIns.Substring(0, 1)
        f.txtIns.Text = strIns.Substring(1)
        f.txtCan.Text = strCan
        ' Enter after the quantity and again after the price, matching the screen's entry order.
        Tecla(f.txtCan, Keys.Enter)
        f.txtUni.Text = strUni
        Tecla(f.txtUni, Keys.Enter)
    End Sub
End Class

''' <summary>frmPre_Presupuesto, the quote screen, opened from the main menu.</summary>
Public Class PresupuestoTests
    Inherits DatosPresupuesto

    ''' <summary>Clicks line i of the grid, which loads it into the entry fields.</summary>
    Private Sub ClicEnLinea(ByVal f As frmPre_Presupuesto, ByVal i As Integer)
        ' The row is selected first; the click then loads it into the entry fields.
        f.grdCdx.CurrentRowIndex = i
        Clic(f.grdCdx)
    End Sub

    <Fact>
    Public Sub Presupuesto_NuevoConDosLineasSeGraba()
        Dim strSub As String = "", intLineas As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Pulsa(f.tbaPrincipal, 2)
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
        ' The saved key starts with the year prefix that the lookups strip with Substring(4).
        Assert.Equal(modAno, strClave.Substring(0, 4))
        Assert.Equal(2, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(350D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        ' 16 % of 350 = 56.
        Assert.Equal(56D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpePre_Iva FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub Presupuesto_GrabarEImprimirMuestraLasLineasEnElReporte()
        Dim intFilas As Integer = -1
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                ' The lines are 1 x 10 and 4 x 5; the report must list both.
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
        ' Exactly one quote is stored, so printing after saving does not save twice.
        Assert.Equal(1, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Num = @p0", strCli)))
    End Sub

    <Fact>
    Public Sub Presupuesto_ClienteInsumoOCantidadErroneosDanElMensajeDelCodigo()
        Dim strError As String = ""
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                f.txtAlm.Text = "001"
                f.txtCli.Text = "X" & strCli.Substring(1)
                strError = f.ErrorProv.GetError(f.txtCli)
                Cabecera(f)
                f.txtTipIns.Text = "1"
                f.txtIns.Text = "X" & strCli.Substring(1)
                strError &= "|" & f.ErrorProv.GetError(f.txtIns)
                f.txtIns.Text = ""
                f.txtIns.Text = strIns1.Substring(1)
                f.txtCan.Text = ""
                Tecla(f.txtCan, Keys.Enter)
                strError &= "|" & f.ErrorProv.GetError(f.txtCan)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("No existe el cliente|El insumo no existe|Debe indicar un importe", strError)
    End Sub

    <Fact>
    Public Sub Presupuesto_SoloImprimirMuestraElBorradorYNoLoDejaGrabado()
        Dim intFilas As Integer = -1
        Dim strMsg As String = ""
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(
            Sub(r)
                intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count
                ' modMsgTra is read while the report is open, when it holds the draft mark.
                strMsg = modMsgTra
            End Sub)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "1", "10")
                Linea(f, strIns2, "2", "5")
                Pulsa(f.tbaPrincipal, 14)
            End Sub)
        ' The counter is read before the screen runs, so the check can expect exactly one more.
        Dim intImp As Integer = CInt(Consulta(modstrcnnBDOpe, "SELECT OpeFol_Imp FROM OpeFol WHERE OpeFol_Cve = '0001'"))
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(2, intFilas)
        Assert.Equal("NO REGISTRADO", strMsg)
        Assert.Equal(intImp + 1, CInt(Consulta(modstrcnnBDOpe, "SELECT OpeFol_Imp FROM OpeFol WHERE OpeFol_Cve = '0001'")))
        ' The draft only advances the counter; no quote row is left.
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Num = @p0", strCli)))
    End Sub

    <Fact>
    Public Sub Presupuesto_EnDolaresImprimeLaLetraYElSaldoDelPresupuesto()
        Dim lstParametros As New List(Of String)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                ' Both buttons run the same entry. The header and lines are typed again on each
                ' pass, so the second print does not depend on what the first left behind.
                For Each intBoton As Integer In {12, 14}
                    Cabecera(f)
                    f.txtTabIva.Text = ""
                    f.radD.Checked = True
                    f.txtTca.Text = "20"
                    Linea(f, strIns1, "2", "100")
                    Linea(f, strIns2, "3", "50")
                    f.txtAnt.Text = "6"
                    Tecla(f.txtAnt, Keys.Enter)
                    f.txtDesEsp.Text = "ENTREGA EN OBRA"
                    ' mDecSal is set to 999 before each print, yet the printed balance is 400: the
                    ' screen sets it itself as 350 + 56 - 6.
                    mDecSal = 999
                    ' A report handler is created and ended on each pass, so each print adds
                    ' exactly one entry, two in all.
                    Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) lstParametros.Add(r.CrystalReportViewer1.Controls.OfType(Of TextBox).First.Text))
                    Pulsa(f.tbaPrincipal, intBoton)
                    Termina(tmrRep)
                Next
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal(2, lstParametros.Count)
        For Each strParametros As String In lstParametros
            ' 406 = 350 + 56 IVA, in words and in dollars.
            Assert.Contains("ImporteTexto: (CUATROCIENTOS SEIS DOLARES 00/100 DLLS)", strParametros)
            Assert.Contains("Saldo: 400", strParametros)
            ' The client's, IVA and delivery data that the screen sets before printing.
            For Each strValor As String In {"ImporteIva: 56.00", "Rfc: XAXX010101000", "Domicilio: CALLE 1", "Colonia: CENTRO", "CodigoPostal: 64000", _
                "Telefono: 8180000000", "DescripcionEspecial: ENTREGA EN OBRA", "HoraEntrega: 08:00 a.m.", "Anticipo: 6.00"}
                Assert.Contains(strValor, strParametros)
            Next
        Next
    End Sub

    <Fact>
    Public Sub Presupuesto_SoloImprimirRechazadoNoHaceBorradorElGrabarSiguiente()
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "1", "10")
                ' No agent 9999 exists (only 0001 is inserted), so this print is refused.
                f.txtAge.Text = "9999"
                Pulsa(f.tbaPrincipal, 14)
                f.txtAge.Text = "0001"
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Dim strClave As String = CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
        ' The key is logged without its year prefix, and exactly one "Alta" entry exists, so the
        ' refused print left no draft behind.
        Assert.Equal(1, CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Act LIKE @p0", "Alta: Presupuesto " & strClave.Substring(4) & "%")))
    End Sub

    <Fact>
    Public Sub Presupuesto_ClienteDadoDeAltaConSusCuentasSePresupuesta()
        Dim strNuevo As String = CStr(New Random().Next(10000, 99999))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", strNuevo)
        Dim tmrAlta = AlAbrir(Of frmPre_AltaClientes)(
            Sub(a)
                a.txtCampos(0).Text = strNuevo
                a.txtCampos(1).Text = "NUEVO " & strNuevo
                a.txtCampos(5).Text = "001"
                ' Fields 9 to 12 end up in OpeCli_Cta, OpeCli_NomCta, OpeCli_Cta2 and
                ' OpeCli_NomCta2, as the final check shows.
                a.txtCampos(9).Text = "1105 0009"
                a.txtCampos(10).Text = "CLIENTES NUEVOS"
                a.txtCampos(11).Text = "1105 0010"
                a.txtCampos(12).Text = "CLIENTES NUEVOS DLS"
                a.btnGrabar.PerformClick()
            End Sub)
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                f.mnuAltCli.PerformClick()
                f.txtAlm.Text = "001"
                f.txtCli.Text = strNuevo
                f.txtAge.Text = "0001"
                Linea(f, strIns1, "2", "100")
                ' One line is entered for the new client, with no error on txtCli.
                strRes = f.lblCli.Text & "|" & f.lblReg.Text & "|" & f.ErrorProv.GetError(f.txtCli)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrAlta)
        Assert.Equal("NUEVO " & strNuevo & "|1|", strRes)
        Assert.Equal("1105 0009|CLIENTES NUEVOS|1105 0010|CLIENTES NUEVOS DLS", CStr(Consulta(modstrcnnBDOpe,
            "SELECT CONCAT_WS('|', OpeCli_Cta, OpeCli_NomCta, OpeCli_Cta2, OpeCli_NomCta2) FROM OpeCli WHERE OpeCli_Cve = @p0", strNuevo)))
    End Sub

    <Fact>
    Public Sub Presupuesto_EditarYBorrarUnaLineaYCancelar()
        Dim strSub1, strSub2, strReg As String
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                Linea(f, strIns1, "1", "10")
                Linea(f, strIns2, "2", "5")
                ClicEnLinea(f, 0)
                ' Quantity 3 on the first line gives 3 x 10 + 2 x 5 = 40. Removing the second line
                ' then leaves 30.
                f.txtCan.Text = "3"
                f.btnGrabar.PerformClick()
                strSub1 = f.lblSub.Text
                ClicEnLinea(f, 1)
                f.btnBorrar.PerformClick()
                strSub2 = f.lblSub.Text
                strReg = f.lblReg.Text
                ' lblReg is read before button 10; after it, the advance and the client come back
                ' empty.
                Pulsa(f.tbaPrincipal, 10)
                strReg &= "/" & f.txtAnt.Text & "/" & f.txtCli.Text
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("40.00", strSub1)
        Assert.Equal("30.00", strSub2)
        Assert.Equal("1//", strReg)
    End Sub

    <Fact>
    Public Sub Presupuesto_CargaUnPresupuestoGrabado()
        Dim strClave As String = PresupuestoGrabado()
        Dim strReg As String = ""
        Dim tmrCon = EligePresupuesto(strClave)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                ' The header is typed first, and the loaded quote then takes over the header
                ' values checked below.
                Cabecera(f)
                f.mnuConOrdCom.PerformClick()
                strReg = f.lblReg.Text & "/" & f.lblSub.Text & "/" & f.txtTca.Text & "|" & Encabezado(f)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrCon)
        Assert.Equal(strClave, modClave)
        Assert.Equal("2/25.00/18.5000|0001|OC-9|HOJA9|1|True|True", strReg)
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub Presupuesto_ParametrosYConsultasDelMenuContextual()
        Dim strMes As String = "", strAlm As String = "", strCliX As String = ""
        Dim tmrPar = AlAbrir(Of frmPre_ManParametros)(
            Sub(p)
                ' Turns the month number into the combo's zero-based index, e.g. month 3 becomes
                ' index 2.
                p.cmbMes.SelectedIndex = CInt(modMesOpe) - 1
                p.btnAceptar.PerformClick()
            End Sub)
        Dim tmrAlm = AlElegir(Of frmPre_ConsultaAlmacen)("GENERAL")
        Dim tmrCli = AlElegir(Of frmPre_ConsultaClientes)("CLIENTE " & strCli)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Pulsa(f.tbaPrincipal, 4)
                strMes = f.lblNomMes.Text
                f.mnuConAlm.PerformClick()
                strAlm = f.txtAlm.Text & " " & f.lblAlm.Text
                f.mncCli.PerformClick()
                strCliX = f.txtCli.Text & " " & f.lblCli.Text
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrPar) : Termina(tmrAlm) : Termina(tmrCli)
        Assert.Equal(modNomMes, strMes)
        Assert.Equal("001 ALMACEN GENERAL", strAlm)
        Assert.Equal(strCli & " CLIENTE " & strCli, strCliX)
    End Sub

    <Fact>
    Public Sub Presupuesto_GrupoPedimentoYNotasSeGraban()
        Dim strGpo As String = strCli.Substring(2)
        Dim strPed As String = "26 " & strCli
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeStk WHERE OpeStk_Gpo = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, @p1)", strGpo, "KIT " & strCli)
        ' The group is strIns1 x 2 and strIns2 x 3.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeStk (OpeStk_Gpo, OpeStk_Ins, OpeStk_Can) VALUES (@p0, @p1, 2), (@p0, @p2, 3)", strGpo, strIns1, strIns2)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePed VALUES (@p0, @p1, 'LAREDO')", strPed, New Date(2026, 11, 5))
        Dim strTexto As String = ""
        Dim tmrGpo = AlElegir(Of frmPre_ConsultarAgrupaciones)("KIT " & strCli)
        Dim tmrPed = AlAbrir(Of frmPre_ConsultarPedimentos)(
            Sub(c)
                Dim dav As DataView = CType(c.grdCdx.DataSource, DataTable).DefaultView
                For i As Integer = 0 To dav.Count - 1
                    ' Selects the row whose aPed matches strPed; the grid otherwise keeps its
                    ' default row.
                    If dav(i)("aPed").ToString = strPed Then c.grdCdx.CurrentRowIndex = i
                Next
                Pulsa(c.tbaPrincipal, 1)
            End Sub)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                f.mnuConAgr.PerformClick()
                f.txtTipIns.Text = strIns1.Substring(0, 1)
                f.txtIns.Text = strIns1.Substring(1)
                ' The pedimento is chosen while strIns1 is in the entry fields, and its text goes
                ' into that line.
                f.mnuConPed.PerformClick()
                f.txtCan.Text = "1"
                Tecla(f.txtCan, Keys.Enter)
                f.txtUni.Text = "7"
                Tecla(f.txtUni, Keys.Enter)
                f.txtDesEsp.Text = "ENTREGA EN OBRA"
                ' Read before saving: the 23 of lines plus 16 % is 26.68, written out as
                ' "(VEINTISEIS ...".
                strTexto = f.lblImporteTexto.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrGpo) : Termina(tmrPed)
        Dim strClave As String = CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
        Assert.Equal(3, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        ' Of the 23, the line typed is 1 x 7. The 16 left for the two group lines matches 2 x 5 +
        ' 3 x 2, the items' OpeIns_Pco costs.
        Assert.Equal(23D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        ' The pedimento line is the one priced 7.
        Assert.Contains(". Ped " & strPed & " - ", CStr(Consulta(modstrcnnBDOpe, "SELECT OpeMpr_Txt FROM OpeMpr WHERE OpeMpr_Cve = @p0 AND OpeMpr_Uni = 7", strClave)))
        Assert.Equal("ENTREGA EN OBRA", Consulta(modstrcnnBDOpe, "SELECT OpePre_DesEsp FROM OpePre WHERE OpePre_Cve = @p0", strClave))
        Assert.StartsWith("(VEINTISEIS ", strTexto)
    End Sub

    <Fact>
    Public Sub Presupuesto_DatosDeOrdenMonedaTipoDeCambioIvaPorInsumoYDescuento()
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                f.txtOrd.Text = "OC-1"
                f.txtHoj.Text = "HOJA1"
                f.radP.Checked = True
                f.txtTca.Text = "17.5"
                f.chkIva.Checked = True
                f.txtDsc.Text = "10"
                ' The 10 % discount is set before the line, so the price of 100 is stored as 90.
                Tecla(f.txtDsc, Keys.Enter)
                Linea(f, strIns1, "2", "100")
                ' Enter again on the line's discounted price keeps it.
                ClicEnLinea(f, 0)
                Tecla(f.txtUni, Keys.Enter)
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr)
        Dim strClave As String = CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
        ' Mon 0 comes from the pesos button, and the rate is 17.5. IVA is 16 % of 2 x 90 = 28.80.
        Assert.Equal("0|17.5000|OC-1|HOJA1|28.8000", CStr(Consulta(modstrcnnBDOpe,
            "SELECT CONCAT_WS('|', OpePre_Mon, OpePre_Tca, OpePre_Ord, OpePre_Hoj, OpePre_Iva) FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
        ' 90 and not 81: the second Enter does not apply the discount again.
        Assert.Equal(90D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpeMpr_Uni FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub Presupuesto_ComentarioSerieYAltasDelMenuContextual()
        Dim strSer As String = "S" & strCli
        ' A series of strIns1 with pedimento PED9, in the Pol database.
        Ejecuta(modstrcnnBDPol, "INSERT INTO PolSerie VALUES (@p0, @p1, '001', '0', NULL, 'PED9', '2026-11-05', 'ADUANA9')", strSer, strIns1)
        Dim bolAlta As Boolean = False
        ' The form only has to open; bolAlta records that it did.
        Dim tmrAlta = AlAbrir(Of frmPre_AltaAlmacen)(Sub(a) bolAlta = True)
        Dim tmrSer = AlElegir(Of frmPre_ConsultarSeries)(strSer)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(
            Sub(f)
                Cabecera(f)
                f.mnuAltAlm.PerformClick()
                ' The comment text goes into lblIns and is entered as a line with quantity 1 and
                ' price 0.
                f.mnuComent.PerformClick()
                f.lblIns.Text = "ENTREGA EN DOS SEMANAS"
                f.txtCan.Text = "1"
                Tecla(f.txtCan, Keys.Enter)
                f.txtUni.Text = "0"
                Tecla(f.txtUni, Keys.Enter)
                f.txtTipIns.Text = strIns1.Substring(0, 1)
                f.txtIns.Text = strIns1.Substring(1)
                f.mnuConSer.PerformClick()
                f.txtCan.Text = "1"
                Tecla(f.txtCan, Keys.Enter)
                f.txtUni.Text = "10"
                Tecla(f.txtUni, Keys.Enter)
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrSer) : Termina(tmrAlta)
        Assert.True(bolAlta)
        Dim strClave As String = CStr(Consulta(modstrcnnBDOpe, "SELECT OpePre_Cve FROM OpePre WHERE OpePre_Num = @p0", strCli))
        ' The comment line is stored under item key '099999' with the text typed.
        Assert.Equal("ENTREGA EN DOS SEMANAS", Consulta(modstrcnnBDOpe, "SELECT OpeMpr_Txt FROM OpeMpr WHERE OpeMpr_Cve = @p0 AND OpeMpr_Ins = '099999'", strClave))
        ' The series and its pedimento are written into the line's text.
        Assert.Contains(". " & strSer & ". Ped PED9 - ", CStr(Consulta(modstrcnnBDOpe, "SELECT OpeMpr_Txt FROM OpeMpr WHERE OpeMpr_Cve = @p0 AND OpeMpr_Ins = @p1", strClave, strIns1)))
    End Sub
End Class
