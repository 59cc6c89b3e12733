''' <summary>frmPre_Presupuesto2, the quote screen with installation charge and payment plan.</summary>
Public Class Presupuesto2Tests
    Inherits DatosPresupuesto

    <Fact>
    Public Sub Presupuesto2_SoloImprimirConInstalacion()
        ' The third item uses type digit "0" with strCli as its key, which is how it is typed into
        ' txtTipIns and txtIns below.
        Dim strIns3 As String = "0" & strCli
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeIns WHERE OpeIns_Cve = @p0", strIns3)
        ' OpeIns_X23 of 20 is the price this screen takes when the quantity is entered, so 2 units
        ' give 40.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeIns (OpeIns_Cve, OpeIns_Des, OpeIns_Uco, OpeIns_Pco, OpeIns_Iva, OpeIns_Gpo, OpeIns_X23) VALUES (@p0, 'ARANDELA', 'PZA', 1, '1', '001', 20)", strIns3)
        Dim strFilas As String = "", strParametros As String = ""
        Dim tmrRep = AlAbrir(Of frmPre_ImpReportes)(
            Sub(r)
                ' Builds one "item=amount" entry per report row from the cells aIns and aExt, each
                ' formatted to two decimals.
                strFilas = String.Join(",", r.CrystalReportViewer1.Controls.OfType(Of DataGridView).First.Rows.Cast(Of DataGridViewRow).Select(Function(x) x.Cells("aIns").Value & "=" & Format(x.Cells("aExt").Value, "0.00")))
                ' Takes the report window's title plus the text of the viewer's first TextBox; the
                ' Contains checks below search this text.
                strParametros = r.Text & vbCrLf & r.CrystalReportViewer1.Controls.OfType(Of TextBox).First.Text
            End Sub)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                DosLineas(f)
                f.btnActualizar.PerformClick()
                f.txtTipIns.Text = "0"
                f.txtIns.Text = strCli
                f.txtCan.Text = "2"
                Tecla(f.txtCan, Keys.Enter)
                Pulsa(f.tbaPrincipal, 14)
            End Sub)
        Dim frmMenu As New frmPre_MenuPrincipal
        frmMenu.mnuPresupuesto2.PerformClick()
        Termina(tmr) : Termina(tmrRep)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        ' This screen selects report 34, where frmPre_Presupuesto selects 24 for its printed
        ' quote.
        Assert.Equal(34, modRep)
        ' The fourth row, 19.00 under key 100407, is not entered by the test. With it, the rows
        ' add up to 200 + 150 + 40 + 19 = 409, the subtotal checked below.
        Assert.Equal(strIns1 & "=200.00," & strIns2 & "=150.00," & strIns3 & "=40.00,100407=19.00", strFilas)
        ' The payment plan the screen computes (10 % off, 50 % down, 3 months at 0 %, 12 at 15 %) on 409.
        For Each strValor As String In {"Titulo: Presupuesto con instalación y pagos", "Subtotal: 409.00", "Descuento: 40.90", "TotalConDescuento: 368.10", _
            "AnticipoPlan: 204.50", "MesesPlazo1: 3", "PagoPlazo1: 68.17", "MesesPlazo2: 12", "PagoPlazo2: 19.60", "IvaPlan: 65.44"}
            ' Trace of the plan on 409. Ten percent off is 40.90, leaving 368.10. The down payment
            ' of 204.50 is 50 % of 409, not of 368.10. Three months at 0 % give (409 - 204.50) / 3
            ' = 68.17. Twelve months at 15 % give 204.50 x (1 + 15 %/12 x 12) / 12 = 19.60.
            ' IvaPlan is 16 % of 409 = 65.44.
            Assert.Contains(strValor, strParametros)
        Next
        ' The button only prints, so no OpePre row is left for this client.
        Assert.Equal(0, CInt(Consulta(modstrcnnBDOpe, "SELECT COUNT(*) FROM OpePre WHERE OpePre_Num = @p0", strCli)))
    End Sub

    <Fact>
    Public Sub Presupuesto2_CargaUnPresupuestoGrabado()
        Dim strClave As String = PresupuestoGrabado()
        Dim strReg As String = ""
        ' The lookup timer is registered before the screen opens; it acts when mnuConOrdCom opens
        ' the lookup.
        Dim tmrCon = EligePresupuesto(strClave)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                f.mnuConOrdCom.PerformClick()
                ' Encabezado looks controls up by name, so the same helper reads the header of
                ' either quote screen.
                strReg = f.lblReg.Text & "/" & f.lblSub.Text & "/" & f.txtTca.Text & "|" & Encabezado(f)
            End Sub)
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrCon)
        Assert.Equal(strClave, modClave)
        ' The quote loads as 2 lines, 25.00 dollars and a rate of 18.5000. Here the IVA table box
        ' shows 0, where frmPre_Presupuesto shows 1 for the same stored quote.
        Assert.Equal("2/25.00/18.5000|0001|OC-9|HOJA9|0|True|True", strReg)
        Assert.Equal(New String() {}, Mensajes.ToArray())
    End Sub

    ''' <summary>Header and two lines of 200 and 150; this screen takes the price from the item (column 23) when the quantity is entered.</summary>
    Private Sub DosLineas(ByVal f As frmPre_Presupuesto2)
        ' Sets the prices to 100 for strIns1 and 50 for everything else, so quantities 2 and 3
        ' give 200 + 150 = 350.
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_X23 = CASE OpeIns_Cve WHEN @p0 THEN 100 ELSE 50 END WHERE OpeIns_Cve IN (@p0, @p1)", strIns1, strIns2)
        Pulsa(f.tbaPrincipal, 2)
        f.txtAlm.Text = "001"
        f.txtCli.Text = strCli
        f.txtAge.Text = "0001"
        f.txtTabIva.Text = "1"
        ' Each pair is an item key and a quantity. No price is typed because the screen fills it
        ' in.
        For Each l In {New String() {strIns1, "2"}, New String() {strIns2, "3"}}
            f.txtTipIns.Text = l(0).Substring(0, 1)
            f.txtIns.Text = l(0).Substring(1)
            f.txtCan.Text = l(1)
            Tecla(f.txtCan, Keys.Enter)
        Next
    End Sub

    <Fact>
    Public Sub Presupuesto2_PlanDePagosDescuentoAnticipoYFinanciamiento()
        Dim strRes As String = ""
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                DosLineas(f)
                f.txtPorDsc.Text = "10"
                Tecla(f.txtPorDsc, Keys.Enter)
                f.txtPorAnt.Text = "20"
                Tecla(f.txtPorAnt, Keys.Enter)
                f.txtPorInt3.Text = "12"
                f.txtMes3.Text = "3"
                Tecla(f.txtMes3, Keys.Enter)
                strRes = String.Join("|", f.lblSub.Text, f.lblPorDes.Text, f.lblTotCdsc.Text, f.lblPorAnt.Text, f.lblMes3.Text)
                ' With chkTot the down payment and the months are taken on the discounted total.
                f.chkTot.Checked = True
                ' No key is pressed after checking chkTot, yet the down payment and the monthly
                ' payment change, so checking the box alone recomputes them.
                strRes &= "/" & f.lblPorAnt.Text & "|" & f.lblMes3.Text
                ' A fractional percentage is kept: 12.5% of 350 is 43.75.
                f.txtPorDsc.Text = "12.5"
                Tecla(f.txtPorDsc, Keys.Enter)
                ' The box itself is reformatted, showing 12.5 as 12.50.
                strRes &= "/" & f.txtPorDsc.Text & "|" & f.lblPorDes.Text
                ' A term of 0 months is refused, and leaving the box keeps the payments shown.
                f.txtMes3.Text = "0"
                Tecla(f.txtMes3, Keys.Enter)
                Sale(f.txtMes3)
                strRes &= "/" & f.ErrorProv.GetError(f.txtMes3) & "|" & f.lblMes3.Text
            End Sub)
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr)
        ' 350 less 10% = 315; 20% down of 350 = 70; (350 - 70) x (1 + 12%/12 x 3) / 3 = 96.13.
        ' On the discounted total: 20% of 315 = 63; (315 - 63) x 1.03 / 3 = 86.52.
        ' At 12.5%: 350 - 43.75 = 306.25, 20% down 61.25, (306.25 - 61.25) x 1.03 / 3 = 84.12.
        Assert.Equal("350.00|35.00|315.00|70.00|96.13/63.00|86.52/12.50|43.75/Meses de crédito inválido|84.12", strRes)
    End Sub

    <Fact>
    Public Sub Presupuesto2_ClienteNuevoYGrupoDeProductos()
        Mensajes.Clear()
        Dim strNuevo As String = CStr(New Random().Next(10000, 99999))
        Dim strGpo As String = strCli.Substring(2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeCli WHERE OpeCli_Cve = @p0", strNuevo)
        Ejecuta(modstrcnnBDOpe, "UPDATE OpeIns SET OpeIns_X23 = CASE OpeIns_Cve WHEN @p0 THEN 100 ELSE 50 END WHERE OpeIns_Cve IN (@p0, @p1)", strIns1, strIns2)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeGpo WHERE OpeGpo_Clave = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "DELETE FROM OpeStk WHERE OpeStk_Gpo = @p0", strGpo)
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeGpo VALUES (@p0, @p1)", strGpo, "PAQUETE " & strCli)
        ' The group holds strIns1 x 1 and strIns2 x 2. At 100 and 50 each, that is 100 + 2 x 50 =
        ' 200 over two lines.
        Ejecuta(modstrcnnBDOpe, "INSERT INTO OpeStk (OpeStk_Gpo, OpeStk_Ins, OpeStk_Can) VALUES (@p0, @p1, 1), (@p0, @p2, 2)", strGpo, strIns1, strIns2)
        Dim strRes As String = ""
        Dim tmrAlta = AlAbrir(Of frmPre_AltaClientes)(
            Sub(a)
                ' Field 0 takes the key and field 1 the name; both come back in txtCli and lblCli.
                a.txtCampos(0).Text = strNuevo
                a.txtCampos(1).Text = "NUEVO " & strNuevo
                a.txtCampos(5).Text = "001"
                a.btnGrabar.PerformClick()
            End Sub)
        Dim tmrGpo = AlElegir(Of frmPre_ConsultarAgrupaciones2)("PAQUETE " & strCli)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                f.txtAlm.Text = "001"
                ' The new client's key and name return from the entry form into txtCli and lblCli.
                f.mnuAltCli.PerformClick()
                strRes = f.txtCli.Text & "|" & f.lblCli.Text
                f.mnuConAgr.PerformClick()
                strRes &= "|" & f.txtDescripcion.Text & "|" & f.lblReg.Text & "|" & f.lblSub.Text
            End Sub)
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrAlta) : Termina(tmrGpo)
        Assert.Equal(strNuevo & "|NUEVO " & strNuevo & "|PAQUETE " & strCli & "|2|200.00", strRes)
        Assert.Equal(New String() {}, Mensajes.ToArray())
        Assert.Equal(0, mProCli)
    End Sub

    <Fact>
    Public Sub Presupuesto2_EnviarCorreosIniciaElProgramaDeCorreo()
        ' Goes five folders up from the test output folder to the stubs/ProgramFiles folder, under
        ' which the log is expected.
        Dim strDir As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../stubs/ProgramFiles"))
        Dim strLog As String = IO.Path.Combine(strDir, "Utilerias VEGA/Utilerias de Base de Datos SQL/SieMail.log")
        ' Any log from an earlier run is deleted so that it cannot satisfy the check.
        If IO.File.Exists(strLog) Then IO.File.Delete(strLog)
        ' The screen finds the program through these variables. Pointing programfiles at strDir
        ' runs it from there, while pointing it at the temp folder later finds nothing.
        Environment.SetEnvironmentVariable("processor_architecture", Nothing)
        Environment.SetEnvironmentVariable("programfiles", strDir)
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(Sub(f) Pulsa(f.tbaPrincipal, 18))
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr)
        ' The program runs in its own process and may write the log after ShowDialog returns, so
        ' the test waits up to 100 x 100 ms, 10 seconds in all.
        For i As Integer = 1 To 100
            If IO.File.Exists(strLog) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' On failure, the recorded messages are shown with the assertion.
        Assert.True(IO.File.Exists(strLog), String.Join(";", Mensajes))
        ' Where the program is missing, the code says so.
        Environment.SetEnvironmentVariable("programfiles", IO.Path.GetTempPath())
        Mensajes.Clear()
        Dim tmr2 = AlAbrir(Of frmPre_Presupuesto2)(Sub(f) Pulsa(f.tbaPrincipal, 18))
        Dim frm2 As New frmPre_Presupuesto2
        frm2.ShowDialog()
        Termina(tmr2)
        Assert.Contains("Software no instalado.  Instale Utilerias de Base de Datos.", Mensajes)
    End Sub

    <Fact>
    Public Sub Presupuesto2_ConsultarPdfAbreElDialogoEnLaCarpetaDePdf()
        mPathPdf = IO.Path.GetTempPath()
        ' A file is written first so the dialog has an existing file to select.
        Dim strPdf As String = IO.Path.Combine(mPathPdf, "presupuesto" & Marca() & ".pdf")
        IO.File.WriteAllText(strPdf, "%PDF-1.4")
        ' NavegadorDePrueba returns the log path that Abiertos reads at the end.
        Dim strLog As String = NavegadorDePrueba()
        Dim strDir As String = ""
        Dim frm As New frmPre_Presupuesto2
        ' The file dialog is modal inside the button press and blocks the test's code. A form
        ' Timer ticks on the UI thread while that dialog's loop runs, so it can drive the dialog
        ' from inside.
        Dim tmrDlg As New Timer With {.Interval = 50}
        AddHandler tmrDlg.Tick, Sub()
                                    For Each d As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If d.GetType().Name = "DialogForm" AndAlso d.Visible Then
                                            ' Reads the private opfExplorador field of frm, the
                                            ' instance actually shown, to capture the folder the
                                            ' dialog was opened in.
                                            Dim opf = CType(frm.GetType().GetField("opfExplorador", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), FileDialog)
                                            strDir = opf.InitialDirectory
                                            ' Types the file's name in the dialog's name box and presses its Open button.
                                            Dim campo = Function(strCampo As String) GetType(FileDialog).GetField(strCampo, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(opf)
                                            CType(campo("fileNameComboBox"), ComboBox).Text = strPdf
                                            ' Pressing Open closes the dialog, so it is no longer
                                            ' visible on later ticks and is not handled twice.
                                            CType(campo("openSaveButton"), Button).PerformClick()
                                        End If
                                    Next
                                End Sub
        tmrDlg.Start()
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(Sub(f) Pulsa(f.tbaPrincipal, 16))
        frm.ShowDialog()
        ' The dialog timer is stopped only after ShowDialog returns, since the dialog opens while
        ' the screen is shown.
        Termina(tmr) : tmrDlg.Stop()
        Assert.Equal(mPathPdf, strDir)
        ' The file chosen goes to the desktop's opener, which hands it to BROWSER.
        Assert.Equal(New String() {}, Mensajes.ToArray())
        ' Abiertos returns the paths the opener received; exactly one is expected, the file
        ' chosen.
        Assert.Equal(New String() {strPdf}, Abiertos(strLog, 1))
    End Sub

    <Fact>
    Public Sub Presupuesto2_EncabezadoPorSusConsultasYEditarYBorrarLineas()
        Dim strRes As String = ""
        Dim tmrPar = AlAbrir(Of frmPre_ManParametros)(Sub(p) p.btnAceptar.PerformClick())
        Dim tmrAge = AlElegir(Of frmPre_ConsultarAgentes)("AGENTE UNO")
        ' The IVA lookup picks "GENERAL", the table '1' inserted by the constructor, which is why
        ' txtTabIva reads 1.
        Dim tmrIva = AlElegir(Of frmPre_consultarIvas)("GENERAL")
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                Pulsa(f.tbaPrincipal, 4)
                DosLineas(f)
                f.txtAge.Text = ""
                f.mnuConAge.PerformClick()
                f.chkIva.Checked = False
                f.mnuConIva.PerformClick()
                strRes = f.lblNomMes.Text & "|" & f.txtAge.Text & "|" & f.txtTabIva.Text
                f.grdCdx.CurrentRowIndex = 0
                Clic(f.grdCdx)
                f.txtCan.Text = "1"
                ' Quantity 1 on row 0 gives 1 x 100 + 3 x 50 = 250.
                f.btnGrabar.PerformClick()
                strRes &= "|" & f.lblSub.Text
                f.grdCdx.CurrentRowIndex = 1
                Clic(f.grdCdx)
                ' Removing row 1 (3 x 50) leaves one line of 100.
                f.btnBorrar.PerformClick()
                strRes &= "|" & f.lblReg.Text & "|" & f.lblSub.Text
            End Sub)
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr) : Termina(tmrPar) : Termina(tmrAge) : Termina(tmrIva)
        Assert.Equal(modNomMes & "|0001|1|250.00|1|100.00", strRes)
    End Sub

    <Fact>
    Public Sub Presupuesto2_ClienteInexistenteOCantidadVaciaDanElMensajeDelCodigo()
        Dim strError As String = ""
        Dim tmr = AlAbrir(Of frmPre_Presupuesto2)(
            Sub(f)
                f.txtAlm.Text = "001"
                ' Same length as a real key, but with the first digit replaced by X, so no client
                ' matches.
                f.txtCli.Text = "X" & strCli.Substring(1)
                strError = f.ErrorProv.GetError(f.txtCli)
                f.txtCli.Text = strCli
                f.txtTipIns.Text = strIns1.Substring(0, 1)
                f.txtIns.Text = strIns1.Substring(1)
                ' An empty quantity confirmed with Enter is what raises the amount message.
                f.txtCan.Text = ""
                Tecla(f.txtCan, Keys.Enter)
                strError &= "|" & f.ErrorProv.GetError(f.txtCan)
            End Sub)
        Dim frm As New frmPre_Presupuesto2
        frm.ShowDialog()
        Termina(tmr)
        Assert.Equal("No existe el cliente|Debe indicar un importe", strError)
    End Sub
End Class
