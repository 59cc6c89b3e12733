''' <summary>frmPre_ConsultarFacturas in each report mode of the main menu, over the tests' own invoices.</summary>
Public Class ConsultarFacturasTests
    Inherits DatosPresupuesto

    ''' <summary>
    ''' Key of a second client, a random number from 10000 to 99999; two of the invoices inserted
    ''' below carry it as their number and name, so the tests can check that filtering on strCli's
    ''' name leaves them out.
    ''' </summary>
    Private strCli2 As String

    Public Sub New()
        strCli2 = CStr(New Random().Next(10000, 99999))
        ' Rows with these keys are deleted first so the inserts below do not collide with rows
        ' left behind by an earlier run that drew the same keys.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", strCli2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCdx WHERE OpeCdx_Cve IN (@p0, @p1)", "C" & strCli & "1", "C" & strCli & "2")
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCdx WHERE OpeCdx_Cve = @p0", "A" & strCli)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeDoc WHERE OpeDoc_Cve IN (@p0, @p1, @p2, @p3)", "C" & strCli & "1", "C" & strCli & "2", "A" & strCli, "Z" & strCli)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Nom) VALUES (@p0, @p1)", strCli2, "SEGUNDO " & strCli2)
        ' Three 'F' invoices, each its own OpeDoc_Fac. C<strCli>1 has number strCli and name
        ' "CLIENTE strCli" and is dated the 3rd. C<strCli>2 and A<strCli> share number strCli2 and
        ' the name "SEGUNDO strCli2", and are dated the 4th.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Alm, OpeDoc_Age, OpeDoc_Fec, OpeDoc_Iva) VALUES " &
                "(@p0, 'F', @p2, @p0, @p3, '001', '0001', '2026-12-03', 16), (@p1, 'F', @p4, @p1, @p5, '001', '0001', '2026-12-04', 8), (@p6, 'F', @p4, @p6, @p5, '001', '0001', '2026-12-04', 0)",
                "C" & strCli & "1", "C" & strCli & "2", strCli, "CLIENTE " & strCli, strCli2, "SEGUNDO " & strCli2, "A" & strCli)
        ' C<strCli>1 gets one unit of strIns1 at 100 with OpeCdx_Iva 16, and C<strCli>2 one unit
        ' of strIns2 at 50 with 8. A<strCli> gets no line here; only
        ' CalculaCadaFacturaDeUnaListaOrdenadaPorImporte adds one.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCdx (OpeCdx_Cve, OpeCdx_Ins, OpeCdx_Can, OpeCdx_Uni, OpeCdx_Iva) VALUES (@p0, @p2, 1, 100, 16), (@p1, @p3, 1, 50, 8)",
                "C" & strCli & "1", "C" & strCli & "2", strIns1, strIns2)
    End Sub

    ''' <summary>Opens mode intModo from the menu, optionally in summary, prints, and returns the report's rows.</summary>
    Private Function Imprime(ByVal intModo As Integer, ByVal bolResumen As Boolean) As DataView
        Dim dav As DataView = Nothing
        ' Both timers are armed before the menu click because each form opens with a blocking
        ' ShowDialog. The report's data is taken from modDataView at the moment the report opens.
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) dav = modDataView)
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                f.chkRes.Checked = bolResumen
                Pulsa(f.tbaPrincipal, 6)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        ' intModos lists the mode of each Reportes menu item, so Array.IndexOf finds the item for
        ' intModo. A mode missing from the list gives index -1, and MenuItems then throws.
        frmMenu.mnuReportes.MenuItems(Array.IndexOf(frmMenu.intModos, intModo)).PerformClick()
        ' Stops both timers and throws again any exception caught while acting on either form.
        Termina(tmr) : Termina(tmrRep)
        Return dav
    End Function

    ''' <summary>
    ''' Each row gives a menu mode, whether Resumen is ticked, and a column the printed table must
    ''' have.
    ''' </summary>
    <Theory>
    <InlineData(6, False, "aNum")> <InlineData(8, False, "aNum")> <InlineData(8, True, "aNum")> <InlineData(12, False, "aNum")>
    <InlineData(12, True, "aSub")> <InlineData(13, False, "aNum")> <InlineData(13, True, "aIns")> <InlineData(14, False, "aNum")>
    <InlineData(14, True, "aNum")> <InlineData(20, False, "aNum")> <InlineData(21, False, "aNum")> <InlineData(22, False, "aTot")>
    <InlineData(23, False, "aTot")> <InlineData(38, False, "aTot")> <InlineData(39, False, "aNum")> <InlineData(39, True, "aAge")>
    <InlineData(45, False, "aNum")>
    Public Sub CadaModoImprimeFilasCalculadasDeLasFacturas(ByVal intModo As Integer, ByVal bolResumen As Boolean, ByVal strColumna As String)
        ' Mensajes keeps growing across tests, so it is emptied to see only the boxes this print
        ' raises.
        Mensajes.Clear()
        Dim dav As DataView = Imprime(intModo, bolResumen)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.NotNull(dav)
        Assert.True(dav.Count >= 1)
        Assert.True(dav.Table.Columns.Contains(strColumna))
        Dim strValores As String = String.Join(",", dav.Cast(Of DataRowView).Select(Function(r) Convert.ToString(r(strColumna))))
        ' Only for aNum is the client's own invoice number looked for; for the other columns the
        ' test only checks that the column exists.
        If strColumna = "aNum" Then Assert.Contains(strCli, strValores)
    End Sub

    <Fact>
    Public Sub FiltraRecargaCalculaGrupoSeleccionYElige()
        ' The group key is strCli without its first two characters.
        Dim strGpo As String = strCli.Substring(2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeStk WHERE OpeStk_Gpo = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, @p1)", strGpo, "GRUPO " & strCli)
        ' INSERT IGNORE keeps an existing '007' row, so the selection can be shared by every run.
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeSel VALUES ('007', 'SELECCION SIETE')")
        Dim strRes As String = ""
        ' These lookups open only when cmnuGpo and mnuConSel are clicked inside the form below;
        ' each one then picks the row matching its name.
        Dim tmrGpo = AlElegir(Of frmPre_ConsultaGrupos)("GRUPO " & strCli)
        Dim tmrSel = AlElegir(Of frmPre_ConsultaSelecciones)("SELECCION SIETE")
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                ' No invoice has this name, so lblDoc reads "0". With "CLIENTE strCli" it reads
                ' "1", as only C<strCli>1 carries that name.
                f.txtNombre.Text = "NINGUNO " & strCli
                strRes = f.lblDoc.Text
                f.txtNombre.Text = "CLIENTE " & strCli
                strRes &= "|" & f.lblDoc.Text
                Pulsa(f.tbaPrincipal, 2)
                f.txtNombre.Text = "CLIENTE " & strCli
                ' The quantity is raised in the database while the form is open, so only the
                ' recalculation by button 8 can show it.
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 3 WHERE OpeCdx_Cve = @p0", "C" & strCli & "1")
                Pulsa(f.tbaPrincipal, 8)
                ' The expected 316.00 matches quantity times unit price plus the line's
                ' OpeCdx_Iva: 3 × 100 + 16.
                strRes &= "|" & Format(CType(f.grdCdx.DataSource, DataView)(0)("aTot"), "0.00")
                f.cmnuGpo.PerformClick()
                f.mnuConSel.PerformClick()
                ' With the group and the selection both set, the assertion expects lblDoc to fall
                ' to "0".
                strRes &= "|" & f.txtGpo.Text & "|" & f.txtSel.Text & "|" & f.lblDoc.Text
                f.txtGpo.Text = "" : f.txtSel.Text = ""
                f.txtNombre.Text = ""
                ' The filters are cleared and the name typed again so that the list holds the
                ' client's invoice before row 0 is made current.
                f.txtNombre.Text = "CLIENTE " & strCli
                f.grdCdx.CurrentRowIndex = 0
                ' Button 4 is the one after which Elige finds the current row's key in modClave.
                Pulsa(f.tbaPrincipal, 4)
            End Sub)
        ' Elige opens the form with ShowDialog, and tmr then runs the body above on it.
        Dim strClave As String = Elige()
        Termina(tmr) : Termina(tmrGpo) : Termina(tmrSel)
        Assert.Equal("0|1|316.00|" & strGpo & "|007|0", strRes)
        Assert.Equal("C" & strCli & "1", strClave)
    End Sub

    ''' <summary>"Facturas por importe" (mode 6) prints its own list each time: the second print, with the cancelled
    ''' ones ticked, holds the cancelled invoice too.</summary>
    <Fact>
    Public Sub PorImporte_CadaImpresionLlevaLaListaDeLaPantalla()
        ' A 'Z' invoice for the same client and number, with no warehouse or agent.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeDoc (OpeDoc_Cve, OpeDoc_Tip, OpeDoc_Num, OpeDoc_Fac, OpeDoc_Nom, OpeDoc_Fec, OpeDoc_Iva) VALUES (@p0, 'Z', @p1, @p0, @p2, '2026-12-03', 0)",
                "Z" & strCli, strCli, "CLIENTE " & strCli)
        Dim lstClaves As New List(Of String)
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                f.txtNombre.Text = "CLIENTE " & strCli
                For Each bolCanceladas As Boolean In {False, True}
                    f.chkUpc.Checked = bolCanceladas
                    ' Armed anew for each print. It keeps only this test's keys, sorted, so the
                    ' comparison does not depend on row order or on other data.
                    Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) lstClaves.Add(String.Join(",", modDataView.Cast(Of DataRowView).Select(Function(d) d("aCve").ToString).Where(Function(s) s.Contains(strCli)).OrderBy(Function(s) s))))
                    Pulsa(f.tbaPrincipal, 6)
                    Termina(tmrRep)
                Next
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuReportes.MenuItems(Array.IndexOf(frmMenu.intModos, 6)).PerformClick()
        ' A cancelled invoice is listed whatever its name, so it is deleted before other tests list their invoices.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeDoc WHERE OpeDoc_Cve = @p0", "Z" & strCli)
        Termina(tmr)
        ' The first print, with chkUpc unticked, holds only C<strCli>1. The second also holds the
        ' 'Z' invoice.
        Assert.Equal(New String() {"C" & strCli & "1", "C" & strCli & "1,Z" & strCli}, lstClaves.ToArray())
    End Sub

    ''' <summary>Calcular on a list sorted by its total: the first invoice passes the second as it is recalculated.</summary>
    <Fact>
    Public Sub CalculaCadaFacturaDeUnaListaOrdenadaPorImporte()
        ' A<strCli> gets a total of 1 × 10 + 0 = 10, below the 50 + 8 = 58 of C<strCli>2. Sorted
        ' by aTot, it therefore starts first.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCdx (OpeCdx_Cve, OpeCdx_Ins, OpeCdx_Can, OpeCdx_Uni, OpeCdx_Iva) VALUES (@p0, @p1, 1, 10, 0)", "A" & strCli, strIns1)
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                f.chkUpc.Checked = False
                f.txtNombre.Text = "SEGUNDO " & strCli2
                Dim dav As DataView = CType(f.grdCdx.DataSource, DataView)
                ' The view keeps this sort while values change, so enumerating it after the
                ' recalculation gives the new order.
                dav.Sort = "aTot"
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 100 WHERE OpeCdx_Cve = @p0", "A" & strCli)
                ' After this, A<strCli> is at 100 × 10 + 0 = 1000 and C<strCli>2 at 3 × 50 + 8 =
                ' 158. The rows swap, giving "158.00,1000.00".
                Ejecuta(modstrcnnBDOpe, "UPDATE OpeCdx SET OpeCdx_Can = 3 WHERE OpeCdx_Cve = @p0", "C" & strCli & "2")
                Pulsa(f.tbaPrincipal, 8)
                strRes = String.Join(",", dav.Cast(Of DataRowView).Select(Function(r) Format(r("aTot"), "0.00")))
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuReportes.MenuItems(Array.IndexOf(frmMenu.intModos, 6)).PerformClick()
        Termina(tmr)
        Assert.Equal("158.00,1000.00", strRes)
    End Sub

    <Fact>
    Public Sub FechasFiltranLaListaYElReporteDetallado()
        Dim strRes As String = ""
        Dim dav As DataView = Nothing
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) dav = modDataView)
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                f.dtpFechaIni.Value = New Date(2026, 12, 4)
                ' The start date is after the end date, so no invoice is listed and lblDoc reads
                ' "0".
                f.dtpFechaFin.Value = New Date(2026, 12, 3)
                strRes = f.lblDoc.Text
                ' With the range set to the 3rd only, C<strCli>1 stays, while C<strCli>2, dated
                ' the 4th, drops out.
                f.dtpFechaIni.Value = New Date(2026, 12, 3)
                Dim strClaves As String = String.Join(",", CType(f.grdCdx.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) r("aCve").ToString))
                strRes &= "|" & strClaves.Contains("C" & strCli & "1") & "|" & strClaves.Contains("C" & strCli & "2")
                Pulsa(f.tbaPrincipal, 6)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuReportes.MenuItems(Array.IndexOf(frmMenu.intModos, 8)).PerformClick()
        Termina(tmr) : Termina(tmrRep)
        ' The detailed report printed in mode 8 must include strCli's number and leave out
        ' strCli2's.
        Dim strNums As String = String.Join(",", dav.Cast(Of DataRowView).Select(Function(r) r("aNum").ToString))
        Assert.Equal("0|True|False", strRes)
        Assert.Contains(strCli, strNums)
        Assert.DoesNotContain(strCli2, strNums)
    End Sub

    ''' <summary>Opens the invoice lookup as the quote screens do (mode 6); returns the key it hands back.</summary>
    Private Function Elige() As String
        ' Module state that the form reads when it opens. modClave is emptied so that a key left
        ' by an earlier test cannot satisfy the assertion.
        modRep = 6 : modStaRep = 0 : modTip = 5
        modClave = ""
        Dim frm As New frmPre_ConsultarFacturas
        frm.ShowDialog()
        Return modClave
    End Function

    <Fact>
    Public Sub TrasUnFiltroVacioEligeLaFilaPulsada()
        ' Renaming C<strCli>2 gives the client two invoices, so a row 1 exists.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeDoc SET OpeDoc_Nom = @p1 WHERE OpeDoc_Cve = @p0", "C" & strCli & "2", "CLIENTE " & strCli)
        Dim strFila As String = ""
        Dim tmr = AlAbrir(Of frmPre_ConsultarFacturas)(
            Sub(f)
                f.txtNombre.Text = "NINGUNO " & strCli
                ' The list is emptied by a name with no match and then filled again; the click
                ' must still select the row pressed after that.
                f.txtNombre.Text = "CLIENTE " & strCli
                ' Row 1 is clicked rather than row 0 so that a pick of the default current row
                ' would not pass the test.
                ClicFila(f.grdCdx, 1)
                strFila = CType(f.grdCdx.DataSource, DataView)(1)("aCve").ToString
                Pulsa(f.tbaPrincipal, 4)
            End Sub)
        Dim strClave As String = Elige()
        Termina(tmr)
        Assert.StartsWith("C" & strCli, strFila)
        Assert.Equal(strFila, strClave)
    End Sub
End Class

''' <summary>frmPre_ConsultarPrespFact: quotes that have been invoiced.</summary>
Public Class ConsultarPrespFactTests
    Inherits DatosPresupuesto

    <Fact>
    Public Sub PrespFact_ListaLosFacturadosImprimeYDevuelveLaClave()
        ' The two keys are used as pending and invoiced only through the OpeSfa updates below.
        Dim strClaves As String() = GrabaDosPresupuestos()
        Dim strPendiente As String = strClaves(0), strFacturado As String = strClaves(1)
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Sfa = '0' WHERE OpePre_Cve = @p0", strFacturado)
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Sfa = '1' WHERE OpePre_Cve = @p0", strPendiente)
        Dim strRes As String = ""
        Dim intFilas As Integer = -1
        Dim strParametros As String = ""
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(
            Sub(r)
                intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count
                strParametros = r.CrystalReportViewer1.Controls.OfType(Of TextBox).First.Text
            End Sub)
        Dim tmr = AlAbrir(Of frmPre_ConsultarPrespFact)(
            Sub(f)
                ' The start date is moved to yesterday so that quotes saved today fall inside the
                ' range.
                f.dtpFechaIni.Value = Today.AddDays(-1)
                f.txtNombre.Text = "CLIENTE " & strCli
                Dim dav As DataView = CType(f.grdDoc.DataSource, DataView)
                strRes = dav.Count.ToString
                f.chkFac.Checked = False
                ' The assertion expects one quote with chkFac ticked and both once it is unticked.
                strRes &= "|" & dav.Count.ToString
                f.txtNombre.Text = "NADIE " & strCli
                f.txtNombre.Text = "CLIENTE " & strCli
                ClicFila(f.grdDoc, 1)
                ' The detail fields shown for the clicked row, joined in the order the expected
                ' string below lists them.
                strRes &= "|" & String.Join("|", f.lblReg.Text, f.txtFac.Text, f.txtPrv.Text, f.lblPrv.Text, f.lblDom.Text, f.lblCiu.Text, _
                    f.dtpFec.Text, f.txtTabIva.Text, f.txtTca.Text, f.txtIva.Text, f.lblTot.Text)
                Pulsa(f.tbaPrincipal, 4)
                ' Together, buttons 4 and 2 leave the key in modClave and open the report whose
                ' grid and parameters are read above.
                Pulsa(f.tbaPrincipal, 2)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuPrespFact.PerformClick()
        Termina(tmr) : Termina(tmrRep)
        ' lblReg is expected to show the invoiced key without its first four characters.
        Assert.Equal(String.Join("|", "1", "2", "2", strFacturado.Substring(4), strCli, "CLIENTE " & strCli, "CALLE 1", "MONTERREY", _
            Today.ToShortDateString, "1", "1.0000", "56.00", "406.00"), strRes)
        Assert.Equal(2, intFilas)
        Assert.Contains("Total: 406", strParametros)
        ' The parameters must carry the total both as a figure and in words.
        Assert.Contains("ImporteTexto: (CUATROCIENTOS SEIS PESOS 00/100 M.N.)", strParametros)
        Assert.Equal(strFacturado, modClave)
    End Sub
End Class
