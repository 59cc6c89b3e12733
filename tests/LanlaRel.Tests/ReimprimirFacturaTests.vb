''' <summary>frmPre_ReimprimirFactura: invoices written by the invoicing program, listed, shown and reprinted.</summary>
Public Class ReimprimirFacturaTests
    Inherits DatosPresupuesto

    ''' <summary>
    ''' Keys of the two invoices this test creates, one in pesos and one in dollars, both built from
    ''' strCli so that tests of different clients do not collide.
    ''' </summary>
    Private strPesos, strDolares As String

    Public Sub New()
        strPesos = "F" & strCli & "0001" : strDolares = "F" & strCli & "0002"
        ' Old rows are deleted first so the inserts below do not clash with rows left by an
        ' earlier run.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCdx WHERE OpeCdx_Cve IN (@p0, @p1)", strPesos, strDolares)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeDoc WHERE OpeDoc_Cve IN (@p0, @p1, @p2)", strPesos, strDolares, "A" & strCli)
        ' The pesos invoice has exchange rate 1 and IVA 56. The dollars invoice has rate 20 and
        ' IVA 320. Their OpeDoc_Fac values, P and D plus strCli, are the numbers the audit check
        ' looks for.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alm, OpeDoc_Fec, OpeDoc_Tca, OpeDoc_Piv, OpeDoc_Iva, OpeDoc_Mon) VALUES " &
                "(@p0, 'F', @p2, @p3, @p4, '001', '2026-12-01', 1, 16, 56, '0'), (@p1, 'F', @p2, @p5, @p4, '001', '2026-12-02', 20, 16, 320, '1')",
                strPesos, strDolares, strCli, "P" & strCli, "CLIENTE " & strCli, "D" & strCli)
        ' An invoice of another client whose key sorts first, so the listed rows are not the table's first rows.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Fec) VALUES (@p0, 'F', 'X', @p0, 'OTRO', '2026-12-01')", "A" & strCli)
        ' Pesos lines give 2×100 + 3×50 = 350 plus IVA 56, for 406. The dollars line gives 1×2000
        ' plus IVA 320, for 2320, which the tests expect shown as 100 and 116 once divided by the
        ' rate 20.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCdx (OpeCdx_Cve, OpeCdx_Ins, OpeCdx_Can, OpeCdx_Uni, OpeCdx_Iva, OpeCdx_Txt) VALUES " &
                "(@p0, @p2, 2, 100, 32, 'TORNILLO'), (@p0, @p3, 3, 50, 24, 'TUERCA'), (@p1, @p2, 1, 2000, 320, 'TORNILLO')", strPesos, strDolares, strIns1, strIns2)
    End Sub

    ''' <summary>Filters the list to no row, then to this test's client, and clicks row i.</summary>
    Private Sub Muestra(ByVal f As frmPre_ReimprimirFactura, ByVal i As Integer)
        ' Setting a name that matches nothing first makes the next assignment a real change of
        ' text, so the filter runs even when the box already holds the client's name.
        f.txtNombre.Text = "NADIE " & strCli
        f.txtNombre.Text = "CLIENTE " & strCli
        ClicFila(f.grdDoc, i)
    End Sub

    <Fact>
    Public Sub ReimprimirFactura_ListaFiltraYMuestraEnPesosYDolares()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ReimprimirFactura)(
            Sub(f)
                Muestra(f, 0)
                ' The expected values are 2 listed invoices, 2 detail lines and a total of 406.00,
                ' written out in pesos.
                strRes = f.lblDoc.Text & "|" & f.lblReg.Text & "|" & f.lblTot.Text & "|" & f.lblImporteTexto.Text
                Muestra(f, 1)
                strRes &= "|" & f.lblReg.Text & "|" & f.lblSub.Text & "|" & f.lblImporteTexto.Text
                f.txtNombre.Text = "NADIE " & strCli
                strRes &= "|" & f.lblDoc.Text
                ' A wildcard typed in the name is looked for as it is.
                f.txtNombre.Text = "CLIENTE * " & strCli
                strRes &= "|" & f.lblDoc.Text
            End Sub)
        ' Opening the form from the main menu runs the callback given to AlAbrir against it.
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuReimprimirFactura.PerformClick()
        Termina(tmr)
        Assert.Equal("2|2|406.00|(CUATROCIENTOS SEIS PESOS 00/100 M.N.)|1|100.00|(CIENTO DIECISEIS DOLARES 00/100 DLLS)|0|0", strRes)
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub ReimprimirFactura_EligeReimprimeYCalcula()
        Dim intFilas As Integer = -1
        Dim strSub As String = ""
        ' The report shows the detail rows as they were when printed, so the 1 expected here
        ' proves printing came before the quantity change.
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        Dim tmr = AlAbrir(Of frmPre_ReimprimirFactura)(
            Sub(f)
                Muestra(f, 1)
                Pulsa(f.tbaPrincipal, 4)
                ' The quantity is changed in the database after printing, so only the
                ' recalculation below can see it.
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 2 WHERE OpeCdx_Cve = @p0", strDolares)
                Pulsa(f.tbaPrincipal, 6)
                Dim dav As DataView = CType(f.grdDoc.DataSource, DataView)
                ' The pesos subtotal stays 350. The dollars total becomes 2×2000 + 320 = 4320,
                ' because the stored IVA is not updated and the grid keeps the invoice's own
                ' currency.
                strSub = Format(dav(0)("aSub"), "0.00") & "/" & Format(dav(1)("aTot"), "0.00")
                Pulsa(f.tbaPrincipal, 2)
            End Sub)
        ' Clearing modClave means the later assertion can only pass if choosing the row set it.
        modClave = ""
        Dim frm As New frmPre_ReimprimirFactura
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(1, intFilas)
        Assert.Equal(27, modRep)
        Assert.Equal("350.00/4320.00", strSub)
        Assert.Equal(strDolares, modClave)
        ' The audit row carries the invoice number D plus strCli, not its key, and exactly one is
        ' expected.
        Assert.Equal(1, CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Act LIKE @p0", "Reporte: Reimprime factura D" & strCli & "%")))
    End Sub

    <Fact>
    Public Sub ReimprimirFactura_CalculaCadaFacturaDeUnaListaOrdenadaPorImporte()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ReimprimirFactura)(
            Sub(f)
                Muestra(f, 0)
                Dim dav As DataView = CType(f.grdDoc.DataSource, DataView)
                dav.Sort = "aSub"
                ' The first listed invoice (350.00) passes the second (2000.00) as it is recalculated.
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 30 WHERE OpeCdx_Cve = @p0 AND OpeCdx_Can = 2", strPesos)
                ' After this update the pesos invoice is 30×100 + 3×50 = 3150 and the dollars
                ' invoice is 2×2000 = 4000. The expected "3150.00,4000.00" shows each row was
                ' recalculated once despite the sort reordering them.
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 2 WHERE OpeCdx_Cve = @p0", strDolares)
                Pulsa(f.tbaPrincipal, 6)
                strRes = String.Join(",", dav.Cast(Of DataRowView).Select(Function(r) Format(r("aSub"), "0.00")))
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuReimprimirFactura.PerformClick()
        Termina(tmr)
        Assert.Equal("3150.00,4000.00", strRes)
    End Sub

    <Fact>
    Public Sub ReimprimirFactura_DetalleDelPresupuestoLaAbreSinElegir()
        ' The variable starts as True, so False can only come from the callback reading the
        ' disabled choose button.
        Dim bolElegir As Boolean = True
        Dim tmrRei = AlAbrir(Of frmPre_ReimprimirFactura)(Sub(r) bolElegir = r.tbaPrincipal.Buttons(2).Enabled)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto)(Sub(f) f.mnuConFacDet.PerformClick())
        Dim frm As New frmPre_Presupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRei)
        Assert.False(bolElegir)
        Assert.Equal(15, modRep)
        Assert.Equal(0, modStaRep)
    End Sub
End Class
