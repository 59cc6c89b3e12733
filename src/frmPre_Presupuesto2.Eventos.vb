' Drives the entry form for a quote that is saved, printed or opened as an invoice-style report.
' Load opens the database connections, applies the permission flag strings and sets up the
' toolbar. The toolbar handler picks an action by button position, and the save and print actions
' share one order: validate, Proceso_Grabar, build strClave, Carga_RegsFactura, show
' frmPre_ImpReportes, then Finalizar_grabar and reset the totals. The key and text handlers chain
' focus through the client, order, agent, sheet, item type and item fields. Most lookups fire when
' a field's text reaches its MaxLength. All steps share module-level state such as modVecFac,
' strClave, davCdx and the totals.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares the form once: shows the logo, runs both connection routines, fills fields and
    ''' parameters, then hides the row-edit buttons until a grid row or item is picked and locks the
    ''' movement-type combo to intTipMov.
    ''' </summary>
    Private Sub frmPre_Presupuesto2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' Clears the cached warehouse, VAT, client and item keys so no lookup from an earlier use
        ' of the form carries over.
        modClaveAlm = "" : modClaveIva = "" : modClaveCli = "" : modClaveIns = ""
        Msg_Error()
        Conexion_a_Contabilidad()
        Conexion_a_Pol()
        ' Copied only after both connection routines have run, so modStaCnx holds the status they
        ' leave behind.
        modStaCnx = staCnx
        Inicializar_Campos()
        Exhibe_Parametros()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        lblNomMes.Text = modNomMes
        ' Left-pads the month to two digits, for example "3" becomes "0" & "3" = "03", and "11"
        ' gets StrDup(0) = "". The trimmed value must be at most two characters, because StrDup
        ' rejects a negative count.
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim
        cmbTip.SelectedIndex = intTipMov
        Carga_controles()
        Autoriza_Opciones()
        Autoriza_botones()
        cmbTip.Enabled = False
        fraTipo.Visible = False
        fraMon.Visible = False
        Tool_Tip3()
        ' Mid$ is 1-based, so this reads the 21st character of the permission string; only "1"
        ' shows button 14, the print-without-registering action.
        If Mid$(modVecCom, 21, 1) = "1" Then
            tbaPrincipal.Buttons(14).Visible = True
        Else
            tbaPrincipal.Buttons(14).Visible = False
        End If

        ' Buttons 8 (save) and 12 (save and print) start disabled.
        tbaPrincipal.Buttons(8).Enabled = False
        tbaPrincipal.Buttons(12).Enabled = False

        ' Picks the Program Files folder for the SieMail.exe launch in button 18: the x86 folder
        ' when the variable reports AMD64, otherwise the default folder.
        strPf = Environment.GetEnvironmentVariable("processor_architecture")
        If strPf = "AMD64" Then
            strPf = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPf = Environment.GetEnvironmentVariable("programfiles")
        End If


        mnuAltIns.Enabled = False

        txtCli.Focus()
    End Sub

    Private Sub frmPre_Presupuesto2_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub
    ''' <summary>
    ''' Dispatches on the clicked button's position in the Buttons collection, so adding or
    ''' reordering toolbar buttons changes which action runs.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            ' Cancels the current document and resets the form; chkCalcInst is turned back on so
            ' the next print recalculates installation by default.
            Case 2
                Proceso_cancelar()
                txtIva.Text = ""
                txtAlm.Enabled = False
                Inicializar_Totales()
                Carga_FormatoCdx()
                txtFac.Enabled = False
                chkCalcInst.Checked = True
                txtCli.Focus()
            Case 4
                Dim fmnPar As New frmPre_ManParametros
                fmnPar.ShowDialog()
                lblNomMes.Text = modNomMes
            Case 8 'Grabar
                ' A zero total is refused only when the 15th flag of modVecFac is "0"; any other
                ' value lets zero totals through. This check and ValidaCampos both run before
                ' Proceso_Grabar, so nothing is written for rejected input.
                If Mid$(modVecFac, 15, 1) = "0" AndAlso decTotTot = 0.0 Then
                    ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                    Exit Sub
                End If
                If ValidaCampos() = False Then Exit Sub

                ' Finalizar_grabar runs right after the write, and only then are the totals and
                ' the grid format reset for a new document.
                Proceso_Grabar()
                Finalizar_grabar()
                txtIva.Text = ""
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtCli, "")
                Inicializar_Totales()
                Carga_FormatoCdx()
                txtCli.Focus()
            ' Same reset as button 2, but without clearing the totals or resetting chkCalcInst.
            Case 10
                Proceso_cancelar()
                txtIva.Text = ""
                Carga_FormatoCdx()
                txtAlm.Enabled = False
                txtCli.Focus()
            ' Saves, then previews the report. The wait cursor is set first so it shows during
            ' validation and saving.
            Case 12
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If Mid$(modVecFac, 15, 1) = "0" AndAlso decTotTot = 0.0 Then
                    ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                    Exit Sub
                End If
                If ValidaCampos() = False Then Exit Sub
                Proceso_Grabar()

                ' These module values feed the report: currency text, a VAT message chosen by
                ' whether total VAT is zero, and the VAT rate. The rate falls back to 0 when
                ' lblIva cannot be parsed, for example when it is empty after chkIva cleared it.
                If radP.Checked = True Then modMoneda = "PESOS" Else modMoneda = "DOLARES"
                modDecIva = decTotIva
                If modDecIva = 0.0 Then mMsgIva = "El precio no incluye el iva." Else mMsgIva = "El precio incluye el iva."
                If chkIva.Checked Then
                    modDecPorIva = 0.0
                Else
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch ex As Exception
                        modDecPorIva = 0.0
                    End Try
                End If

                modStaRei = ""
                modRep = 34 'Factura

                ' The key is modAno followed by the folio left-padded to six digits. For example,
                ' folio 42 gives modAno & "000042". A folio longer than six digits makes StrDup
                ' fail.
                strClave = modAno & StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
                modClavePol = ""

                ' Must follow Proceso_Grabar and the strClave assignment, because it reads the
                ' saved rows for that key; the view it fills is handed to the report form through
                ' modDataView.
                Carga_RegsFactura()
                modDataView = davCdxIns
                modClavePol = ""
                modMsgTra = ""
                'Llamo al formato de reporte
                Dim fmPre_ImpReportes As New frmPre_ImpReportes Rem con presentación preliminar
                ' ShowDialog blocks until the preview closes, so Finalizar_grabar and the reset
                ' run only after the user is done with the report.
                fmPre_ImpReportes.ShowDialog()

                Finalizar_grabar()
                Inicializar_Totales()
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Carga_FormatoCdx()
                txtCli.Focus()
            ' Prints without keeping the document: it saves so the report view can read the rows,
            ' shows the report marked "NO REGISTRADO", then deletes the saved header and lines.
            ' bolImp stays True from here until the end so the delete step runs.
            Case 14
                bolImp = True
                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If Mid$(modVecFac, 15, 1) = "0" AndAlso decTotTot = 0.0 Then
                    ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                    Exit Sub
                End If
                If ValidaCampos() = False Then Exit Sub
                ' Installation is inserted and payments recalculated before saving, so the printed
                ' rows include them.
                If chkCalcInst.Checked Then
                    Insertar_Instalación()
                    Calcular_Pagos()
                End If

                Proceso_Grabar()

                If radP.Checked = True Then modMoneda = "PESOS" Else modMoneda = "DOLARES"
                modDecIva = decTotIva
                mMsgIva = "El precio no incluye el iva."
                mCli = lblCli.Text.Trim
                mFec = Format$(dtpFec.Value.Date, "dd-MM-yyyy").ToString
                If chkIva.Checked Then
                    modDecPorIva = 0.0
                Else
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch ex As Exception
                        modDecPorIva = 0.0
                    End Try
                End If
                modStaRei = ""
                modRep = 34 'Factura
                modClavePol = ""
                ' mdecPorDscX is a fraction. For example, 0.15 gives "DESCUENTO  15.00%" through
                ' the "#0.00" format of 15.
                If mdecPorDscX > 0.0 Then
                    mMsgDesc = "DESCUENTO  " & Format$(mdecPorDscX * 100, "#0.00").ToString & "%"
                Else
                    mMsgDesc = ""
                End If
                ' A positive surcharge rate for a term prints plain "MESES"; a zero rate prints
                ' that term as interest-free.
                If mdecPorMes3X > 0.0 Then
                    mMeses1 = "MESES"
                Else
                    mMeses1 = "MESES SIN INTERESES"
                End If
                If mdecPorMes12X > 0.0 Then
                    mMeses2 = "MESES"
                Else
                    mMeses2 = "MESES SIN INTERESES"
                End If
                If chkTot.Checked = False Then mMsgDscCred = "" Else mMsgDscCred = "NOTA:  Descuento aplicado a credito"
                ' Unlike button 12, the key here uses the typed document number after modAno
                ' rather than the padded folio.
                strClave = modAno & txtFac.Text.Trim
                Carga_RegsFactura()
                modDataView = davCdxIns
                ' Keeps a copy of the key used for the print; strClave is put back from it just
                ' before Borrar_Movimiento, so the delete targets the same document even if
                ' strClave changes in between.
                strClaveMov = strClave
                modMsgTra = "NO REGISTRADO"
                Try
                    mDescripcion = txtDescripcion.Text.Trim
                Catch ex As Exception
                    mDescripcion = ""
                End Try

                'Llamo al formato de reporte
                Dim fmPre_ImpReportes As New frmPre_ImpReportes Rem con presentación preliminar
                fmPre_ImpReportes.ShowDialog()

                Finalizar_grabar()
                Inicializar_Totales()
                If bolImp Then
                    strClave = strClaveMov
                    Borrar_Movimiento()
                End If
                Cursor.Current = System.Windows.Forms.Cursors.Default
                Carga_FormatoCdx()
                txtCli.Focus()
                bolImp = False
            ' Lets the user pick a PDF under mPathPdf and opens it with Abre_Documento. Closing
            ' the returned Process only releases the handle; the viewer keeps running.
            Case 16
                opfExplorador.Reset()
                opfExplorador.InitialDirectory = mPathPdf
                opfExplorador.Filter = "key files (*.pdf)|*.pdf"
                opfExplorador.FilterIndex = 2
                opfExplorador.RestoreDirectory = True
                'To open the file in front of user.
                If opfExplorador.ShowDialog() = DialogResult.OK Then
                    'Initiates FileStream object to Open and read the file.
                    stmRuta = opfExplorador.OpenFile()
                    'Checks whether the file contains any data or not.
                    If Not (stmRuta Is Nothing) Then
                        'Opens file and gives the path for the application.
                        strPdf = opfExplorador.FileName.Trim
                        ' The stream is opened only to confirm the file can be read, then closed.
                        ' The file itself is opened by the system's opener (Abre_Documento), so
                        ' the default PDF viewer shows it.
                        stmRuta.Close()
                        Try
                            proProc = Abre_Documento(strPdf)
                            If proProc IsNot Nothing Then proProc.Close()
                        Catch ex As Exception
                            ' Manejo error
                            MessageBox.Show(ex.Message.ToString)
                        End Try
                    End If
                End If
            ' Starts SieMail.exe from the Program Files path found at load. The path is plain
            ' concatenation, so strDirMai has to carry the separators. Close after Start releases
            ' the handle without ending the program.
            Case 18
                strPdf = strPf & strDirMai & "SieMail.exe"
                If System.IO.File.Exists(strPdf) Then
                    Try
                        proProc = New Process()
                        proProc.StartInfo.FileName = strPdf
                        proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                        proProc.Start()
                        proProc.Close()
                    Catch ex As Exception
                        ' Manejo error
                        MessageBox.Show(ex.Message.ToString)
                    End Try
                Else
                    MessageBox.Show("Software no instalado.  Instale Utilerias de Base de Datos.", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Removes the document header rows (OpePre) and then its line rows (OpeMpr) for strClave.
    ''' strDatos is set to each statement before Actualiza_datos runs.
    ''' </summary>
    Private Sub Borrar_Movimiento()
        strDoc = "DELETE OpePre WHERE OpePre_Cve = " & PreparaStr(strClave)
        dapDoc.DeleteCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
        strDatos = strDoc
        Actualiza_datos()

        strMov = "DELETE OpeMpr WHERE OpeMpr_Cve = " & PreparaStr(strClave)
        dapMov.DeleteCommand = New SqlClient.SqlCommand(strMov, cnnBDOpe)
        strDatos = strMov
        Actualiza_datos()
    End Sub
    ''' <summary>
    ''' Reads the report rows for strClave from vwMpr over a fresh connection built from
    ''' modstrcnnBDOpe, and exposes them as davCdxIns. On error a message is shown and davCdxIns
    ''' keeps its previous value. The Finally block disposes the adapter, DataSet and connection in
    ''' every case; the view still works because disposing a DataSet does not clear its tables.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)

            dasCdxIns = New DataSet()
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")

            If dasCdxIns IsNot Nothing Then
                davCdxIns = New DataView()
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Removes the selected grid row. Totals are recalculated before payments, because the payments
    ''' are derived from the totals. bolNuevoCdx is set to True even when no row was selected.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        'Procedimiento para borrar un renglón del Grid Cdx
        If Not grdCdx.CurrentRowIndex = -1 Then
            davCdx.Delete(grdCdx.CurrentRowIndex)
            Calcula_total()
            Calcular_Pagos()
            btnBorrar.Visible = False
            btnGrabar.Visible = False
            Inicializar_Insumo()
            ActivarInactivar_Grabar(True)
            txtTipIns.Focus()
        End If
        bolNuevoCdx = True
    End Sub
    Private Sub btnLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar_Insumo()
    End Sub
    ''' <summary>
    ''' Applies the edited quantity and unit price to the selected row; text that fails to parse
    ''' counts as 0 rather than stopping the edit.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Try
            decCan = CDec(txtCan.Text)
        Catch ex As Exception
            decCan = 0.0
        End Try
        Try
            decUni = CDec(txtUni.Text)
        Catch ex As Exception
            decUni = 0.0
        End Try
        Proceso_BorraModifica()
        ActivarInactivar_Grabar(True)
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' Looks up the warehouse as soon as its code reaches full length, then locks the warehouse and
    ''' document-number fields and returns to the client field.
    ''' </summary>
    Private Sub txtAlm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlm.TextChanged
        If Len(txtAlm.Text) = txtAlm.MaxLength Then
            Proceso_claveAlm()
            txtAlm.Enabled = False
            txtFac.Enabled = False
            txtCli.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Enter or Down either clears a blank or zero code or left-pads it to three digits, for
    ''' example "7" becomes "007". When MaxLength is 3, the padded text then fires the lookup in
    ''' txtAlm_TextChanged.
    ''' </summary>
    Private Sub txtAlm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlm.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtAlm.Text) = 0 Or Val(txtAlm.Text) = 0.0 Then
                txtAlm.Text = ""
                txtAlm.Focus()
            Else
                txtAlm.Text = StrDup(3 - Len(txtAlm.Text), "0") & txtAlm.Text
            End If
        Else
            Exit Sub
        End If
    End Sub
    ''' <summary>
    ''' Enter, Tab and Esc are swallowed so they never reach the text box, because navigation is
    ''' handled in KeyDown; digits and control keys pass, and everything else is blocked. The other
    ''' numeric fields use the same filter.
    ''' </summary>
    Private Sub txtAlm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlm.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Checking chkIva clears the VAT labels and disables the table field; unchecking restores the
    ''' table code from the 2nd flag of modVecFac, defaulting to "1". Leer_Iva then loads decPiv,
    ''' which is shown with four decimals, and totals and payments are recalculated only when the
    ''' grid has rows.
    ''' </summary>
    Private Sub chkIva_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        If chkIva.Checked Then
            txtTabIva.Text = ""
            lblIva.Text = ""
            txtTabIva.Enabled = False
            lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True
            txtTabIva.Text = Mid$(modVecFac, 2, 1)
            If Len(txtTabIva.Text) = 0 Then txtTabIva.Text = "1"
        End If
        txtTabIva.Text = "0"
        Leer_Iva()
        lblPorIva.Text = Format$(decPiv, "#0.0000")
        If davCdx.Count > 0 Then
            Calcula_total()
            Calcular_Pagos()
        End If
    End Sub
    ''' <summary>
    ''' An empty VAT table code defaults to "1".
    ''' </summary>
    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        If Len(txtTabIva.Text) = 0 Then txtTabIva.Text = "1"
    End Sub
    ''' <summary>
    ''' A full-length table code triggers the rate lookup and the recalculation, then moves on to
    ''' the exchange rate.
    ''' </summary>
    Private Sub txtTabIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged
        If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
            Leer_Iva()
            lblPorIva.Text = Format$(decPiv, "#0.0000")
            If davCdx.Count > 0 Then
                Calcula_total()
                Calcular_Pagos()
            End If
            txtTca.Focus()
        End If
    End Sub
    Private Sub txtTca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTca.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtTipIns.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Also allows "." and "-", so text such as "1.2.3" can still get through; txtTca_LostFocus
    ''' handles anything that fails to parse.
    ''' </summary>
    Private Sub txtTca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTca.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Normalizes the exchange rate to four decimals, for example "17.5" becomes "17.5000";
    ''' unparsable text becomes "1.0000" before Tipo_de_Cambio runs.
    ''' </summary>
    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        Try
            txtTca.Text = Format$(CDec(txtTca.Text), "###0.0000")
        Catch ex As Exception
            txtTca.Text = Format$(1, "###0.0000")
        End Try
        Tipo_de_Cambio()
        txtTipIns.Focus()
    End Sub
    ''' <summary>
    ''' Refreshes the amounts shown when the currency option changes.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        If radP.Checked = True Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
        Exhibe_Dolares()
    End Sub
    Private Sub radD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked = True Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
        Exhibe_Dolares()
    End Sub
    Private Sub txtFac_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFac.LostFocus
        ErrorProv.SetError(txtFac, "")
    End Sub
    ''' <summary>
    ''' Looks up the client once the code reaches MaxLength. A name starting with "*" marks a
    ''' blocked client, and the form clears all client fields. For an accepted client, item entry is
    ''' enabled. When the 34th flag of modVecFac is a nonzero digit, the VAT table comes from the
    ''' client's zone through strIvaZon, whose change fires txtTabIva_TextChanged.
    ''' </summary>
    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        If Len(txtCli.Text) = txtCli.MaxLength Then
            Leer_Cli()
            If bolExisteCli = False Then
                Beep() : ErrorProv.SetError(txtCli, "No existe el cliente")
                txtCli.Focus()
            Else
                If Mid$(strNomCli, 1, 1) = "*" Then
                    Beep()
                    MessageBox.Show("Cliente no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtCli.Text = ""
                    lblCli.Text = ""
                    lblDom.Text = ""
                    lblCiu.Text = ""
                    txtCli.Focus()
                    Exit Sub
                End If
                ErrorProv.SetError(txtCli, "")
                ActivarInactivar_Insumo(True)
                If CBool(Mid$(modVecFac, 34, 1)) Then txtTabIva.Text = strIvaZon
                txtOrd.Focus()
            End If
        End If
    End Sub
    Private Sub txtCli_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Left-pads the client code to five digits, for example "12" becomes "00012", which normally
    ''' brings it to MaxLength and fires the lookup.
    ''' </summary>
    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") & txtCli.Text
        End If
    End Sub
    Private Sub txtCli_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.LostFocus
    End Sub
    ''' <summary>
    ''' Enter or Down moves forward through the header fields; in the KeyUp handlers, Up or Esc
    ''' moves back one field.
    ''' </summary>
    Private Sub txtOrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtAge.Focus()
        End If
    End Sub
    Private Sub txtOrd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrd.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub
    Private Sub txtOrd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTca.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Unlike the other lookups, the agent code length is fixed at four characters rather than
    ''' taken from MaxLength.
    ''' </summary>
    Private Sub txtAge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAge.TextChanged
        If Len(txtAge.Text) = 4 Then
            Leer_Agente()
            If bolExisteAge = True Then
                ErrorProv.SetError(txtAge, "")
                txtHoj.Focus()
            Else
                Beep() : ErrorProv.SetError(txtAge, "No existe el agente")
                txtAge.Focus()
            End If
        End If
    End Sub
    Private Sub txtAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") & txtAge.Text
        End If
    End Sub
    Private Sub txtAge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAge.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtAge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtOrd.Focus()
        End If
    End Sub

    Private Sub txtHoj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHoj.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtTipIns.Focus()
        End If
    End Sub
    Private Sub txtHoj_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHoj.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub txtHoj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHoj.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtAge.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only item types 0, 1 and 3 are accepted. For example, "2" is rejected and focus stays on the
    ''' field.
    ''' </summary>
    Private Sub txtTipIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            Select Case Val(txtTipIns.Text)
                Case 0, 1, 3
                    ErrorProv.SetError(txtTipIns, "") : txtIns.Focus()
                Case Else
                    Beep() : ErrorProv.SetError(txtTipIns, "Tipo de insumo inválido") : txtTipIns.Focus()
            End Select
        End If
    End Sub
    Private Sub txtTipIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtIns.Focus()
        End If
    End Sub
    Private Sub txtTipIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' When strClaveIns equals modComent, the item is read and the caret is put at the end of its
    ''' description for free-text editing, with no account check. Any other item must pass
    ''' ValidaCtaContab before the lookup. A found item whose name starts with "*" is refused
    ''' through Nuevo_Insumo. Otherwise quantity entry opens, and the 22nd flag of modVecFac decides
    ''' whether focus goes to the description or to the quantity.
    ''' </summary>
    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        If Len(txtIns.Text) = txtIns.MaxLength Then
            If strClaveIns = modComent Then
                Leer_Ins()
                lblIns.Enabled = True
                lblIns.Focus()
                lblIns.SelectionStart = Len(lblIns.Text)
            Else
                If ValidaCtaContab() = True Then
                    ErrorProv.SetError(txtAlm, "")
                    ErrorProv.SetError(txtFac, "")
                    ErrorProv.SetError(txtCli, "")
                    Leer_Ins()
                    If bolExisteIns = True Then
                        If Mid$(strNomIns, 1, 1) = "*" Then
                            Beep()
                            MessageBox.Show("Insumo no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Nuevo_Insumo()
                            Exit Sub
                        End If
                        ErrorProv.SetError(txtIns, "")
                        txtCan.Enabled = True
                        Autoriza_Unitario()
                        btnLimpiar.Visible = True
                        If Mid$(modVecFac, 22, 1) = "1" Then
                            lblIns.Enabled = True
                            lblIns.Focus()
                            lblIns.SelectionStart = Len(lblIns.Text)
                        Else
                            lblIns.Enabled = True
                            txtCan.Focus()
                        End If
                    Else
                        Beep()
                        ErrorProv.SetError(txtIns, "El insumo no existe")
                        lblIns.Enabled = False
                        txtCan.Enabled = False
                        txtUni.Enabled = False
                        txtIns.Focus()
                    End If
                Else
                    txtIns.Focus()
                End If
            End If
        End If
    End Sub

End Class
