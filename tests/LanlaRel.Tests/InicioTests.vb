''' <summary>
''' Checks the values set at startup and the item screen frmPre_AltaInsMp. Inicializa_Valores fills
''' the shared connection strings, option string and working period from settings and today's date,
''' and the main menu shows the month and closes for good. The item screen, opened from the menu or
''' directly, saves, edits and deletes an item and fills its fields from lookup and add dialogs.
''' Tests that drive dialogs register their callbacks before the form opens and end them afterward.
''' Shared fields they change, such as Respuesta, are put back afterward.
''' </summary>
Public Class InicioTests

    <Fact>
    Public Sub Inicio_LlenaValoresDeLaInstalacionYElPeriodo()
        Inicializa_Valores()
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modstrcnnBDOpe, modstrcnnBDOpe)
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modstrCnnBDSEG, modstrCnnBDSEG)
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modVecFac, modVecFac)
        ' Character 78 of the shared modOpciones string must be "1" after startup.
        Assert.Equal("1", Mid(modOpciones, 78, 1))
        Assert.StartsWith("http://127.0.0.1/", modPathUrl)
        Assert.Equal(Today.Year.ToString, modAno)
        Assert.Equal(Today.Month.ToString("00"), modMesOpe)
        ' modDia is the last day of the working month: the quote screens build a date from it.
        Dim datUltimo As New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))
        ' Adding one day to the last day of the month lands on day 1 of the next month, and
        ' stepping back a month returns to the working month. For February 2024, 29 February + 1
        ' day = 1 March, and 1 March − 1 month = February.
        Assert.Equal(Today.Month, datUltimo.AddDays(1).AddMonths(-1).Month)
        Assert.Equal(1, datUltimo.AddDays(1).Day)
        Assert.False(String.IsNullOrEmpty(modNomMes))
    End Sub

    <Fact>
    Public Sub MenuPrincipal_AbreYCierra()
        Inicializa_Valores()
        Dim frm As New frmPre_MenuPrincipal
        frm.Show()
        Assert.Contains(modNomMes, frm.Text)
        ' The menu was shown without ShowDialog, so closing it through mnuSalir disposes it.
        frm.mnuSalir.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class

Public Class AltaInsumosTests

    <Fact>
    Public Sub AltaInsMp_AbreDesdeElMenuSinErrores()
        Inicializa_Valores()
        ' Mensajes is cleared first, so the empty-array assert sees only messages raised while the
        ' screen opened.
        Mensajes.Clear()
        Dim intTipos As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_AltaInsMp)(Sub(f) intTipos = f.cmbTip.Items.Count)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.True(intTipos >= 5)
    End Sub

    ''' <summary>Types the item key in mode "by item code" (rad1).</summary>
    Private Sub Clave(ByVal f As frmPre_AltaInsMp, ByVal strIns As String)
        ' rad1 is checked before the key is typed. The first character goes to txtTip and the rest
        ' to txtIns, so "112345" becomes type "1" and number "12345".
        f.rad1.Checked = True
        f.txtTip.Text = strIns.Substring(0, 1)
        f.txtIns.Text = strIns.Substring(1)
    End Sub

    <Fact>
    Public Sub AltaInsMp_GrabaCambiaYBorraUnInsumo()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Dim tmr = AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                f.txtDes.Text = "ARANDELA " & strIns
                f.txtUco.Text = "PZA"
                f.txtIva.Text = "1"
                f.cmbTip.SelectedIndex = 1
                f.txtPco.Text = "3.5"
                ' Toolbar button 8 saves. A new item also gets 100 rows in each of OpeIfi and
                ' OpeCif, as the asserts below check.
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr)
        Assert.Equal("ARANDELA " & strIns, Consulta(modstrcnnBDOpe, "SELECT OpeIns_Des FROM OpeIns WHERE OpeIns_Cve = @p0", strIns))
        Assert.Equal(100, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIfi WHERE OpeIfi_Ins = @p0", strIns)))
        Assert.Equal(100, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeCif WHERE OpeCif_Ins = @p0", strIns)))
        Dim strDes As String = ""
        Dim tmr2 = AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                ' Typing the key of a saved item loads its description, which is read here before
                ' it is overwritten.
                strDes = f.txtDes.Text
                f.txtDes.Text = "ARANDELA PLANA " & strIns
                Pulsa(f.tbaPrincipal, 8)
            End Sub)
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr2)
        Assert.Equal("ARANDELA " & strIns, strDes)
        Assert.Equal("ARANDELA PLANA " & strIns, Consulta(modstrcnnBDOpe, "SELECT OpeIns_Des FROM OpeIns WHERE OpeIns_Cve = @p0", strIns))
        ' Respuesta is set to Yes only around the delete on button 12, then put back to None so
        ' later tests start from it.
        Respuesta = DialogResult.Yes
        Dim tmr3 = AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Pulsa(f.tbaPrincipal, 12)
            End Sub)
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr3)
        Respuesta = DialogResult.None
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Cve = @p0", strIns)))
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIfi WHERE OpeIfi_Ins = @p0", strIns)))
        ' Exactly one audit row of type 'A' mentions the key.
        Assert.Equal(1, CInt(Consulta(modstrCnnBDSEG, "SELECT COUNT(*) FROM SegBit WHERE SegBit_Tip = 'A' AND SegBit_Act LIKE @p0", "%" & strIns & "%")))
    End Sub

    <Fact>
    Public Sub AltaInsMp_SiguienteNumeroConsultasCancelarYDescripcionVacia()
        Inicializa_Valores()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Cve = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva) VALUES (@p0, @p1, 'PZA', '1')", strIns, "BROCA " & strIns)
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeIva VALUES ('1', 16, 'GENERAL')")
        Dim intLibre As Integer = 1
        ' Finds the lowest unused number among type-3 keys, in five digits: if 300001 and 300002
        ' exist, intLibre ends at 3, and mnuAsigIns must propose "00003".
        While CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Cve = @p0", "3" & intLibre.ToString("00000"))) > 0
            intLibre += 1
        End While
        Dim strRes As String = ""
        Dim strError As String = ""
        ' These lookups open from menu items inside the screen, so the choices are registered by
        ' description before the screen is shown.
        Dim tmrIns = AlElegir(Of frmPre_ConsultaInsumos)("BROCA " & strIns)
        Dim tmrIva = AlElegir(Of frmPre_consultarIvas)("GENERAL")
        Dim tmr = AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                f.rad1.Checked = True
                f.txtTip.Text = "3"
                f.mnuAsigIns.PerformClick()
                ' The first part of strRes is the number that mnuAsigIns proposed for type "3".
                strRes = f.txtIns.Text
                f.txtTip.Text = "1"
                f.txtIns.Text = ""
                f.mnuConIns.PerformClick()
                ' Choosing from the item lookup fills type, number and description.
                strRes &= "|" & f.txtTip.Text & f.txtIns.Text & "|" & f.txtDes.Text
                f.mnuConIva.PerformClick()
                strRes &= "|" & f.txtIva.Text & "|" & f.lblIva.Text
                ' Saving with an empty description must set an error on txtDes and leave the
                ' stored one unchanged. Button 10 then clears txtDes, so the last part of strRes
                ' is empty.
                f.txtDes.Text = ""
                Pulsa(f.tbaPrincipal, 8)
                strError = f.ErrorProv.GetError(f.txtDes)
                Pulsa(f.tbaPrincipal, 10)
                strRes &= "|" & f.txtDes.Text
            End Sub)
        Dim frm As New frmPre_AltaInsMp
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrIns) : Termina(tmrIva)
        Assert.Equal(intLibre.ToString("00000") & "|" & strIns & "|BROCA " & strIns & "|1|16.00|", strRes)
        Assert.NotEqual("", strError)
        Assert.Equal("BROCA " & strIns, Consulta(modstrcnnBDOpe, "SELECT OpeIns_Des FROM OpeIns WHERE OpeIns_Cve = @p0", strIns))
    End Sub

    <Fact>
    Public Sub AltaInsMp_GrupoGruposDePolizaYTablaIesp()
        Inicializa_Valores()
        Dim m As String = Marca()
        Dim strGpo As String = CStr(New Random().Next(100, 999))
        ' The random group key is removed from all three tables, so the inserts and the group add
        ' start clean.
        For Each strTabla In {"OpeGpo", "OpeAci", "OpeAcc"}
            Ejecuta(modstrcnnBDOpe, "DELETE FROM " & strTabla & " WHERE " & strTabla & "_Clave = @p0", strGpo)
        Next
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIesp WHERE OpeIesp_Cve = @p0", m.Substring(0, 2))
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeAci VALUES (@p0, @p1)", strGpo, "INGRESOS " & m)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeAcc VALUES (@p0, @p1)", strGpo, "COMPRAS " & m)
        Dim strRes As String = ""
        Dim tmrAlta = AlAbrir(Of frmPre_AltaGrupos)(
            Sub(a)
                a.txtCampos(0).Text = strGpo
                a.txtCampos(1).Text = "GRUPO " & m
                a.btnGrabar.PerformClick()
            End Sub)
        Dim tmrAltIesp = AlAbrir(Of frmPre_AltIesp)(
            Sub(a)
                a.txtCampos(0).Text = m.Substring(0, 2)
                a.txtCampos(1).Text = "8"
                a.txtCampos(2).Text = "IEPS " & m
                a.btnGrabar.PerformClick()
            End Sub)
        Dim tmrGpo = AlElegir(Of frmPre_ConsultaGrupos)("GRUPO " & m)
        Dim tmrIesp = AlElegir(Of frmPre_ConsultarIesp)("IEPS " & m)
        Dim tmr = AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                f.rad1.Checked = True
                f.txtTip.Text = "1"
                f.txtIns.Text = CStr(New Random().Next(10000, 99999))
                ' These two menu items open the add dialogs, whose callbacks create the group and
                ' the IEPS row that the lookups then pick.
                f.mnuAltGpo.PerformClick()
                f.AltaDeTablaDeIespToolStripMenuItem.PerformClick()
                f.cmnuGpo.PerformClick()
                strRes = f.txtGpo.Text & "|" & f.lblGpo.Text
                f.ConsultarTablaDeIespToolStripMenuItem.PerformClick()
                strRes &= "|" & f.txtIesp.Text
                ' frmPre_ConsultaSelecciones opens twice, so each choice is registered just before
                ' its menu click and ended just after, keeping the two picks apart.
                Dim tmrIng = AlElegir(Of frmPre_ConsultaSelecciones)("INGRESOS " & m)
                f.mnuGpoPolIng.PerformClick()
                Termina(tmrIng)
                Dim tmrCom = AlElegir(Of frmPre_ConsultaSelecciones)("COMPRAS " & m)
                f.mnuGpoPolCom.PerformClick()
                Termina(tmrCom)
                strRes &= "|" & f.txtGpoIng.Text & "|" & f.lblGpoIng.Text & "|" & f.txtGpoCom.Text
            End Sub)
        Dim frm As New frmPre_AltaInsMp
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrAlta) : Termina(tmrAltIesp) : Termina(tmrGpo) : Termina(tmrIesp)
        ' Both the income and the purchase fields get strGpo, the key under which OpeAci and
        ' OpeAcc rows were inserted.
        Assert.Equal(strGpo & "|GRUPO " & m & "|" & m.Substring(0, 2) & "|" & strGpo & "|INGRESOS " & m & "|" & strGpo, strRes)
    End Sub
End Class
