''' <summary>frmPre_Presupuesto2, the quote screen with installation charge and payment plan.</summary>
Public Class Presupuesto2Tests
    Inherits DatosPresupuesto

    <Fact>
    Public Sub Presupuesto2_SoloImprimirConInstalacion()
        ' This screen takes the price from the item (column 23) when the quantity is entered.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_X23 = CASE OpeIns_Cve WHEN @p0 THEN 100 ELSE 50 END WHERE OpeIns_Cve IN (@p0, @p1)", strIns1, strIns2)
        Dim strFilas As String = ""
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(
            Sub(r) strFilas = String.Join(",", r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("aIns").Value & "=" & Format(x.Cells("aExt").Value, "0.00"))))
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                f.txtAlm.Text = "001"
                f.txtCli.Text = strCli
                f.txtAge.Text = "0001"
                f.txtTabIva.Text = "1"
                For Each l In {New String() {strIns1, "2"}, New String() {strIns2, "3"}}
                    f.txtTipIns.Text = l(0).Substring(0, 1)
                    f.txtIns.Text = l(0).Substring(1)
                    f.txtCan.Text = l(1)
                    Tecla(f.txtCan, Keys.Enter)
                Next
                Pulsa(f.tbaPrincipal, 14)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuPresupuesto2.PerformClick()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(34, modRep)
        Assert.Equal(strIns1 & "=200.00," & strIns2 & "=150.00,100407=17.00", strFilas)
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Num = @p0", strCli)))
    End Sub
End Class
