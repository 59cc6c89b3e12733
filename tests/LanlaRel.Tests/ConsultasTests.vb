''' <summary>The lookups frmPre_ConsultaCiudades and frmPre_ConsultarPedimentos, opened as their callers do.</summary>
Public Class ConsultasTests

    Public Sub New()
        Inicializa_Valores()
    End Sub

    <Fact>
    Public Sub ConsultaCiudades_MuestraLasCiudadesYDevuelveLaElegida()
        ' The key from Marca picks out the inserted row. Other rows already in OpeCiu stay in the
        ' grid as well, which is why the count is compared with the whole table.
        Dim strCve As String = Marca()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCiu VALUES (@p0, @p1, @p2)", strCve, "CIUDAD " & strCve, "ESTADO")
        ' -1 stays only if the callback never runs, so the count assert then fails instead of
        ' passing on an empty table.
        Dim intFilas As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_ConsultaCiudades)(
            Sub(f)
                Dim dav As DataView = CType(f.grdCiudades.DataSource, DataTable).DefaultView
                intFilas = dav.Count
                ' The loop keeps the last match, so if the key appeared twice the later row would
                ' be the one selected.
                For i As Integer = 0 To dav.Count - 1
                    If dav(i)("aCve").ToString = strCve Then f.grdCiudades.CurrentRowIndex = i
                Next
                ' Toolbar button 1 accepts the selected row; the assert on modClaveCiudad is what
                ' shows it.
                Pulsa(f.tbaPrincipal, 1)
            End Sub)
        ' "X" is a sentinel that the dialog must overwrite, so the assert proves the key came from
        ' this form and not from an earlier test.
        modClaveCiudad = "X"
        Dim frm As New frmPre_ConsultaCiudades
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal(CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeCiu")), intFilas)
        Assert.Equal(strCve, modClaveCiudad)
        ' A form shown with ShowDialog is hidden rather than disposed when it closes, so either
        ' state counts as closed.
        Assert.True(frm.IsDisposed Or Not frm.Visible)
    End Sub

    <Fact>
    Public Sub ConsultaCiudades_CerrarSinElegirDevuelveClaveVacia()
        Dim tmr = AlAbrir(Of frmPre_ConsultaCiudades)(Sub(f) f.Close())
        modClaveCiudad = "X"
        Dim frm As New frmPre_ConsultaCiudades
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("", modClaveCiudad)
    End Sub

    <Fact>
    Public Sub ConsultaCiudades_ImprimeLaListaEnElVisorYLaRegistra()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCiu VALUES (@p0, @p1, @p2)", Marca(), "CIUDAD", "ESTADO")
        Dim intFilas As Integer = -1
        Dim strTitulo As String = ""
        ' The report viewer is a second dialog opened by the lookup itself, so its callback must
        ' be registered before the lookup is shown. Rows are counted in the DataGridView inside
        ' the viewer control.
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(
            Sub(r)
                intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count
                strTitulo = r.Text
            End Sub)
        ' Toolbar button 3 prints the list.
        Dim tmr = AlAbrir(Of frmPre_ConsultaCiudades)(Sub(f) Pulsa(f.tbaPrincipal, 3))
        Dim frm As New frmPre_ConsultaCiudades
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeCiu")), intFilas)
        Assert.Contains("Catálogo de ciudades", strTitulo)
        ' The lookup must leave 5 in the shared modRep after printing. The customs-entry lookup
        ' below leaves 36.
        Assert.Equal(5, modRep)
        ' The audit row is matched by its action text within the last minute, so rows from older
        ' runs don't count. The check is >= 1 because repeated runs within that minute add more
        ' rows.
        Assert.True(CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Act = @p0 AND SegBit_Fec > @p1", "Reporte: Catálogo de ciudades", Now.AddMinutes(-1))) >= 1)
    End Sub

    <Fact>
    Public Sub ConsultarPedimentos_MuestraYDevuelveElElegido()
        ' The "26 " prefix plus the mark is the value the callback later looks for in column aPed.
        Dim strPed As String = "26 " & Marca()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePed VALUES (@p0, @p1, @p2)", strPed, New Date(2026, 11, 5), "NUEVO LAREDO")
        Dim strReg As String = ""
        Dim tmr = AlAbrir(Of frmPre_ConsultarPedimentos)(
            Sub(f)
                Dim dav As DataView = CType(f.grdCdx.DataSource, DataTable).DefaultView
                ' lblReg shows the row count as text, so the assert compares it with COUNT(*)
                ' converted to a string.
                strReg = f.lblReg.Text
                For i As Integer = 0 To dav.Count - 1
                    If dav(i)("aPed").ToString = strPed Then f.grdCdx.CurrentRowIndex = i
                Next
                Pulsa(f.tbaPrincipal, 1)
            End Sub)
        Dim frm As New frmPre_ConsultarPedimentos
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePed").ToString, strReg)
        Assert.Equal(strPed, modClavePedimento)
    End Sub

    <Fact>
    Public Sub ConsultarPedimentos_ImprimeLaListaEnElVisor()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePed VALUES (@p0, @p1, @p2)", "26 " & Marca(), New Date(2026, 11, 6), "MANZANILLO")
        Dim intFilas As Integer = -1
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(Sub(r) intFilas = r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Count)
        Dim tmr = AlAbrir(Of frmPre_ConsultarPedimentos)(Sub(f) Pulsa(f.tbaPrincipal, 3))
        Dim frm As New frmPre_ConsultarPedimentos
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(36, modRep)
        Assert.Equal(CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePed")), intFilas)
    End Sub
End Class
