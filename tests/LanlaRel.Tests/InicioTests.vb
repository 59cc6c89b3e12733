Public Class InicioTests

    <Fact>
    Public Sub Inicio_LlenaValoresDeLaInstalacionYElPeriodo()
        Inicializa_Valores()
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modstrcnnBDOpe, modstrcnnBDOpe)
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modstrCnnBDSEG, modstrCnnBDSEG)
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.modVecFac, modVecFac)
        Assert.Equal("1", Mid(modOpciones, 78, 1))
        Assert.Equal(Today.Year.ToString, modAno)
        Assert.Equal(Today.Month.ToString("00"), modMesOpe)
        ' modDia is the last day of the working month: the quote screens build a date from it.
        Dim datUltimo As New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))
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
        frm.mnuSalir.PerformClick()
        Assert.True(frm.IsDisposed)
    End Sub
End Class

Public Class AltaInsumosTests

    <Fact>
    Public Sub AltaInsMp_AbreDesdeElMenuSinErrores()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim intTipos As Integer = -1
        Dim tmr = AlAbrir(Of frmPre_AltaInsMp)(Sub(f) intTipos = f.cmbTip.Items.Count)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.True(intTipos >= 5)
    End Sub
End Class
