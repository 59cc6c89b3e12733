''' <summary>frmPre_ManModPresupuesto: changes a quote saved through frmPre_Presupuesto.</summary>
Public Class ManModPresupuestoTests
    Inherits DatosPresupuesto

    ''' <summary>Toolbar 2 (Consultar presupuestos) picks the quote in frmPre_ConsultarPresupuestos.</summary>
    Private Sub Carga(ByVal f As frmPre_ManModPresupuesto, ByVal strClave As String)
        ' The lookup handler is registered before the click that opens the lookup, so it is
        ' already in place when that lookup appears.
        Dim tmrCon = AlAbrir(Of frmPre_ConsultarPresupuestos)(
            Sub(c)
                ' Every key starts with the four characters of modAno, as the new-quote test
                ' asserts. Substring(4) therefore types only the rest. For example, a key of
                ' modAno followed by "912345" is searched as "912345".
                c.txtFactura.Text = strClave.Substring(4)
                ' Row 0 is taken as the match, so the filter must leave the wanted quote as the
                ' first row.
                c.grdDoc.CurrentRowIndex = 0
                Pulsa(c.tbaPrincipal, 2)
            End Sub)
        Pulsa(f.tbaPrincipal, 2)
        ' Like every timer from AlAbrir in these tests, this one is passed to Termina once the
        ' dialog it waits for is done.
        Termina(tmrCon)
    End Sub

    <Fact>
    Public Sub ManMod_CargaModificaUnaLineaYGraba()
        Dim strClave As String = GrabaPresupuesto()
        ' OpePre_Ant of 6 is what makes the balance 400.00. The subtotal of 350 plus 56 of IVA at
        ' 16 % is 406, less 6.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Ant = 6 WHERE OpePre_Cve = @p0", strClave)
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Carga(f, strClave)
                ' Before any edit, the quote shows 2 lines, a subtotal of 350.00 (2 x 100 + 3 x
                ' 50) and a balance of 400.00.
                strRes = f.lblReg.Text & "|" & f.txtCli.Text & "|" & f.lblSub.Text & "|" & f.lblSal.Text
                ' Clicking row 0 loads the 2 x 100 line into the entry fields. Grabar with
                ' quantity 5 replaces it rather than adding a line: 5 x 100 + 3 x 50 = 650, and
                ' the stored line count stays 2.
                f.grdCdx.CurrentRowIndex = 0
                Clic(f.grdCdx)
                f.txtCan.Text = "5"
                f.btnGrabar.PerformClick()
                strRes &= "|" & f.lblSub.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        ' The screen opens from the main menu here, so the menu entry is exercised as well.
        frmMenu.mnuModPresupuesto.PerformClick()
        Termina(tmr)
        Assert.Equal("2|" & strCli & "|350.00|400.00|650.00", strRes)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(650D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(2, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub ManMod_PresupuestoEnDolaresCargaYSeGrabaASuTipoDeCambio()
        ' The quote rows are written straight into the tables, so this covers a quote this screen
        ' never saved.
        Dim strClave As String = PresupuestoGrabado()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Carga(f, strClave)
                ' The peso lines are shown in dollars: 462.50 / 18.5 = 25.00. The total of 29.00
                ' adds 16 % IVA (4.00), and the rate shows with four decimals.
                strRes = f.lblSub.Text & "|" & f.lblTot.Text & "|" & f.txtTca.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("25.00|29.00|18.5000", strRes)
        ' Saved again unchanged: the lines in pesos (2 x 185 + 1 x 92.50) and the quote's rate.
        Assert.Equal(462.5D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        ' The stored rate of 18.5 is kept through the load and save.
        Assert.Equal(18.5D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpePre_Tca FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub ManMod_ElMenuDelInsumoCargaElPresupuestoElegido()
        Dim strPesos As String = GrabaPresupuesto()
        Dim strDolares As String = PresupuestoGrabado()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Carga(f, strPesos)
                ' This timer is created after Carga has returned, so it only catches the lookup
                ' opened by the menu click below, not the one Carga opened.
                Dim tmrCon = EligePresupuesto(strDolares)
                f.mnuConOrdCom.PerformClick()
                Termina(tmrCon)
                ' lblReg is 4: the 2 lines already loaded plus the 2 of the chosen quote. The menu
                ' adds lines, and it switches the currency and rate to the chosen quote's dollars
                ' at 18.5.
                strRes = f.lblReg.Text & "|" & f.radD.Checked & "|" & f.txtTca.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal(strDolares, modClave)
        Assert.Equal("4|True|18.5000", strRes)
    End Sub

    <Fact>
    Public Sub ManMod_AgregaBorraLineaCambiaElIvaYGrabaEImprime()
        Dim strClave As String = GrabaPresupuesto()
        Dim intFilas As Integer = -1
        ' The report handler counts the rows of the first DataGridView inside the viewer. intFilas
        ' stays -1 if the report never opens.
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Carga(f, strClave)
                f.txtTipIns.Text = strIns1.Substring(0, 1)
                f.txtIns.Text = strIns1.Substring(1)
                f.txtCan.Text = "1"
                Tecla(f.txtCan, Keys.Enter)
                ' Adds 1 x 40 as a third row after 2 x 100 and 3 x 50.
                f.txtUni.Text = "40"
                Tecla(f.txtUni, Keys.Enter)
                ' Row 1 is the 3 x 50 line. Removing it leaves 2 x 100 + 1 x 40 = 240, the sum
                ' checked in OpeMpr.
                f.grdCdx.CurrentRowIndex = 1
                Clic(f.grdCdx)
                f.btnBorrar.PerformClick()
                ' An IVA typed by hand is saved as typed (99), not recomputed from the 16 % table.
                f.txtIva.Text = "99"
                Tecla(f.txtIva, Keys.Enter)
                Pulsa(f.tbaPrincipal, 12)
            End Sub)
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(2, intFilas)
        Assert.Equal(240D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(99D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpePre_Iva FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
    End Sub

    <Fact>
    Public Sub ManMod_ModificarActualizaElStatusDeFacturar()
        Dim strPendiente As String = GrabaPresupuesto()
        ' GrabaPresupuesto finds its new key through OpePre_Num = strCli. Setting the first
        ' quote's number to 'X' keeps the second call from matching two rows.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Num = 'X' WHERE OpePre_Cve = @p0", strPendiente)
        Dim strSurtido As String = GrabaPresupuesto()
        ' In the second quote, every line's supplied quantity OpeMpr_Sur now equals its ordered
        ' quantity.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeMpr SET OpeMpr_Sur = OpeMpr_Can WHERE OpeMpr_Cve = @p0", strSurtido)
        ' Respuesta is not local to this test, so it is set to Yes only around this run and put
        ' back to None afterwards.
        Respuesta = DialogResult.Yes
        ' No quote is loaded into the screen; the button works on the stored quotes.
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(Sub(f) Pulsa(f.tbaPrincipal, 14))
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
        Termina(tmr)
        Respuesta = DialogResult.None
        ' The quote with nothing supplied gets '1' and the fully supplied one gets '0'. The first
        ' quote's number is 'X', so the update is not limited to this client's quotes.
        Assert.Equal("1", Consulta(modstrcnnBDOpe, "SELECT OpePre_Sfa FROM OpePre WHERE OpePre_Cve = @p0", strPendiente))
        Assert.Equal("0", Consulta(modstrcnnBDOpe, "SELECT OpePre_Sfa FROM OpePre WHERE OpePre_Cve = @p0", strSurtido))
        Assert.Contains(Mensajes, Function(m) m.StartsWith("Se actualizó status de facturar"))
    End Sub

    <Fact>
    Public Sub ManMod_EncabezadoGrupoParametrosYCancelar()
        Dim strClave As String = GrabaPresupuesto()
        ' The group key is the last three digits of strCli. Any rows left under it by an earlier
        ' run are removed before the group is rebuilt with both items at quantity 1.
        Dim strGpo As String = strCli.Substring(2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeStk WHERE OpeStk_Gpo = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, @p1)", strGpo, "JUEGO " & strCli)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeStk (OpeStk_Gpo, OpeStk_Ins, OpeStk_Can) VALUES (@p0, @p1, 1), (@p0, @p2, 1)", strGpo, strIns1, strIns2)
        Dim strRes As String = ""
        ' Three dialogs are prepared before the screen opens: the parameters dialog (accepted
        ' unchanged), the agent lookup and the group lookup. Each acts when its form appears.
        Dim tmrPar = AlAbrir(Of frmPre_ManParametros)(Sub(p) p.btnAceptar.PerformClick())
        Dim tmrAge = AlElegir(Of frmPre_ConsultarAgentes)("AGENTE UNO")
        Dim tmrGpo = AlElegir(Of frmPre_ConsultarAgrupaciones)("JUEGO " & strCli)
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Pulsa(f.tbaPrincipal, 4)
                Carga(f, strClave)
                ' The agent is emptied so that the 0001 seen afterwards can only come from the
                ' lookup.
                f.txtAge.Text = ""
                f.mnuConAge.PerformClick()
                f.mnuConAgr.PerformClick()
                ' lblReg shows 4: the 2 loaded lines plus the 2 group items.
                strRes = f.lblNomMes.Text & "|" & f.txtAge.Text & "|" & f.lblReg.Text
                ' After button 10, lblReg and txtCli are empty, while the database still holds 2
                ' lines, so nothing was saved.
                Pulsa(f.tbaPrincipal, 10)
                strRes &= "|" & f.lblReg.Text & "|" & f.txtCli.Text
            End Sub)
        Dim frm As New frmPre_ManModPresupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrPar) : Termina(tmrAge) : Termina(tmrGpo)
        Assert.Equal(modNomMes & "|0001|4||", strRes)
        Assert.Equal(2, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
    End Sub
End Class
