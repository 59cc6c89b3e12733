''' <summary>The item catalogue's other jobs, each from the main menu or as its callers open it.</summary>
Partial Public Class AltaInsumosTests

    ''' <summary>Frees an item key: the item and its rows per store.</summary>
    Private Sub Libera(ByVal strIns As String)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Cve = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIfi WHERE OpeIfi_Ins = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCif WHERE OpeCif_Ins = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeIva VALUES ('1', 16, 'GENERAL')")
    End Sub

    ''' <summary>The fields a save asks for.</summary>
    Private Sub Datos(ByVal f As frmPre_AltaInsMp, ByVal strDes As String)
        f.txtDes.Text = strDes
        f.txtUco.Text = "PZA"
        f.txtIva.Text = "1"
        f.cmbTip.SelectedIndex = 1
    End Sub

    Private Function Campo(ByVal strCampo As String, ByVal strIns As String) As String
        Return Convert.ToString(Consulta(modstrcnnBDOpe, "SELECT " & strCampo & " FROM OpeIns WHERE OpeIns_Cve = @p0", strIns))
    End Function

    Private Sub Abre(ByVal tmr As Timer)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuInsumos.PerformClick()
        Termina(tmr)
    End Sub

    <Fact>
    Public Sub AltaInsMp_ClavePorUpcSku()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Dim strUpc1 As String = "750" & CStr(New Random().Next(100000, 999999)) & "1"
        Dim strUpc2 As String = "750" & CStr(New Random().Next(100000, 999999)) & "2"
        Libera(strIns)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Upc IN (@p0, @p1)", strUpc1, strUpc2)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Upc) VALUES (@p0, @p1, 'PZA', '1', @p2)", strIns, "GOMA " & m, strUpc1)
        Dim intLibre As Integer = 1
        While CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Cve = @p0", "0" & intLibre.ToString("00000"))) > 0
            intLibre += 1
        End While
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                ' The shipped options open the screen by UPC/SKU.
                strRes = f.rad2.Checked & "|"
                f.txtUpc.Text = strUpc1
                Tecla(f.txtUpc, Keys.Enter)
                strRes &= f.txtTip.Text & f.txtIns.Text & "|" & f.txtDes.Text
                Pulsa(f.tbaPrincipal, 10)
                f.txtUpc.Text = strUpc2
                Tecla(f.txtUpc, Keys.Enter)
                strRes &= "|" & f.txtTip.Text & f.txtIns.Text & "|" & f.txtDes.Text
                Datos(f, "LAPIZ " & m)
                Pulsa(f.tbaPrincipal, 8)
            End Sub))
        Dim strNueva As String = "0" & intLibre.ToString("00000")
        Dim strGrabado As String = Campo("CONCAT(OpeIns_Des, '|', OpeIns_Upc)", strNueva)
        Libera(strNueva)
        Assert.Equal("True|" & strIns & "|GOMA " & m & "|" & strNueva & "|", strRes)
        Assert.Equal("LAPIZ " & m & "|" & strUpc2, strGrabado)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_Upc = NULL WHERE OpeIns_Cve = @p0", strIns)
    End Sub

    <Fact>
    Public Sub AltaInsMp_SeleccionesDeCentrosDeCosto()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Tip, OpeIns_Sel) VALUES (@p0, @p1, 'PZA', '1', '1', @p2)", strIns, "CINTA " & m, StrDup(100, "0"))
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeSel WHERE OpeSel_Clave IN ('004', '009')")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeSel VALUES ('004', @p0)", "TALLER " & m)
        Dim tmrAlta = AlAbrir(Of frmPre_AltaSel2)(
            Sub(a)
                a.txtCampos(0).Text = "009"
                a.txtCampos(1).Text = "OFICINA " & m
                a.btnGrabar.PerformClick()
            End Sub)
        Dim strDialogo As String = ""
        Dim tmrAsig = AlAbrir(Of frmPre_AsignarSel)(
            Sub(a)
                strDialogo = a.lblIns.Text
                For i As Integer = 0 To a.clbSel.Items.Count - 1
                    If a.clbSel.Items(i).ToString.StartsWith("009") Then a.clbSel.SetItemChecked(i, True)
                Next
                a.btnGrabar.PerformClick()
            End Sub)
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                strRes = f.CheckBox4.Enabled & "|" & f.CheckBox9.Enabled
                f.mnuAltSel.PerformClick()
                strRes &= "|" & f.CheckBox9.Enabled
                Pulsa(f.tbaPrincipal, 18)
                strRes &= "|" & f.CheckBox4.Checked & "|" & f.CheckBox9.Checked
                ' A double click on a row of the grid checks the box of its number.
                Dim dav As DataView = CType(f.grdSel.DataSource, DataView)
                For i As Integer = 0 To dav.Count - 1
                    If dav(i)("aCve").ToString = "004" Then f.grdSel.CurrentRowIndex = i
                Next
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.grdSel, New Object() {EventArgs.Empty})
                strRes &= "|" & f.CheckBox4.Checked
                Pulsa(f.tbaPrincipal, 8)
            End Sub))
        Termina(tmrAlta) : Termina(tmrAsig)
        Assert.Equal("True|False|True|False|True|True", strRes)
        Assert.Equal(strIns & "  CINTA " & m, strDialogo)
        Assert.Equal("0001000010", Campo("LEFT(OpeIns_Sel, 10)", strIns))
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub AltaInsMp_ImagenDeLaCarpetaDeInsumosYSuVistaAmpliada()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Dim strImg As String = "ins" & strIns & ".jpg"
        IO.Directory.CreateDirectory(modPathInsumos)
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(IO.Path.Combine(modPathInsumos, strImg), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Dim strRes As String = ""
        Dim tmrMax = AlAbrir(Of frmPre_MaxImg)(Sub(x) strRes &= "|" & x.Text & "|" & x.picImagen.Image.Width)
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Datos(f, "PINZA " & strIns)
                f.cmbIns.SelectedItem = strImg
                strRes = CStr(f.picIns.Image.Width)
                Clic(f.picIns)
                Pulsa(f.tbaPrincipal, 8)
                Clave(f, strIns)
                strRes &= "|" & f.cmbIns.Text & "|" & (f.picIns.Image IsNot Nothing)
                Pulsa(f.tbaPrincipal, 20)
                strRes &= "|" & (f.picIns.Image Is Nothing)
            End Sub))
        Termina(tmrMax)
        IO.File.Delete(IO.Path.Combine(modPathInsumos, strImg))
        Assert.Equal("40|Imagen - " & strImg & "|40|" & strImg & "|True|True", strRes)
        Assert.Equal(strImg, Campo("OpeIns_Img", strIns))
    End Sub

    <Fact>
    Public Sub AltaInsMp_TomarFotosIniciaElProgramaDeLaCamara()
        Inicializa_Valores()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Dim strLog As String = IO.Path.Combine(Global.LanlaRel.My.MySettings.Default.strPathDocs, "SieWcm.log")
        If IO.File.Exists(strLog) Then IO.File.Delete(strLog)
        Environment.SetEnvironmentVariable("processor_architecture", Nothing)
        Environment.SetEnvironmentVariable("programfiles", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/ProgramFiles")))
        Mensajes.Clear()
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Pulsa(f.tbaPrincipal, 22)
            End Sub))
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Contains("Tip.Dat=00", IO.File.ReadAllText(strLog))
        ' Where the program is missing, the code says so.
        Environment.SetEnvironmentVariable("programfiles", IO.Path.GetTempPath())
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Pulsa(f.tbaPrincipal, 22)
            End Sub))
        Assert.Contains("Aplicación no instalada", String.Join(";", Mensajes))
    End Sub
End Class
