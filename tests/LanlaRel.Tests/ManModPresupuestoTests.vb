''' <summary>frmPre_ManModPresupuesto: changes a quote saved through frmPre_Presupuesto.</summary>
Public Class ManModPresupuestoTests
    Inherits DatosPresupuesto

    ''' <summary>Toolbar 2 (Consultar presupuestos) picks the quote in frmPre_ConsultarPresupuestos.</summary>
    Private Sub Carga(ByVal f As frmPre_ManModPresupuesto, ByVal strClave As String)
        Dim tmrCon = AlAbrir(Of frmPre_ConsultarPresupuestos)(
            Sub(c)
                c.txtFactura.Text = strClave.Substring(4)
                c.grdDoc.CurrentRowIndex = 0
                Pulsa(c.tbaPrincipal, 2)
            End Sub)
        Pulsa(f.tbaPrincipal, 2)
        Termina(tmrCon)
    End Sub

    <Fact>
    Public Sub ManMod_CargaModificaUnaLineaYGraba()
        Dim strClave As String = GrabaPresupuesto()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ManModPresupuesto)(
            Sub(f)
                Carga(f, strClave)
                strRes = f.lblReg.Text & "|" & f.txtCli.Text & "|" & f.lblSub.Text
                f.grdCdx.CurrentRowIndex = 0
                Clic(f.grdCdx)
                f.txtCan.Text = "5"
                f.btnGrabar.PerformClick()
                strRes &= "|" & f.lblSub.Text
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuModPresupuesto.PerformClick()
        Termina(tmr)
        Assert.Equal("2|" & strCli & "|350.00|650.00", strRes)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(650D, CDec(Consulta(modstrcnnBDOpe, "SELECT SUM(OpeMpr_Can * OpeMpr_Uni) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
        Assert.Equal(2, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeMpr WHERE OpeMpr_Cve = @p0", strClave)))
    End Sub
End Class
