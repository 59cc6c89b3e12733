' Runs the event handling of a form where a document is entered: a client, order, agent and sheet
' header, a VAT table and exchange rate, and a grid of item lines with quantity and unit price.
' Focus moves from field to field. Most fields are zero-padded on Enter, and their TextChanged
' handlers check the value once it reaches full length. Enter or Down moves forward and Up or
' Escape moves back. Toolbar buttons can cancel the entry, edit parameters, save it, or save it
' and print it; a further print path saves the document and then deletes it again. Many handlers
' share fields such as the modVecFac flag string, decTotTot, strClave and the davCdx grid view.
Imports System.Data.SqlClient

Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The connection routines run before Inicializar_Campos and Carga_controles, so those routines
    ''' see modStaCnx already copied from staCnx. The four lookup keys are cleared so each entry
    ''' starts with no warehouse, VAT, client or item selected.
    ''' </summary>
    Private Sub frmPre_Presupuesto_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        'Exhibe la imagen de logo tipo
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        modClaveAlm = "" : modClaveIva = ""
        modClaveCli = "" : modClaveIns = ""
        Msg_Error()
        Conexion_a_Contabilidad()
        Conexion_a_Pol()
        modStaCnx = staCnx

        Inicializar_Campos()
        Exhibe_Parametros()

        btnBorrar.Visible = False : btnGrabar.Visible = False
        btnLimpiar.Visible = False : lblNomMes.Text = modNomMes

        ' Left-pads the month to two digits with zeros, so "3" becomes "03" and "11" stays "11".
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") + modMesOpe.Trim
        ' The movement type comes from intTipMov and the combo is disabled right after, so the
        ' user cannot change it on this form.
        cmbTip.SelectedIndex = intTipMov
        Carga_controles()
        Autoriza_Opciones()
        Autoriza_botones()

        cmbTip.Enabled = False : fraTipo.Visible = False
        fraMon.Visible = False : Tool_Tip3()

        ' Mid is 1-based, so this tests the 21st character of modVecCom; only "1" shows toolbar
        ' button 14.
        If Mid(modVecCom, 21, 1) = "1" Then
            tbaPrincipal.Buttons(14).Visible = True
        Else
            tbaPrincipal.Buttons(14).Visible = False
        End If
        txtCli.Focus()
    End Sub

    Private Sub frmPre_Presupuesto_Closed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Closed
    End Sub

    ''' <summary>
    ''' Chooses the action by the clicked button's position in the Buttons collection; any position
    ''' not listed here does nothing.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            ' Cancels the entry and starts again from the warehouse, so the warehouse box is
            ' re-enabled and the invoice box stays disabled.
            Case 2
                Call Proceso_cancelar()
                txtIva.Text = "" : txtAnt.Text = ""
                txtAlm.Enabled = True
                Inicializar_Totales()
                Carga_FormatoCdx()
                txtFac.Enabled = False
                txtAlm.Focus()
            Case 4
                'asignación de valores del nombre de los meses
                Dim PA As New frmPre_ManParametros
                ' Opens the parameters dialog modally; the month label is refreshed from modNomMes
                ' only after the dialog closes.
                PA.ShowDialog()
                lblNomMes.Text = modNomMes
            Case 8
                ' The zero-total block applies only when the 15th character of modVecFac is "0";
                ' with any other value a document with a zero total may be saved.
                If Mid(modVecFac, 15, 1) = "0" Then
                    If decTotTot = 0 Then
                        ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                        Exit Sub
                    End If
                End If
                ' If ValidaCampos fails, the handler returns before Proceso_Grabar, so nothing is
                ' written.
                If ValidaCampos() = False Then
                    Exit Sub
                End If
                ' Finalizar_grabar is called only after Proceso_Grabar; the totals and the grid
                ' format are then reset for the next document.
                Call Proceso_Grabar()
                Call Finalizar_grabar()
                txtIva.Text = "" : txtAnt.Text = ""
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtCli, "")
                Inicializar_Totales()
                Carga_FormatoCdx()
                txtCli.Focus()
            Case 10
                ' Cancels like button 2 but leaves the warehouse and invoice boxes as they are and
                ' returns to the client field.
                Call Proceso_cancelar()
                txtIva.Text = "" : txtAnt.Text = ""
                Carga_FormatoCdx()
                txtCli.Focus()
            Case 12
                ' Save-and-print: this runs the same guards and save as button 8, then fills the
                ' mod fields that the report form reads before it opens.
                Cursor.Current = Cursors.WaitCursor
                If Mid(modVecFac, 15, 1) = "0" Then
                    If decTotTot = 0 Then
                        ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                        Exit Sub
                    End If
                End If
                If ValidaCampos() = False Then
                    Exit Sub
                End If
                Call Proceso_Grabar()
                If radP.Checked = True Then 'Pesos
                    modMoneda = "PESOS"
                Else
                    modMoneda = "DOLARES"
                End If
                modDecIva = decTotIva
                ' With VAT switched off, the rate passed to the report is 0; otherwise the rate
                ' label is parsed, and any text that does not parse also gives 0.
                If chkIva.Checked = True Then
                    modDecPorIva = 0
                Else
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch ex As Exception
                        modDecPorIva = 0
                    End Try
                End If
                modStaRei = ""
                modRep = 24
                ' Builds the report key from the year and a six-digit zero-padded folio, so folio
                ' 42 gives modAno & "000042".
                strClave = modAno & StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
                modClavePol = ""
                ' Loads the saved detail rows for strClave, so strClave must be set before this
                ' call.
                Carga_RegsFactura()
                modDataView = davCdxIns
                modClavePol = "" : modMsgTra = ""
                Try
                    ' Reads the advance payment, using 0 if the box is empty or not numeric.
                    decAnt = CDec(txtAnt.Text)
                Catch ex As Exception
                    decAnt = 0
                End Try
                ' The balance passed to the report is total minus advance; a total of 1160 with an
                ' advance of 200 gives 960.
                mDecSal = decTotTot - decAnt
                Dim ImpRep As New frmPre_ImpReportes
                ImpRep.ShowDialog()
                Call Finalizar_grabar()
                Inicializar_Totales()
                Cursor.Current = Cursors.Default
                Carga_FormatoCdx()
                txtCli.Focus()
            ' Print without registering: the document is saved so the report can read it, the
            ' report is printed marked "NO REGISTRADO", and then the saved rows are deleted.
            Case 14
                Cursor.Current = Cursors.WaitCursor
                If Mid(modVecFac, 15, 1) = "0" Then
                    If decTotTot = 0 Then
                        ErrorProv.SetError(lblTot, "No se permite registrar facturas en cero.")
                        Exit Sub
                    End If
                End If
                If ValidaCampos() = False Then
                    Exit Sub
                End If
                ' bolImp is raised before saving; the deletion further down runs only if bolImp is
                ' still True at that point.
                bolImp = True
                Call Proceso_Grabar()
                If radP.Checked = True Then 'Pesos
                    modMoneda = "PESOS"
                Else
                    modMoneda = "DOLARES"
                End If
                modDecIva = decTotIva
                If chkIva.Checked = True Then
                    modDecPorIva = 0
                Else
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch ex As Exception
                        modDecPorIva = 0
                    End Try
                End If
                modStaRei = ""
                modRep = 24
                modClavePol = ""
                ' Unlike button 12, the key here comes from the year and the invoice box text, not
                ' from the folio.
                strClave = modAno & txtFac.Text.Trim
                Carga_RegsFactura()
                modDataView = davCdxIns
                ' Keeps the key in strClaveMov so the later deletion uses this document's key even
                ' if strClave changes in between.
                strClaveMov = strClave
                modMsgTra = "NO REGISTRADO"
                ' decAnt is used as it stands here; txtAnt is not parsed again on this path.
                mDecSal = decTotTot - decAnt
                Dim ImpPre As New frmPre_ImpReportes
                ImpPre.ShowDialog()
                Call Finalizar_grabar()
                Inicializar_Totales()
                If bolImp Then
                    ' Restores the saved key before Borrar_Movimiento, which deletes by strClave.
                    strClave = strClaveMov
                    Call Borrar_Movimiento()
                End If
                Cursor.Current = Cursors.Default
                Carga_FormatoCdx()
                txtCli.Focus()
                ' bolImp is lowered at the end so a later save does not trigger a deletion.
                bolImp = False
        End Select
    End Sub

    ''' <summary>
    ''' Deletes the header row from OpePre and then the detail rows from OpeMpr that match strClave;
    ''' each statement is run through strDatos and Actualiza_datos.
    ''' </summary>
    Private Sub Borrar_Movimiento()
        'Borrado de registro por introduir
        strDoc = "DELETE OpePre WHERE OpePre_Cve = " & PreparaStr(strClave)
        dapDoc.DeleteCommand = New SqlCommand(strDoc, cnnBDOpe)
        strDatos = strDoc : Call Actualiza_datos()
        strMov = "DELETE OpeMpr WHERE OpeMpr_Cve = " & PreparaStr(strClave)
        dapMov.DeleteCommand = New SqlCommand(strMov, cnnBDOpe)
        strDatos = strMov : Call Actualiza_datos()
    End Sub

    ''' <summary>
    ''' Fills tabCdxIns from vwMpr for the current strClave on a separate connection and exposes the
    ''' table's DefaultView as davCdxIns for the report. Any error is shown in a message box, and
    ''' davCdxIns then keeps its earlier value.
    ''' </summary>
    Private Sub Carga_RegsFactura()

        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                ' The DefaultView object replaces the DataView created on the line before; it is
                ' the view that the print paths hand over through modDataView.
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Runs on success and on error alike: the adapter and DataSet are disposed and the
            ' connection is closed, while davCdxIns still holds a reference to the filled table.
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        ' CurrentRowIndex is -1 when the grid has no current row; in that case nothing is deleted,
        ' but bolNuevoCdx is still set.
        If grdCdx.CurrentRowIndex <> -1 Then
            davCdx.Delete(grdCdx.CurrentRowIndex)
            ' Totals are recomputed straight after the row is removed, so the labels never show
            ' the deleted line.
            Call Calcula_total() : Call Calcula_TotalExt() : btnBorrar.Visible = False
            btnGrabar.Visible = False
            Call Inicializar_Insumo() : Call ActivarInactivar_Grabar(True)
            txtTipIns.Focus()
        End If
        bolNuevoCdx = True
    End Sub

    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Call Limpiar_Insumo()
    End Sub

    ''' <summary>
    ''' Parses quantity and unit price into decCan and decUni before Proceso_BorraModifica runs; any
    ''' text that does not parse becomes 0.
    ''' </summary>
    Private Sub btnGrabar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGrabar.Click
        Try
            decCan = CDec(txtCan.Text)
        Catch ex As Exception
            decCan = 0
        End Try
        Try
            decUni = CDec(txtUni.Text)
        Catch ex As Exception
            decUni = 0
        End Try
        Call Proceso_BorraModifica()
        Call ActivarInactivar_Grabar(True)
        txtTipIns.Focus()
    End Sub

    Private Sub txtAlm_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAlm.TextChanged
        ' The lookup runs only when the text reaches MaxLength, which happens when the full key is
        ' typed or when the KeyDown handler pads it.
        If Len(txtAlm.Text) = txtAlm.MaxLength Then
            Proceso_claveAlm()
            txtAlm.Enabled = True : txtFac.Enabled = False : txtCli.Focus()
        End If
    End Sub

    Private Sub txtAlm_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlm.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' An empty box or a value of zero is cleared. Otherwise the box is padded to three
            ' digits, so "7" becomes "007", and that change fires TextChanged.
            If Len(txtAlm.Text) = 0 Or Val(txtAlm.Text) = 0 Then
                txtAlm.Text = "" : txtAlm.Focus()
            Else
                txtAlm.Text = StrDup(3 - Len(txtAlm.Text), "0") + txtAlm.Text
            End If
        End If
    End Sub

    Private Sub txtAlm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlm.KeyPress
        ' Enter, Tab and Escape are swallowed here because KeyDown handles navigation; only digits
        ' and control characters reach the box.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
       Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub chkIva_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        ' Checked means no VAT: the table box is cleared and disabled. Unchecked restores the
        ' default table from the 2nd character of modVecFac, or "1" if that character is missing.
        If chkIva.Checked = True Then
            txtTabIva.Text = "" : lblIva.Text = "" : txtTabIva.Enabled = False
            lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True
            txtTabIva.Text = Mid(modVecFac, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
        End If
        ' Leer_Iva is called in both branches so decPiv matches the new state; the totals are
        ' recalculated only when the grid has rows.
        Call Leer_Iva()
        lblPorIva.Text = Format(decPiv, "#0.0000")
        If davCdx.Count > 0 Then
            Call Calcula_total()
            Call Calcula_TotalExt()
        End If
    End Sub

    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        ' An empty VAT table falls back to table "1" when the box loses focus.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
    End Sub

    Private Sub txtTabIva_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged

        ' A full-length table number reloads the rate, recalculates any existing lines and moves
        ' on to the exchange rate.
        If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
            Call Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
            If davCdx.Count > 0 Then
                Call Calcula_total()
                Call Calcula_TotalExt()
            End If
            txtTca.Focus()
        End If
    End Sub

    Private Sub txtTca_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTca.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub txtTca_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTca.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
        Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            ' The exchange rate also accepts "." and "-" besides digits and control characters.
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        Try
            ' Normalises the rate to four decimals, so "18.5" becomes "18.5000"; text that cannot
            ' be converted becomes "1.0000" before Tipo_de_Cambio runs.
            txtTca.Text = Format(CDec(txtTca.Text), "###0.0000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.0000")
        End Try
        Call Tipo_de_Cambio() : txtTipIns.Focus()
    End Sub

    Private Sub radP_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        ' Switching options fires both radio handlers, so the chosen currency's display routine
        ' runs twice: once for the button that was checked and once for the one that was cleared.
        If radP.Checked = True Then
            Call Exhibe_Pesos()
        Else
            Call Exhibe_Dolares()
        End If
    End Sub

    Private Sub radD_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked = True Then
            Call Exhibe_Dolares()
        Else
            Call Exhibe_Pesos()
        End If
    End Sub

    Private Sub txtFac_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtFac.LostFocus
        ErrorProv.SetError(txtFac, "")
    End Sub

    Private Sub txtCli_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        ' Once the client key is full length, Leer_Cli sets bolExisteCli and strNomCli, and the
        ' handler checks both.
        If Len(txtCli.Text) = txtCli.MaxLength Then 'Valida el cliente
            Call Leer_Cli()
            If bolExisteCli = False Then
                Beep()
                ErrorProv.SetError(txtCli, "No existe el cliente")
                txtCli.Focus()
            Else
                ' A client name starting with "*" is treated as not authorised; the client fields
                ' are cleared and the item section is not enabled.
                If Mid(strNomCli, 1, 1) = "*" Then
                    Beep()
                    MessageBox.Show("Cliente no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    txtCli.Text = "" : lblCli.Text = "" : lblDom.Text = "" : lblCiu.Text = ""
                    txtCli.Focus() : Exit Sub
                End If
                ErrorProv.SetError(txtCli, "")
                Call ActivarInactivar_Insumo(True)
                ' When the 34th character of modVecFac converts to True, the VAT table is taken
                ' from strIvaZon after the client has been read.
                If CBool(Mid(modVecFac, 34, 1)) Then
                    txtTabIva.Text = strIvaZon
                End If
                txtOrd.Focus()
            End If
        End If
    End Sub

    Private Sub txtCli_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCli.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
       Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtCli_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCli.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Pads the client key to five digits, so "12" becomes "00012"; this fires TextChanged
            ' and therefore the lookup.
            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") + txtCli.Text
        End If
    End Sub

    Private Sub txtCli_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.LostFocus
    End Sub

    Private Sub txtOrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyDown
        ' Navigation chain: Enter or Down on the order goes to the agent, and Up or Escape goes
        ' back to the exchange rate.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtAge.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtOrd_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrd.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
        Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub txtOrd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTca.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtAge_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAge.TextChanged
        ' The agent lookup starts at four characters. An unknown agent keeps focus on the box with
        ' an error mark; a known one moves on to the sheet.
        If Len(txtAge.Text) = 4 Then
            Call Leer_Agente()
            If bolExisteAge = True Then
                ErrorProv.SetError(txtAge, "") : txtHoj.Focus()
            Else
                Beep()
                ErrorProv.SetError(txtAge, "No existe el agente")
                txtAge.Focus() : Exit Sub
            End If
        End If
    End Sub

    Private Sub txtAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Pads the agent key to four digits, so "5" becomes "0005", which starts the lookup.
            txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") + txtAge.Text
        End If
    End Sub

    Private Sub txtAge_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAge.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
        Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtAge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtOrd.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtHoj_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHoj.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtTipIns.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtHoj_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHoj.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
        Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtHoj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHoj.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtAge.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtTipIns_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            ' Only item types 0, 1 and 3 are accepted; Val turns the text into a number, so any
            ' other value, or text that gives 0 only by failing to parse, is judged by that
            ' number.
            Select Case Val(txtTipIns.Text)
                Case 0, 1, 3
                    ErrorProv.SetError(txtTipIns, "")
                    txtIns.Focus()
                Case Else
                    Beep()
                    ErrorProv.SetError(txtTipIns, "Tipo de insumo inválido")
                    txtTipIns.Focus()
            End Select
        End If
    End Sub

    Private Sub txtTipIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTipIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtIns.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtTipIns_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTipIns.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
       Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtIns_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        If Len(txtIns.Text) = txtIns.MaxLength Then 'Valida el insumo
            ' When the current item key equals modComent, the line is a free comment: account
            ' validation and the existence checks are skipped, and the description box gets focus
            ' for editing.
            If strClaveIns = modComent Then
                Call Leer_Ins()
                lblIns.Enabled = True : lblIns.Focus()
                lblIns.SelectionStart = Len(lblIns.Text) : Exit Sub
            End If
            ' The accounting check must pass before the item is read; on failure focus stays on
            ' the item box.
            If ValidaCtaContab() = False Then
                txtIns.Focus()
            Else
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtFac, "")
                ErrorProv.SetError(txtCli, "")
                Call Leer_Ins()
                If bolExisteIns = True Then
                    ' An item description starting with "*" is not authorised, and Nuevo_Insumo
                    ' resets the item entry.
                    If Mid(strNomIns, 1, 1) = "*" Then
                        Beep()
                        MessageBox.Show("Insumo no autorizado...", "No autorizado...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Nuevo_Insumo() : Exit Sub
                    End If
                    ErrorProv.SetError(txtIns, "")
                    txtCan.Enabled = True
                    Call Autoriza_Unitario() : btnLimpiar.Visible = True
                    ' The 22nd character of modVecFac set to "1" lets the user edit the
                    ' description before the quantity; otherwise the description is locked and
                    ' focus goes straight to quantity.
                    If Mid(modVecFac, 22, 1) = "1" Then
                        lblIns.Enabled = True : lblIns.Focus()
                        lblIns.SelectionStart = Len(lblIns.Text)
                    Else
                        lblIns.Enabled = False : txtCan.Focus()
                    End If
                Else
                    Beep()
                    ErrorProv.SetError(txtIns, "El insumo no existe")
                    lblIns.Enabled = False : txtCan.Enabled = False
                    txtUni.Enabled = False : txtIns.Focus()
                End If
            End If
        End If
    End Sub

    Private Sub txtIns_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' For comment lines, quantity and unit price are enabled here because the TextChanged
            ' path does not enable them.
            If strClaveIns = modComent Then
                txtCan.Enabled = True : txtUni.Enabled = True
            End If
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
            Else
                ' Pads the item key to five digits, so "314" becomes "00314".
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") + txtIns.Text
            End If
        End If
    End Sub

    Private Sub txtIns_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
       Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub lblIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ErrorProv.SetError(lblIns, "")
            ' Leaving the description with Enter or Down re-enables quantity and price for comment
            ' lines, since their TextChanged path skipped that step.
            If strClaveIns = modComent Then
                txtCan.Enabled = True : txtUni.Enabled = True
            End If
            txtCan.Focus() : Exit Sub
        End If
    End Sub

    Private Sub lblIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lblIns.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) _
        Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If
    End Sub

    Private Sub lblIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyUp
        ' Up or Escape from the description re-enables the type and item boxes and goes back to
        ' the item type.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTipIns.Enabled = True : txtIns.Enabled = True
            txtTipIns.Focus() : Exit Sub
        End If
    End Sub

    Private Sub txtCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                ' Text that is not numeric gives a quantity of 0, which is then shown as "0.0000";
                ' "2.5" is shown as "2.5000".
                decCan = CDec(txtCan.Text)
            Catch ex As Exception
                decCan = 0
            End Try
            txtCan.Text = Format(decCan, "##0.0000").ToString
            ' Non-comment lines are checked first. The later check rejects a zero quantity for
            ' every line, comment lines included, so any line with quantity 0 keeps focus here.
            If strClaveIns <> modComent Then
                If decCan = 0 Then
                    Beep()
                    ErrorProv.SetError(txtCan, "Debe indicar un importe")
                    txtCan.Focus() : Exit Sub
                Else
                    ErrorProv.SetError(txtCan, "")
                    txtUni.Focus()
                End If
            End If
            If decCan = 0 Then
                Beep() : ErrorProv.SetError(txtCan, "Debe indicar un importe") : txtCan.Focus() : Exit Sub
            Else
                ErrorProv.SetError(txtCan, "")
            End If
            txtUni.Focus()
            ' When the 8th character of modVecFac is "0", the line's VAT is set and the line is
            ' registered right after the quantity is entered, without waiting for the unit price.
            If Mid(modVecFac, 8, 1) = "0" Then
                Call Definir_DecIvaIns() : Call Proceso_Registrar()
            End If
        End If
    End Sub

#End Region

End Class
