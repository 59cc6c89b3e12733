''' <summary>The item catalogue's other jobs, each from the main menu or as its callers open it.</summary>
Partial Public Class AltaInsumosTests

    ''' <summary>Frees an item key: the item and its rows per store.</summary>
    Private Sub Libera(ByVal strIns As String)
        ' Each delete matches by the same key and simply removes nothing when the key is unused,
        ' so a randomly drawn key always starts out free.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Cve = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIfi WHERE OpeIfi_Ins = @p0", strIns)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCif WHERE OpeCif_Ins = @p0", strIns)
        ' INSERT IGNORE leaves an existing row with key '1' as it is and adds one otherwise, so
        ' the IVA code '1' that Datos and the test inserts use is present either way.
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeIva VALUES ('1', 16, 'GENERAL')")
    End Sub

    ''' <summary>The fields a save asks for.</summary>
    Private Sub Datos(ByVal f As frmPre_AltaInsMp, ByVal strDes As String)
        ' The description carries the per-run mark or key, so later reads by key find this run's
        ' row.
        f.txtDes.Text = strDes
        f.txtUco.Text = "PZA"
        f.txtIva.Text = "1"
        f.cmbTip.SelectedIndex = 1
    End Sub

    ''' <summary>
    ''' strCampo is pasted into the SELECT text, so callers can pass a CONCAT of several columns and
    ''' check them in one assertion; Convert.ToString gives an empty string for a Nothing or DBNull
    ''' result.
    ''' </summary>
    Private Function Campo(ByVal strCampo As String, ByVal strIns As String) As String
        Return Convert.ToString(Consulta(modstrcnnBDOpe, "SELECT " & strCampo & " FROM OpeIns WHERE OpeIns_Cve = @p0", strIns))
    End Function

    ''' <summary>A small picture in the items' pictures folder.</summary>
    Private Sub CreaImagen(ByVal strImg As String)
        ' CreateDirectory does nothing when the folder already exists. The bitmap's width, 40, is
        ' the number the image test reads back from both picture boxes.
        IO.Directory.CreateDirectory(modPathInsumos)
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(IO.Path.Combine(modPathInsumos, strImg), Drawing.Imaging.ImageFormat.Jpeg)
        End Using
    End Sub

    ''' <summary>
    ''' The checks run in the callback registered with AlAbrir before this call, and the timer it
    ''' returned is handed to Termina after the menu click.
    ''' </summary>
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
        ' Keys are "1" plus five random digits: 48213 gives "148213". The expected result joins
        ' txtTip and txtIns back into this same text.
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        ' UPCs are 750, six random digits and a final 1 or 2, so the two codes never equal each
        ' other.
        Dim strUpc1 As String = "750" & CStr(New Random().Next(100000, 999999)) & "1"
        Dim strUpc2 As String = "750" & CStr(New Random().Next(100000, 999999)) & "2"
        Libera(strIns)
        ' Removes earlier rows holding either UPC, so the lookups below can only match this run's
        ' rows.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Upc IN (@p0, @p1)", strUpc1, strUpc2)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Upc) VALUES (@p0, @p1, 'PZA', '1', @p2)", strIns, "GOMA " & m, strUpc1)
        Dim intLibre As Integer = 1
        ' Finds the lowest free key of the form "0" plus five digits, trying 000001, 000002 and so
        ' on. ToString("00000") pads, so intLibre 7 gives "000007". The expected result needs the
        ' form to hand out this same key for an unknown UPC.
        While CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpeIns WHERE OpeIns_Cve = @p0", "0" & intLibre.ToString("00000"))) > 0
            intLibre += 1
        End While
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                ' The shipped options open the screen by UPC/SKU.
                strRes = f.rad2.Checked & "|"
                f.txtUpc.Text = strUpc1
                ' Enter on the known UPC loads the GOMA row: its key and description form the
                ' second and third parts of the result.
                Tecla(f.txtUpc, Keys.Enter)
                strRes &= f.txtTip.Text & f.txtIns.Text & "|" & f.txtDes.Text
                Pulsa(f.tbaPrincipal, 10)
                f.txtUpc.Text = strUpc2
                Tecla(f.txtUpc, Keys.Enter)
                ' The unknown UPC yields the free key from the loop with an empty description,
                ' which is why the expected text ends in "|".
                strRes &= "|" & f.txtTip.Text & f.txtIns.Text & "|" & f.txtDes.Text
                Datos(f, "LAPIZ " & m)
                Pulsa(f.tbaPrincipal, 8)
            End Sub))
        Dim strNueva As String = "0" & intLibre.ToString("00000")
        ' Libera removes the new row before the asserts run, so it is gone whatever they find.
        Dim strGrabado As String = Campo("CONCAT(OpeIns_Des, '|', OpeIns_Upc)", strNueva)
        Libera(strNueva)
        Assert.Equal("True|" & strIns & "|GOMA " & m & "|" & strNueva & "|", strRes)
        Assert.Equal("LAPIZ " & m & "|" & strUpc2, strGrabado)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        ' Clears the UPC on the GOMA row, so that row no longer matches strUpc1 in later lookups.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_Upc = NULL WHERE OpeIns_Cve = @p0", strIns)
    End Sub

    <Fact>
    Public Sub AltaInsMp_SeleccionesDeCentrosDeCosto()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        ' OpeIns_Sel starts as 100 zeros, one character per selection number.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Tip, OpeIns_Sel) VALUES (@p0, @p1, 'PZA', '1', '1', @p2)", strIns, "CINTA " & m, StrDup(100, "0"))
        ' Only 004 is added back, so CheckBox4 starts enabled and CheckBox9 disabled until 009 is
        ' created through frmPre_AltaSel2.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeSel WHERE OpeSel_Clave IN ('004', '009')")
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeSel VALUES ('004', @p0)", "TALLER " & m)
        Dim tmrAlta = AlAbrir(Of frmPre_AltaSel2)(
            Sub(a)
                ' Fills the number and name of the new selection in the screen that mnuAltSel
                ' opens, then presses btnGrabar.
                a.txtCampos(0).Text = "009"
                a.txtCampos(1).Text = "OFICINA " & m
                a.btnGrabar.PerformClick()
            End Sub)
        Dim strDialogo As String = ""
        Dim tmrAsig = AlAbrir(Of frmPre_AsignarSel)(
            Sub(a)
                ' The label shows the key, two spaces and the description, as the second assertion
                ' expects.
                strDialogo = a.lblIns.Text
                For i As Integer = 0 To a.clbSel.Items.Count - 1
                    ' Only the entry beginning with 009 is checked. 004 stays unchecked here, so
                    ' only the grid double click can set CheckBox4.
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
                ' The dialog reached from index 18 checks 009. Afterwards CheckBox9 is checked and
                ' CheckBox4 is not: the fourth and fifth values are False and True.
                Pulsa(f.tbaPrincipal, 18)
                strRes &= "|" & f.CheckBox4.Checked & "|" & f.CheckBox9.Checked
                ' A double click on a row of the grid checks the box of its number.
                Dim dav As DataView = CType(f.grdSel.DataSource, DataView)
                For i As Integer = 0 To dav.Count - 1
                    ' Puts the grid's current row on the 004 entry of its DataView, the row the
                    ' double click then acts on.
                    If dav(i)("aCve").ToString = "004" Then f.grdSel.CurrentRowIndex = i
                Next
                ' OnDoubleClick is protected on Control, so it is invoked through reflection to
                ' raise the grid's DoubleClick without a mouse.
                GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.grdSel, New Object() {EventArgs.Empty})
                strRes &= "|" & f.CheckBox4.Checked
                Pulsa(f.tbaPrincipal, 8)
            End Sub))
        ' Both dialog watchers are ended only after the catalogue screen has run, since their
        ' screens open from within its callback.
        Termina(tmrAlta) : Termina(tmrAsig)
        Assert.Equal("True|False|True|False|True|True", strRes)
        Assert.Equal(strIns & "  CINTA " & m, strDialogo)
        ' "0001000010" has 1 at characters 4 and 9, one for each selection number. This shows that
        ' both ways of checking reached the saved flags.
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
        CreaImagen(strImg)
        Dim strRes As String = ""
        ' This callback appends to the width already written inside the catalogue callback,
        ' because the Clic on picIns comes after that assignment.
        Dim tmrMax = AlAbrir(Of frmPre_MaxImg)(Sub(x) strRes &= "|" & x.Text & "|" & x.picImagen.Image.Width)
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Datos(f, "PINZA " & strIns)
                ' Choosing the file name in cmbIns loads it into picIns, giving the first value,
                ' 40.
                f.cmbIns.SelectedItem = strImg
                strRes = CStr(f.picIns.Image.Width)
                Clic(f.picIns)
                Pulsa(f.tbaPrincipal, 8)
                ' After the press at index 8, reloading the key brings back the name and the
                ' picture from OpeIns_Img.
                Clave(f, strIns)
                strRes &= "|" & f.cmbIns.Text & "|" & (f.picIns.Image IsNot Nothing)
                ' After index 20 the picture box is expected to be empty, yet OpeIns_Img still
                ' holds the name, as the last assertion checks.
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
        ' Deleting the log first means the Contains check below reads only what this run wrote.
        If IO.File.Exists(strLog) Then IO.File.Delete(strLog)
        ' Both variables are process-wide. processor_architecture is cleared, and programfiles
        ' points at stubs/ProgramFiles, reached by going up five folders from the test binaries,
        ' where the camera program is expected.
        Environment.SetEnvironmentVariable("processor_architecture", Nothing)
        Environment.SetEnvironmentVariable("programfiles", IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/ProgramFiles")))
        Dim strImg As String = "foto" & strIns & ".jpg"
        CreaImagen(strImg)
        Mensajes.Clear()
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                f.cmbIns.SelectedItem = strImg
                ' The press at index 22 must leave the chosen picture shown and write Tip.Dat=00
                ' to the log checked below.
                Pulsa(f.tbaPrincipal, 22)
                ' The picture shown stays picked after the list of pictures is read again.
                strRes = f.cmbIns.Text & "|" & (f.picIns.Image IsNot Nothing)
            End Sub))
        IO.File.Delete(IO.Path.Combine(modPathInsumos, strImg))
        Assert.Equal(strImg & "|True", strRes)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Contains("Tip.Dat=00", IO.File.ReadAllText(strLog))
        ' Where the program is missing, the code says so.
        Environment.SetEnvironmentVariable("programfiles", IO.Path.GetTempPath())
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Pulsa(f.tbaPrincipal, 22)
            End Sub))
        ' The messages are joined because only the presence of the not-installed text is required.
        Assert.Contains("Aplicación no instalada", String.Join(";", Mensajes))
    End Sub

    <Fact>
    Public Sub AltaInsMp_PreciosEnDolaresPorcentajeYSinIva()
        Inicializa_Valores()
        Mensajes.Clear()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                ' modTca drives the dollar conversion: 10 dollars at 20 gives the cost 200.0000,
                ' and the dollar amount 10.0000 is stored in OpeIns_Cd0.
                modTca = 20
                Clave(f, strIns)
                Datos(f, "SIERRA " & strIns)
                ' A cost in dollars becomes pesos at the exchange rate.
                f.chkDls.Checked = True
                f.txtPco.Text = "10"
                ' Setting Text from code resets Modified to false, so it is set by hand to make
                ' the box look typed into.
                f.txtPco.Modified = True
                Tecla(f.txtPco, Keys.Enter)
                ' Enter again on the cost, now in pesos, keeps it.
                Tecla(f.txtPco, Keys.Enter)
                f.chkDls.Checked = False
                ' Cost 200 at 50 percent gives the sale price 400, and at 40 percent the resale price 500.
                f.txtPorVta.Text = "50"
                ' Both expected prices fit price = cost × 100 / percent: 200 × 100 / 50 = 400 and
                ' 200 × 100 / 40 = 500. The 50 percent is also stored in OpeIns_Pov.
                Sale(f.txtPorVta)
                f.txtPorRev.Text = "40"
                Sale(f.txtPorRev)
                ' A price with IVA loses it: 116 becomes 100.
                f.chkIva.Checked = True
                f.txtPreEsp.Text = "116"
                f.txtPreEsp.Modified = True
                ' lblPreEspIva keeps the 116.00 that includes IVA, while OpeIns_Pes stores
                ' 100.0000 without it.
                Sale(f.txtPreEsp)
                ' Leaving a price box again, with nothing typed, keeps its price.
                Sale(f.txtPreVta)
                Sale(f.txtPreEsp)
                strRes = f.txtPco.Text & "|" & f.txtPreVta.Text & "|" & f.lblPorVta.Text & "|" & f.txtPreRev.Text & "|" & f.txtPreEsp.Text & "|" & f.lblPreEspIva.Text
                ' After the press at index 8 the key is loaded again, and the three prices must
                ' come back unchanged from OpeIns.
                Pulsa(f.tbaPrincipal, 8)
                Clave(f, strIns)
                strRes &= "|" & f.txtPreVta.Text & "|" & f.txtPreRev.Text & "|" & f.txtPreEsp.Text
            End Sub))
        Assert.Equal("200.0000|400.00|50.0|500.00|100.00|116.00|400.00|500.00|100.00", strRes)
        Assert.Equal("200.0000|10.0000|400.0000|500.0000|100.0000|50.0000", Campo("CONCAT(OpeIns_Pco, '|', OpeIns_Cd0, '|', OpeIns_Pve, '|', OpeIns_Pre, '|', OpeIns_Pes, '|', OpeIns_Pov)", strIns))
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub AltaInsMp_BuscadorYTutorialSeAbrenConElAbridorDelEscritorio()
        Inicializa_Valores()
        Mensajes.Clear()
        ' Returns the log path from which Abiertos below reads the four opened addresses.
        Dim strLog As String = NavegadorDePrueba()
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                ' Between them, these two toolbar presses and two menu clicks are expected to open
                ' modPathUrl twice and the tutorial address twice.
                Pulsa(f.tbaPrincipal, 30)
                Pulsa(f.tbaPrincipal, 32)
                f.BuscadorDeClavesYProductosToolStripMenuItem.PerformClick()
                f.TutorialToolStripMenuItem.PerformClick()
            End Sub))
        Dim strTutorial As String = "https://www.youtube.com/watch?v=fKTMmWWvD0A&feature=youtu.be"
        ' Each opener runs on its own, so the order of the lines is not fixed.
        Assert.Equal({modPathUrl, modPathUrl, strTutorial, strTutorial}.OrderBy(Function(x) x), Abiertos(strLog, 4).OrderBy(Function(x) x))
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    <Fact>
    Public Sub AltaInsMp_CuentasContablesDeComprasEIngresos()
        Inicializa_Valores()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        ' Account keys are a major code (6 plus three random digits) followed by four-digit levels
        ' separated by spaces, as the rows inserted below show.
        Dim strMay As String = "6" & CStr(New Random().Next(100, 999))
        Libera(strIns)
        ' LIKE with the trailing % clears the major account and every sub-account left by earlier
        ' runs.
        Ejecuta(modstrcnnBDCnt, "DELETE FROM CntCat WHERE CntCat_Clave LIKE @p0", strMay & "%")
        ' The chain runs major, sub, sub-sub, then detail 0002; only that last row has no rows
        ' beneath it.
        Ejecuta(modstrcnnBDCnt, "INSERT INTO CntCat VALUES (@p0, @p1), (@p2, 'SUB'), (@p3, 'SUBSUB'), (@p4, @p5)", strMay, "GASTOS " & m, strMay & " 0001", strMay & " 0001 0001", strMay & " 0001 0001 0002", "DETALLE " & m)
        Dim strCta As String = strMay & " 0001 0001 0002"
        Dim tmrCta = AlElegir(Of frmPre_CatCtaDesMay)("DETALLE " & m)
        Mensajes.Clear()
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Datos(f, "TALADRO " & strIns)
                f.txtCc1.Text = strMay
                f.txtCc2.Text = "0001"
                ' An account with sub-accounts is refused.
                Tecla(f.txtCc3, Keys.Enter)
                f.txtCc3.Text = "0001"
                f.txtCc4.Text = "2"
                ' "2" comes back as 0002, and the labels then hold the GASTOS, SUBSUB and DETALLE
                ' names.
                Tecla(f.txtCc4, Keys.Enter)
                strRes = f.lblMayor.Text & "|" & f.lblSub2.Text & "|" & f.lblSub3.Text
                f.mnuConCatCtaCntVta.PerformClick()
                ' The sales boxes, filled from the catalogue where the watcher picks DETALLE, hold
                ' the same key without spaces, which strCta.Replace matches.
                strRes &= "|" & f.txtCc1x.Text & f.txtcc2x.Text & f.txtcc3x.Text & f.txtcc4x.Text
                Pulsa(f.tbaPrincipal, 8)
                Clave(f, strIns)
                strRes &= "|" & f.txtCc4.Text & "|" & f.txtcc4x.Text
            End Sub))
        Termina(tmrCta)
        Assert.Equal("GASTOS " & m & "|SUBSUB|DETALLE " & m & "|" & strCta.Replace(" ", "") & "|0002|0002", strRes)
        ' Both accounts are stored with the spaces between levels, unlike the boxes.
        Assert.Equal(strCta & "|" & strCta, Campo("CONCAT(OpeIns_CtaCntCom, '|', OpeIns_CtaCntVta)", strIns))
        Assert.Single(Mensajes)
        Assert.StartsWith("Sólo se permiten movimientos a último nivel.", Mensajes(0))
    End Sub

    <Fact>
    Public Sub AltaInsMp_ImportaUpcsDeUnArchivo()
        Inicializa_Valores()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Dim strUpc As String = "780" & CStr(New Random().Next(100000, 999999))
        Libera(strIns)
        For Each strCve In New String() {"", "1", "2"}
            For Each strTabla In New String() {"OpeIfi", "OpeCif"}
                ' Suffix "" covers the existing item's UPC, and 1 and 2 the new ones. OpeIfi and
                ' OpeCif go first because their subquery finds keys through the OpeIns rows
                ' deleted next.
                Ejecuta(modstrcnnBDOpe, "DELETE FROM " & strTabla & " WHERE " & strTabla & "_Ins IN (SELECT OpeIns_Cve FROM OpeIns WHERE OpeIns_Upc = @p0)", strUpc & strCve)
            Next
            Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Upc = @p0", strUpc & strCve)
        Next
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Upc, OpeIns_Pve) VALUES (@p0, 'VIEJO', 'PZA', '1', @p1, 1)", strIns, strUpc)
        ' Unit H87 must exist for txtUniSat to accept it. Its description PIEZA then appears on
        ' every imported row.
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeUniSat VALUES ('H87', 'PIEZA')")
        Dim strArc As String = IO.Path.Combine(Global.LanlaRel.My.MySettings.Default.strPathDocs, "Inventarios", "upc" & m & ".csv")
        ' Prices in thousandths with IVA (16 %), which the shipped options take off.
        IO.File.WriteAllText(strArc, "UPC,CORTO,LARGO,PRECIO,IVA" & vbCrLf & strUpc & ",CORTO " & m & ",,116000,1" & vbCrLf &
                             strUpc & "1,LIMA,LIMA " & m & ",58000,1" & vbCrLf & strUpc & "2,CLAVO,,12500,1" & vbCrLf)
        Dim strDir As String = ""
        ' Polls every 50 ms for a visible form whose type is named DialogForm, the open dialog
        ' raised from the catalogue screen.
        Dim tmrArc As New Timer With {.Interval = 50}
        AddHandler tmrArc.Tick, Sub()
                                    For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If d.GetType().Name = "DialogForm" AndAlso d.Visible Then
                                            ' Stopping first means the dialog is filled only once,
                                            ' even if another tick arrives while PerformClick
                                            ' runs.
                                            tmrArc.Stop()
                                            Dim f = Application.OpenForms.OfType(Of frmPre_AltaInsMp).First()
                                            ' opfExplorador is private to the catalogue screen, so
                                            ' reflection fetches the dialog to record its
                                            ' InitialDirectory.
                                            Dim opf = CType(f.GetType().GetField("opfExplorador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), FileDialog)
                                            strDir = opf.InitialDirectory
                                            ' Types the file's name in the dialog and presses its Open button.
                                            Dim flags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                                            CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(opf), ComboBox).Text = strArc
                                            CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(opf), Button).PerformClick()
                                        End If
                                    Next
                                End Sub
        tmrArc.Start()
        Mensajes.Clear()
        ' Every confirmation during the import gets Yes. Resetting to None afterwards keeps later
        ' tests free of a preset answer.
        Respuesta = DialogResult.Yes
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                f.txtUniSat.Text = "H87"
                Pulsa(f.tbaPrincipal, 24)
            End Sub))
        Respuesta = DialogResult.None
        tmrArc.Stop()
        Assert.Equal(Global.LanlaRel.My.MySettings.Default.strPathDocs & "\Inventarios", strDir)
        Assert.True(Mensajes.Count = 2, String.Join(";", Mensajes))
        Assert.Contains("Total: 3 UPCs / SKUs", Mensajes(0))
        ' The existing UPC counts as the one modification; the other two are new.
        Assert.EndsWith("2  altas  y  1  modificaciones", Mensajes(1))
        Assert.False(IO.File.Exists(strArc))
        ' With LARGO empty, the short text becomes the description. 116000 thousandths is 116 with
        ' IVA, and 116 / 1.16 = 100.0000.
        Assert.Equal("CORTO " & m & "|100.0000|H87|PIEZA", Campo("CONCAT(OpeIns_Des, '|', OpeIns_Pve, '|', OpeIns_UniSat, '|', OpeIns_UniSatDes)", strIns))
        Dim strRes As String = ""
        For Each strCve In New String() {"1", "2"}
            strRes &= Convert.ToString(Consulta(modstrcnnBDOpe, "SELECT CONCAT(LEFT(OpeIns_Cve, 1), '|', OpeIns_Des, '|', OpeIns_Pve, '|', OpeIns_UniSatDes, '|', (SELECT COUNT(*) FROM OpeIfi WHERE OpeIfi_Ins = OpeIns_Cve), ';') FROM OpeIns WHERE OpeIns_Upc = @p0", strUpc & strCve))
        Next
        ' New keys begin with 0. LIMA takes its LARGO text and CLAVO its CORTO. 58 / 1.16 =
        ' 50.0000 and 12.5 / 1.16 = 10.7759 at four decimals, and each new item gets 100 OpeIfi
        ' rows.
        Assert.Equal("0|LIMA " & m & "|50.0000|PIEZA|100;0|CLAVO|10.7759|PIEZA|100;", strRes)
    End Sub

    <Fact>
    Public Sub AltaInsMp_ClavesSatDeProductoYUnidadYPorGrupo()
        Inicializa_Valores()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        ' Swaps the first digit for 3 to get a second item for the run, e.g. 148213 gives 348213.
        Dim strOtro As String = "3" & strIns.Substring(1)
        Dim strGpo As String = CStr(New Random().Next(100, 999))
        Dim strSat As String = "31" & CStr(New Random().Next(100000, 999999))
        Libera(strIns) : Libera(strOtro)
        ' (g + 1) Mod 900 + 100 maps 150 to 251 and 900 to 101, so the result stays within
        ' 100..999 and never equals g. It is deleted so the form finds no such group.
        Dim strNo As String = CStr((CInt(strGpo) + 1) Mod 900 + 100)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave IN (@p0, @p1)", strGpo, strNo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, 'GRUPO SAT')", strGpo)
        ' Other items are moved to 000, so among stored items only strOtro is in the group when
        ' the group-wide keys are applied.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_Gpo = '000' WHERE OpeIns_Gpo = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Gpo) VALUES (@p0, 'TUERCA', 'PZA', '1', @p1)", strOtro, strGpo)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCatSat WHERE OpeCatSat_Cve = @p0", strSat)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeCatSat VALUES (@p0, @p1)", strSat, "TORNILLERIA " & m)
        Ejecuta(modstrcnnBDOpe, "INSERT IGNORE INTO OpeUniSat VALUES ('H87', 'PIEZA')")
        Dim tmrSat = AlElegir(Of frmPre_ConsultarCatProdSat)("TORNILLERIA " & m)
        Dim tmrUni = AlElegir(Of frmPre_ConsultarCatUnidSat)("PIEZA")
        Mensajes.Clear()
        Respuesta = DialogResult.Yes
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Datos(f, "TORNILLO " & m)
                ' A group that does not exist is marked.
                f.txtGpo.Text = strNo
                ' GetError returns an empty string when no error is set, so the valid group leaves
                ' an empty field between the first separators.
                strRes = f.ErrorProv.GetError(f.txtGpo) & "|"
                f.txtGpo.Text = strGpo
                strRes &= f.ErrorProv.GetError(f.txtGpo) & "|"
                ' A key that is not in the SAT catalogue is marked.
                f.txtCveSat.Text = "X" & m
                Tecla(f.txtCveSat, Keys.Enter)
                strRes &= f.ErrorProv.GetError(f.txtCveSat)
                ' The watchers pick TORNILLERIA and PIEZA in the two SAT catalogues these presses
                ' reach, filling strSat and H87.
                Pulsa(f.tbaPrincipal, 28)
                Pulsa(f.tbaPrincipal, 34)
                strRes &= "|" & f.txtCveSat.Text & "|" & f.txtUniSat.Text
                ' With Respuesta Yes, index 36 must give strOtro the same product key and unit and
                ' raise the updated message.
                Pulsa(f.tbaPrincipal, 36)
                Pulsa(f.tbaPrincipal, 8)
            End Sub))
        Respuesta = DialogResult.None
        Termina(tmrSat) : Termina(tmrUni)
        Assert.Equal("No existe el grupo||No existe la clave en catálogo del SAT|" & strSat & "|H87", strRes)
        Assert.Contains("Claves SAT actualizadas...", Mensajes)
        Assert.Equal(strSat & "|H87|TORNILLERIA " & m & "|PIEZA", Campo("CONCAT(OpeIns_CatSat, '|', OpeIns_UniSat, '|', OpeIns_CveSatDes, '|', OpeIns_UniSatDes)", strIns))
        Assert.Equal(strSat & "|H87", Campo("CONCAT(OpeIns_CatSat, '|', OpeIns_UniSat)", strOtro))
    End Sub

    <Fact>
    Public Sub AltaInsMp_InsumoBaseClaveAlternaYCuentaPredial()
        Inicializa_Valores()
        Dim m As String = Marca()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Dim strBase As String = "3" & strIns.Substring(1)
        Libera(strIns) : Libera(strBase)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva, OpeIns_Upc) VALUES (@p0, @p1, 'PZA', '1', @p2)", strBase, "MOTOR " & m, "ALT" & m)
        Dim tmrBase = AlElegir(Of frmPre_ConsultaInsumos)("MOTOR " & m)
        Mensajes.Clear()
        Dim strRes As String = ""
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Datos(f, "BOMBA " & m)
                ' The alternate key has to be a UPC that exists, and the base item an item.
                f.txtPrv.Text = "NO" & m
                Tecla(f.txtPrv, Keys.Enter)
                strRes = f.ErrorProv.GetError(f.txtPrv)
                f.txtPrv.Text = "ALT" & m
                Tecla(f.txtPrv, Keys.Enter)
                ' This key, starting with 9, was never inserted. The expected result has the form
                ' mark it and leave txtInsBas empty.
                f.txtInsBas.Text = "9" & strIns.Substring(1)
                strRes &= "|" & f.ErrorProv.GetError(f.txtPrv) & "|" & f.ErrorProv.GetError(f.txtInsBas) & "|" & f.txtInsBas.Text
                ' The search, answered by the MOTOR watcher, fills strBase and its description and
                ' makes txtCtaPredial visible.
                f.ConsultarInsumosToolStripMenuItem.PerformClick()
                strRes &= "|" & f.txtInsBas.Text & "|" & f.lblInsBas.Text & "|" & f.txtCtaPredial.Visible
                f.txtCtaPredial.Text = "PRED" & m
                Pulsa(f.tbaPrincipal, 8)
                Clave(f, strIns)
                strRes &= "|" & f.txtPrv.Text & "|" & f.txtInsBas.Text & "|" & f.lblInsBas.Text & "|" & f.txtCtaPredial.Text
            End Sub))
        Termina(tmrBase)
        Assert.Equal("No existe el Upc||No existe el insumo base||" & strBase & "|MOTOR " & m & "|True|ALT" & m & "|" & strBase & "|MOTOR " & m & "|PRED" & m, strRes)
        ' OpeIns_Prv holds the alternate UPC padded with spaces to 14 characters, followed
        ' directly by the base item key.
        Assert.Equal(("ALT" & m).PadRight(14) & strBase & "|PRED" & m, Campo("CONCAT(OpeIns_Prv, '|', OpeIns_CtaPredial)", strIns))
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    ''' <summary>Whether the item catalogue opens from a quote screen's "Alta de insumos" entry.</summary>
    Private Function AbreDesde(Of T As Form)(ByVal frm As T, ByVal menu As Func(Of T, MenuItem)) As Boolean
        Dim bolAbre As Boolean = False
        Dim tmrIns As Timer = Nothing
        ' The catalogue watcher is registered before the menu click so it is in place when that
        ' screen opens. ShowDialog holds the call until the quote screen closes.
        Dim tmr = AlAbrir(Of T)(Sub(p)
                                    tmrIns = AlAbrir(Of frmPre_AltaInsMp)(Sub(f) bolAbre = True)
                                    menu(p).PerformClick()
                                End Sub)
        frm.ShowDialog()
        ' Both timers end here, whether or not the catalogue opened.
        Termina(tmr) : Termina(tmrIns)
        Return bolAbre
    End Function

    <Fact>
    Public Sub AltaInsMp_AbreDesdeLasPantallasDePresupuesto()
        Inicializa_Valores()
        ' Each quote screen passes its own mnuAltIns through the lambda, so a single AbreDesde
        ' serves all three.
        Assert.True(AbreDesde(New frmPre_Presupuesto, Function(p) p.mnuAltIns))
        Assert.True(AbreDesde(New frmPre_Presupuesto2, Function(p) p.mnuAltIns))
        Assert.True(AbreDesde(New frmPre_ManModPresupuesto, Function(p) p.mnuAltIns))
    End Sub

    <Fact>
    Public Sub AltaInsMp_NoBorraUnInsumoConMovimientos()
        Inicializa_Valores()
        Dim strIns As String = "1" & CStr(New Random().Next(10000, 99999))
        Libera(strIns)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Iva) VALUES (@p0, 'ESCUADRA', 'PZA', '1')", strIns)
        ' A single movement row is what the refusal below depends on.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeMov (OpeMov_Ins, OpeMov_Can) VALUES (@p0, 1)", strIns)
        Mensajes.Clear()
        ' Yes answers the confirmation, so the refusal can only come from the movement check.
        Respuesta = DialogResult.Yes
        Abre(AlAbrir(Of frmPre_AltaInsMp)(
            Sub(f)
                Clave(f, strIns)
                Pulsa(f.tbaPrincipal, 12)
            End Sub))
        Respuesta = DialogResult.None
        ' The movement row is removed before the asserts, so it does not outlive the test.
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeMov WHERE OpeMov_Ins = @p0", strIns)
        Assert.StartsWith("No se permite la baja de este insumo", Mensajes.Single())
        ' The description still reading ESCUADRA shows that the row survived the press at index
        ' 12.
        Assert.Equal("ESCUADRA", Campo("OpeIns_Des", strIns))
    End Sub
End Class
