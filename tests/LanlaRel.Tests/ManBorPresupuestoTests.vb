''' <summary>frmPre_ManBorPresupuesto: browse, show, print and delete quotes saved through frmPre_Presupuesto.</summary>
Public Class ManBorPresupuestoTests
    Inherits DatosPresupuesto

    ''' <summary>
    ''' Filters by the customer name from DatosPresupuesto, then selects row 0 and clicks the grid
    ''' so the form loads that quote's detail.
    ''' </summary>
    Private Sub Filtra(ByVal f As frmPre_ManBorPresupuesto)
        f.txtNombre.Text = "CLIENTE " & strCli
        f.grdDoc.CurrentRowIndex = 0
        Clic(f.grdDoc)
    End Sub

    <Fact>
    Public Sub ManBor_FiltraMuestraYBorraElPresupuesto()
        Dim strClave As String = GrabaPresupuesto()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManBorPresupuesto)(
            Sub(f)
                Filtra(f)
                ' One document with 2 lines, subtotal 350.00 and total 406.00: 350 + 56 of tax =
                ' 406.
                strRes = f.lblDoc.Text & "|" & f.lblReg.Text & "|" & f.lblSub.Text & "|" & f.lblTot.Text
                ' The first press of button 2 deletes the quote, so filtering again shows 0
                ' documents. The second press, with nothing left, raises "Seleccione un
                ' presupuesto".
                Pulsa(f.tbaPrincipal, 2)
                f.txtNombre.Text = "CLIENTE " & strCli
                strRes &= "|" & f.lblDoc.Text
                Pulsa(f.tbaPrincipal, 2)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuBorPresupuesto.PerformClick()
        Termina(tmr)
        Assert.Equal("1|2|350.00|406.00|0", strRes)
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Cve = @p0", strClave)))
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Contains("Seleccione un presupuesto", Mensajes)
        ' Exactly one audit row of type 'B' starts with "Baja: Presupuesto" and the deleted key.
        Assert.Equal(1, CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Tip = 'B' AND SegBit_Act LIKE @p0", "Baja: Presupuesto " & strClave & "%")))
    End Sub

    <Fact>
    Public Sub ManBor_TrasUnFiltroVacioMuestraYBorraLaFilaPulsada()
        Dim strClaves As String() = GrabaDosPresupuestos()
        Dim strPrimero As String = strClaves(0), strSegundo As String = strClaves(1)
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManBorPresupuesto)(
            Sub(f)
                ' A name matching nothing comes first, so the grid must recover from an empty
                ' result before row 1 is clicked.
                f.txtNombre.Text = "NADIE " & strCli
                f.txtNombre.Text = "CLIENTE " & strCli
                ClicFila(f.grdDoc, 1)
                strRes = String.Join("|", f.lblDoc.Text, f.txtFac.Text, f.txtPrv.Text, f.lblPrv.Text, f.lblDom.Text, f.lblCiu.Text, _
                    f.dtpFec.Text, f.txtTabIva.Text, f.txtTca.Text, f.lblSub.Text, f.txtIva.Text, f.lblTot.Text)
                Pulsa(f.tbaPrincipal, 2)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuBorPresupuesto.PerformClick()
        Termina(tmr)
        ' Row 1 is the second quote. txtFac shows its key without the first four characters, and
        ' only that quote is deleted.
        Assert.Equal(String.Join("|", "2", strSegundo.Substring(4), strCli, "CLIENTE " & strCli, "CALLE 1", "MONTERREY", _
            Today.ToShortDateString, "1", "1.0000", "350.00", "56.00", "406.00"), strRes)
        Assert.Equal(1, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Cve = @p0", strPrimero)))
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Cve = @p0", strSegundo)))
    End Sub

    <Fact>
    Public Sub ManBor_ImprimeLoPendienteCalculaYBorraLosSurtidos()
        Dim strPendiente As String = GrabaPresupuesto()
        ' The pending quote gets a different number, 'X', and only one fully supplied line
        ' (OpeMpr_Sur = OpeMpr_Can). The other quote is fully supplied.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpePre SET OpePre_Num = 'X' WHERE OpePre_Cve = @p0", strPendiente)
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeMpr SET OpeMpr_Sur = OpeMpr_Can WHERE OpeMpr_Cve = @p0 AND OpeMpr_Ins = @p1", strPendiente, strIns1)
        Dim strSurtido As String = GrabaPresupuesto()
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeMpr SET OpeMpr_Sur = OpeMpr_Can WHERE OpeMpr_Cve = @p0", strSurtido)
        Dim intFilas As Integer = -1
        Dim strTot As String = ""
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        ' Respuesta is Yes around button 8 and put back to None afterward, since it is shared
        ' state.
        Respuesta = DialogResult.Yes
        Dim tmr = AlAbrir(Of frmPre_ManBorPresupuesto)(
            Sub(f)
                f.txtNombre.Text = ""
                f.txtFactura.Text = strPendiente.Substring(4)
                f.grdDoc.CurrentRowIndex = 0
                ' With chkR checked, button 4 prints one row, button 6 fills aTot (406.00 for the
                ' pending quote), and button 8 deletes the fully supplied quotes.
                f.chkR.Checked = True
                Pulsa(f.tbaPrincipal, 4)
                Pulsa(f.tbaPrincipal, 6)
                strTot = Format(CType(f.grdDoc.DataSource, DataView)(0)("aTot"), "0.00")
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frm As New frmPre_ManBorPresupuesto
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Respuesta = DialogResult.None
        Assert.Equal(1, intFilas)
        Assert.Equal("406.00", strTot)
        Assert.Equal(1, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Cve = @p0", strPendiente)))
        ' The pending quote survives, while the fully supplied quote and its OpeMpr lines are
        ' gone.
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Cve = @p0", strSurtido)))
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strSurtido)))
    End Sub
End Class
