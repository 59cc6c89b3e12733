''' <summary>The lookup and add dialogs of the quote screens, opened as those screens open them.</summary>
Public Class DialogosTests

    Public Sub New()
        Inicializa_Valores()
    End Sub

    ''' <summary>Opens the lookup as its callers do, types the filter, picks the first row; returns the rows left.</summary>
    Private Function Elige(ByVal frm As frmPre_Consulta, ByVal strFiltro As String) As Integer
        ' -1 marks a callback that never ran.
        Dim intFilas As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_Consulta)(
            Sub(f)
                ' The filter text is set before davDatos.Count is read, so the returned count is
                ' of the rows left after filtering.
                f.txtFiltro.Text = strFiltro
                intFilas = f.davDatos.Count
                ' Row 0 is always the one taken, so callers filter down to a single row first and
                ' use the returned count to check that.
                f.grdDatos.CurrentRowIndex = 0
                Pulsa(f.tbaPrincipal, 1)
            End Sub)
        frm.ShowDialog()
        Termina(tmr)
        Return intFilas
    End Function

    <Fact>
    Public Sub Consultas_DevuelvenElRenglonElegidoTrasFiltrar()
        Dim m As String = Marca()
        ' Each key is deleted before it is inserted, so a mark repeated from an earlier run can't
        ' fail the inserts.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Nom) VALUES (@p0, @p1)", m, "CLIENTE " & m)
        ' Keys are cut from the mark to fit each table: for a mark "123456" the agent is "1234",
        ' the warehouse "123" and the group "234".
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeAge WHERE OpeAge_Cve = @p0", m.Substring(0, 4))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeAlm WHERE OpeAlm_Clave = @p0", m.Substring(0, 3))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @p0", m.Substring(1, 3))
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeAge VALUES (@p0, @p1)", m.Substring(0, 4), "AGENTE " & m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeAlm VALUES (@p0, @p1, NULL, NULL)", m.Substring(0, 3), "ALMACEN " & m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, @p1)", m.Substring(1, 3), "GRUPO " & m)
        Assert.Equal(1, Elige(New frmPre_ConsultaClientes, m))
        Assert.Equal(m, modClaveCli)
        Assert.Equal(1, Elige(New frmPre_ConsultarAgentes, "AGENTE " & m))
        Assert.Equal(m.Substring(0, 4), modClaveAge)
        ' A lowercase filter still finds the uppercase description, so this lookup's filter
        ' ignores case.
        Assert.Equal(1, Elige(New frmPre_ConsultaAlmacen, "almacen " & m))
        Assert.Equal(m.Substring(0, 3), modClaveAlm)
        Assert.Equal(1, Elige(New frmPre_ConsultarAgrupaciones, m))
        Assert.Equal(m.Substring(1, 3), modClaveGpo)
        ' mDescripcion is cleared first, so the assert proves that the second group lookup returns
        ' the description as well as the key.
        mDescripcion = ""
        Elige(New frmPre_ConsultarAgrupaciones2, m)
        Assert.Equal("GRUPO " & m, mDescripcion)
        Assert.Equal(m.Substring(1, 3), modClaveGpo)
    End Sub

    <Fact>
    Public Sub ConsultaInsumos_SoloDelTipoPedidoYDevuelveClaveYUpc()
        Dim m As String = Marca()
        ' Both items share the description. Their keys start with "1" and "3", that leading digit
        ' being the type that modTip selects. Only the type-1 item gets a UPC.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Upc) VALUES (@p0, @p1, @p2)", "1" & m.Substring(0, 5), "TORNILLO " & m, "750" & m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des) VALUES (@p0, @p1)", "3" & m.Substring(0, 5), "TORNILLO " & m)
        ' 4, which callers send when no type is typed, lists every type.
        modTip = 4
        Assert.Equal(2, Elige(New frmPre_ConsultaInsumos, m))
        ' With modTip = 1 only the key starting with "1" is left, and the lookup returns both its
        ' key and its UPC.
        modTip = 1
        Assert.Equal(1, Elige(New frmPre_ConsultaInsumos, m))
        Assert.Equal("1" & m.Substring(0, 5), modClaveIns)
        Assert.Equal("750" & m, modClaveUpc)
    End Sub

    <Fact>
    Public Sub ConsultarSeries_ConModSer1SoloLasDisponibles()
        Dim m As String = Marca()
        ' Two series differ in the fourth column: the "SV" row has '1' and the "SD" row has '0'.
        ' With modSer "1" only the '0' row is listed; with "0" both are listed.
        Ejecuta(modstrcnnBDPol, "INSERT INTO PolSerie VALUES (@p0, '400001', '001', '1', NULL, 'PED1', '2026-11-05', 'ADU')", "SV" & m)
        Ejecuta(modstrcnnBDPol, "INSERT INTO PolSerie VALUES (@p0, '400001', '001', '0', NULL, @p1, @p2, 'ADU')", "SD" & m, "PED " & m, New Date(2026, 11, 5))
        modSer = "1"
        Assert.Equal(1, Elige(New frmPre_ConsultarSeries, m))
        Assert.Equal("SD" & m, modClaveSerie)
        ' Choosing a series also sets strNumPed and strFecPed from its row, the date as a short
        ' date string.
        Assert.Equal("PED " & m, strNumPed)
        Assert.Equal(New Date(2026, 11, 5).ToShortDateString, strFecPed)
        modSer = "0"
        Assert.Equal(2, Elige(New frmPre_ConsultarSeries, m))
    End Sub

    <Fact>
    Public Sub Consultas_CerrarSinElegirDevuelveClaveVacia()
        ' Each entry pairs a factory for a fresh dialog with a reader of the shared field that
        ' dialog writes.
        Dim dialogos As New Dictionary(Of Func(Of Form), Func(Of String)) From {
            {Function() New frmPre_ConsultaClientes, Function() modClaveCli}, {Function() New frmPre_ConsultarAgentes, Function() modClaveAge},
            {Function() New frmPre_ConsultaAlmacen, Function() modClaveAlm}, {Function() New frmPre_consultarIvas, Function() modClaveIva},
            {Function() New frmPre_ConsultaInsumos, Function() modClaveIns}, {Function() New frmPre_ConsultarSeries, Function() modClaveSerie},
            {Function() New frmPre_ConsultarAgrupaciones, Function() modClaveGpo}, {Function() New frmPre_ConsultarPresupuestos, Function() modClave}}
        For Each d In dialogos
            ' Every field is reset to "X" on each pass, so each dialog is judged only on clearing
            ' its own field.
            modClaveCli = "X" : modClaveAge = "X" : modClaveAlm = "X" : modClaveIva = "X" : modClaveIns = "X" : modClaveSerie = "X" : modClaveGpo = "X" : modClave = "X"
            ' Registered for Form, this callback closes whichever dialog opens next without
            ' choosing anything.
            Dim tmr = AlAbrir(Of Form)(Sub(f) f.Close())
            d.Key()().ShowDialog()
            Termina(tmr)
            Assert.Equal("", d.Value()())
        Next
    End Sub

    <Fact>
    Public Sub AltaIvaAgenteYAlmacen_AgreganLoQueSuConsultaLista()
        Dim m As String = Marca()
        ' The IVA key is one random letter from a to z (Asc("a") plus 0 to 25). Any old row with
        ' that key is deleted first.
        Dim strIva As String = Chr(Asc("a") + New Random().Next(26))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIva WHERE OpeIva_Clave = @p0", strIva)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeAge WHERE OpeAge_Cve = @p0", m.Substring(0, 4))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeAlm WHERE OpeAlm_Clave = @p0", m.Substring(0, 3))
        ' Each case holds the form and then the values for txtCampos in order. IVA gets key,
        ' percentage and name; agent gets key and name; warehouse gets key, name and two more
        ' fields, the last stored in OpeAlm_NomCta.
        For Each caso In {New Object() {New frmPre_AltaIva, strIva, "16", "IVA " & m}, New Object() {New frmPre_AltaAgente, m.Substring(0, 4), "AGENTE " & m},
                          New Object() {New frmPre_AltaAlmacen, m.Substring(0, 3), "ALMACEN " & m, "1101", "CAJA"}}
            ' All three forms are used as frmPre_Alta, so one callback can fill any of them.
            Dim frm As frmPre_Alta = CType(caso(0), frmPre_Alta)
            Dim tmr = AlAbrir(Of frmPre_Alta)(
                Sub(f)
                    For i As Integer = 1 To caso.Length - 1
                        ' caso(i) goes into txtCampos(i - 1) because caso(0) holds the form
                        ' itself.
                        f.txtCampos(i - 1).Text = CStr(caso(i))
                    Next
                    f.btnGrabar.PerformClick()
                    ' An empty first field after btnGrabar is how a successful save shows here.
                    Assert.Equal("", f.txtCampos(0).Text)
                End Sub)
            frm.ShowDialog()
            Termina(tmr)
        Next
        Assert.Equal(1, Elige(New frmPre_consultarIvas, "IVA " & m))
        Assert.Equal(strIva, modClaveIva)
        ' The "16" typed as text is stored as the number 16 in OpeIva_Por.
        Assert.Equal(16D, CDec(Consulta(modstrcnnBDOpe, "SELECT OpeIva_Por FROM OpeIva WHERE OpeIva_Clave = @p0", strIva)))
        Assert.Equal(1, Elige(New frmPre_ConsultarAgentes, "AGENTE " & m))
        Assert.Equal(1, Elige(New frmPre_ConsultaAlmacen, "ALMACEN " & m))
        Assert.Equal("CAJA", Consulta(modstrcnnBDOpe, "SELECT OpeAlm_NomCta FROM OpeAlm WHERE OpeAlm_Clave = @p0", m.Substring(0, 3)))
        ' Exactly one audit row must read "Alta: agentes", then the agent key, a space and the
        ' name.
        Assert.True(CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Act = @p0", "Alta: agentes " & m.Substring(0, 4) & " AGENTE " & m)) = 1)
    End Sub

    <Fact>
    Public Sub AltaClientes_TomaLaCiudadDeSuConsultaYRechazaUnaClaveQueYaExiste()
        Dim m As String = Marca()
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCiu VALUES (@p0, @p1, 'ESTADO')", m, "CIUDAD " & m)
        ' mProCli is shared state, so it is set to 1 for this test and put back to 0 once the
        ' dialogs are done.
        mProCli = 1
        Dim strError As String = "-"
        Dim bolVisible As Boolean = True
        ' The city lookup is opened by btnCiudad inside the add form, so its callback must exist
        ' before the add form is shown.
        Dim tmrCiu = AlAbrir(Of frmPre_ConsultaCiudades)(
            Sub(c)
                Dim dav As DataView = CType(c.grdCiudades.DataSource, DataTable).DefaultView
                For i As Integer = 0 To dav.Count - 1
                    If dav(i)("aCve").ToString = m Then c.grdCiudades.CurrentRowIndex = i
                Next
                Pulsa(c.tbaPrincipal, 1)
            End Sub)
        Dim tmr = AlAbrir(Of frmPre_AltaClientes)(
            Sub(f)
                f.txtCampos(0).Text = m
                ' A first save with only the key filled puts "Campo sin información" on the name
                ' field.
                f.btnGrabar.PerformClick()
                strError = f.ErrorProv.GetError(f.txtCampos(1))
                f.txtCampos(1).Text = "CLIENTE " & m
                f.btnCiudad.PerformClick()
                f.btnGrabar.PerformClick()
                ' After the second save succeeds the form is no longer visible, and modClaveCli
                ' holds the new key.
                bolVisible = f.Visible
            End Sub)
        Dim frm As New frmPre_AltaClientes
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrCiu)
        mProCli = 0
        Assert.Equal("Campo sin información", strError)
        Assert.Equal(m, modClaveCli)
        Assert.False(bolVisible)
        Assert.Equal(m, Consulta(modstrcnnBDOpe, "SELECT OpeCli_Ciu FROM OpeCli WHERE OpeCli_Cve = @p0", m))
        ' A second add with the same key but a different name is rejected on the key field, and
        ' the stored name stays "CLIENTE " plus the mark.
        Dim tmr2 = AlAbrir(Of frmPre_AltaClientes)(
            Sub(f)
                f.txtCampos(0).Text = m
                f.txtCampos(1).Text = "OTRO"
                f.btnGrabar.PerformClick()
                strError = f.ErrorProv.GetError(f.txtCampos(0))
            End Sub)
        Dim frm2 As New frmPre_AltaClientes
        frm2.ShowDialog()
        Termina(tmr2)
        Assert.Equal("Ya existe la clave", strError)
        Assert.Equal("CLIENTE " & m, Consulta(modstrcnnBDOpe, "SELECT OpeCli_Nom FROM OpeCli WHERE OpeCli_Cve = @p0", m))
    End Sub

    <Fact>
    Public Sub ManParametros_CambiaElPeriodoDeTrabajo()
        Dim tmr = AlAbrir(Of frmPre_ManParametros)(
            Sub(f)
                ' Year 2024 with month index 1 gives "02"; since 2024 is a leap year, the last day
                ' set in modDia is "29".
                f.nudAno.Value = 2024
                f.cmbMes.SelectedIndex = 1
                f.btnAceptar.PerformClick()
            End Sub)
        Dim frm As New frmPre_ManParametros
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("2024", modAno)
        Assert.Equal("02", modMesOpe)
        Assert.Equal("29", modDia)
        Assert.Equal("FEBRERO", modNomMes)
    End Sub

    <Fact>
    Public Sub ConsultarPresupuestos_FiltraMuestraLineasYDevuelveLaClave()
        ' m has six digits from 100000 to 899999. For m = "123456" the quote keys are "2026123456"
        ' and "2026123457", and the customer key is "23456".
        Dim m As String = CStr(New Random().Next(100000, 899999))
        Dim strClave As String = "2026" & m, strClave2 As String = "2026" & CStr(CInt(m) + 1)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", m.Substring(1))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeMpr WHERE OpeMpr_Cve IN (@p0, @p1)", strClave, strClave2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpePre WHERE OpePre_Cve IN (@p0, @p1)", strClave, strClave2)
        ' INSERT IGNORE keeps any city already stored under '001'.
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeCiu VALUES ('001', 'MONTERREY', 'NUEVO LEON')")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCli (OpeCli_Cve, OpeCli_Nom, OpeCli_Dom, OpeCli_Ciu) VALUES (@p0, @p1, 'CALLE 2', '001')", m.Substring(1), "CLIENTE " & m)
        ' Both quotes carry the same number m.Substring(1). The first is dated today with IVA 16,
        ' IVA table '1' and exchange 1; the second is dated yesterday with IVA 8, table '2' and
        ' exchange 20.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpePre (OpePre_Cve, OpePre_Num, OpePre_Fec, OpePre_Iva, OpePre_Sfa, OpePre_Tiv, OpePre_Tca) VALUES " &
                "(@p0, @p1, @p2, 16, '1', '1', 1), (@p3, @p1, @p4, 8, '1', '2', 20)", strClave, m.Substring(1), Today, strClave2, Today.AddDays(-1))
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeMpr (OpeMpr_Cve, OpeMpr_Ins, OpeMpr_Can, OpeMpr_Uni, OpeMpr_Sur, OpeMpr_Txt) VALUES " &
                "(@p0, '400001', 2, 25, 0, 'UNO'), (@p0, '400002', 1, 50, 0, 'DOS'), (@p1, '400001', 2, 25, 0, 'UNO')", strClave, strClave2)
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_ConsultarPresupuestos)(
            Sub(f)
                ' Starting the range at yesterday keeps both quotes in range, and the number
                ' filter m leaves only the first quote, with 2 lines.
                f.chkFac.Checked = True
                f.dtpFechaIni.Value = Today.AddDays(-1)
                f.txtFactura.Text = m
                ClicFila(f.grdDoc, 0)
                strRes = String.Join("|", f.lblDoc.Text, f.lblReg.Text, f.txtIva.Text, f.lblTot.Text, f.txtFac.Text)
                ' A name that matches nothing comes first, so the grid must recover from an empty
                ' result before row 1, the second quote, is clicked.
                f.txtNombre.Text = "NADIE " & m
                f.txtFactura.Text = ""
                f.txtNombre.Text = "CLIENTE " & m
                ClicFila(f.grdDoc, 1)
                ' txtFac shows the quote key without its four-character "2026" prefix, so here it
                ' reads m + 1.
                strRes &= "|" & String.Join("|", f.lblDoc.Text, f.lblReg.Text, f.txtFac.Text, f.txtPrv.Text, f.lblPrv.Text, f.lblDom.Text, f.lblCiu.Text, _
                    f.dtpFec.Text, f.txtTabIva.Text, f.txtTca.Text, f.txtIva.Text, f.lblTot.Text)
                ' Toolbar button 2 returns the clicked quote's key in modClave.
                Pulsa(f.tbaPrincipal, 2)
            End Sub)
        Dim frm As New frmPre_ConsultarPresupuestos
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal(String.Join("|", "1", "2", "16.00", "116.00", m, "2", "1", CStr(CInt(m) + 1), m.Substring(1), "CLIENTE " & m, "CALLE 2", "MONTERREY", _
            Today.AddDays(-1).ToShortDateString, "2", "20.0000", "8.00", "58.00"), strRes)
        Assert.Equal(strClave2, modClave)
    End Sub
End Class
