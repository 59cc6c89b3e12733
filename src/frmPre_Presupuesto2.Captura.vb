' Handles keyboard-driven capture of budget lines (item type and key, description, quantity, unit
' price), plus the lookup menus that feed this form. Each text box's KeyPress filters characters,
' and its KeyDown on Enter or Down validates the value and moves focus. Confirming a quantity or
' price calls Definir_DecIvaIns, then Proceso_Registrar, which leads to Registra_EnGrid, which
' adds or edits a row of davCdx and recalculates totals. Form-level fields carry the state between
' these steps, and bolNuevoCdx chooses between appending a row and overwriting the grid's current
' row. Dialogs hand back their selection through module variables such as modClaveAlm or
' modClaveIns, where an empty value means nothing was chosen.
Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the current item key equals modComent, the line is a free-text comment line, so
    ''' quantity is unlocked and Autoriza_Unitario runs before the key box is normalised.
    ''' </summary>
    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If strClaveIns = modComent Then
                txtCan.Enabled = True
                Autoriza_Unitario()
            End If
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
            Else
                ' Left-pads the key with zeros to five characters, e.g. "42" gets StrDup(3, "0")
                ' and becomes "00042".
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting e.Handled to True drops the character, so Enter, Tab and Escape never reach the box,
    ''' and only digits and control keys such as Backspace are accepted.
    ''' </summary>
    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Confirming the description clears its error mark and moves to quantity, applying the same
    ''' comment-line unlock as the key box.
    ''' </summary>
    Private Sub lblIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ErrorProv.SetError(lblIns, "")
            If strClaveIns = modComent Then
                txtCan.Enabled = True
                Autoriza_Unitario()
            End If
            txtCan.Focus()
        End If
    End Sub
    Private Sub lblIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lblIns.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Up or Escape steps back to the item type, re-enabling the type and key boxes so a different
    ''' item can be entered.
    ''' </summary>
    Private Sub lblIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTipIns.Enabled = True
            txtIns.Enabled = True
            txtTipIns.Focus()
        End If
    End Sub
    ''' <summary>
    ''' The text is converted to Decimal implicitly, so text that cannot be converted throws and is
    ''' treated as 0. It is shown with four decimals, e.g. 2.5 becomes "2.5000".
    ''' </summary>
    Private Sub txtCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decCan = txtCan.Text
            Catch ex As Exception
                decCan = 0
            End Try
            txtCan.Text = Format(decCan, "##0.0000").ToString
            If strClaveIns <> modComent Then
                If decCan = 0 Then
                    Beep()
                    ErrorProv.SetError(txtCan, "Debe indicar un importe")
                    txtCan.Focus()
                    Exit Sub
                Else
                    ErrorProv.SetError(txtCan, "")
                    txtUni.Focus()
                End If
            End If
            ' This second check applies to every line, comment lines included, so a zero quantity
            ' is always rejected before anything is registered.
            If decCan = 0 Then
                Beep()
                ErrorProv.SetError(txtCan, "Debe indicar un importe")
                txtCan.Focus()
                Exit Sub
            Else
                ErrorProv.SetError(txtCan, "")
                txtUni.Focus()
            End If
            ' The line is registered straight from the quantity box as well, using whatever text
            ' is currently in txtUni as the price.
            Definir_DecIvaIns()
            Proceso_Registrar()
        End If
    End Sub
    ''' <summary>
    ''' Picks the tax percentage stored on the line. Unchecked chkIva uses the form-wide decPiv.
    ''' Checked chkIva calls Leer_Costo_PorIva first, which must leave decPorIva filled before it is
    ''' copied.
    ''' </summary>
    Private Sub Definir_DecIvaIns()
        If chkIva.Checked = False Then
            decIvaIns = decPiv
        Else
            Leer_Costo_PorIva()
            decIvaIns = decPorIva
        End If
    End Sub

    ''' <summary>
    ''' Also lets '.' and '-' through but does not check their position or count, so malformed text
    ''' is only caught by the conversion in KeyDown, which turns it into 0.
    ''' </summary>
    Private Sub txtCan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCan.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The converted and dollar-adjusted decUni computed here feeds only the zero-price check,
    ''' because Proceso_Registrar reads txtUni.Text again and does its own conversion.
    ''' </summary>
    Private Sub txtUni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUni.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decUni = txtUni.Text
            Catch ex As Exception
                decUni = 0
            End Try
            If chkDls.Checked = True Then
                decUni = decUni * modTca
            End If
            If strClaveIns <> modComent Then
                ' Zero prices are refused only for non-comment lines and only when character 16 of
                ' modVecFac is "0". Any other value in that position allows them.
                If Mid(modVecFac, 16, 1) = "0" Then
                    If decUni = 0 Then
                        ErrorProv.SetError(txtUni, "No se permite registrar precios en cero.")
                        txtUni.Focus()
                        Exit Sub
                    Else
                        ErrorProv.SetError(txtUni, "")
                    End If
                Else
                    ErrorProv.SetError(txtUni, "")
                End If
            Else
                ErrorProv.SetError(txtUni, "")
            End If
            Definir_DecIvaIns()
            Proceso_Registrar()
        End If
    End Sub

    Private Sub txtUni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUni.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets the user override the tax amount by hand. The total is rebuilt only when staCnx is "1"
    ''' and ValidaCtaContab returns True.
    ''' </summary>
    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decIva = txtIva.Text
            Catch ex As Exception
                decIva = 0
            End Try
            txtIva.Text = Format(decIva, "#,##0.00")
            If staCnx = "1" Then
                If ValidaCtaContab() Then
                    Try
                        decTotSub = lblSub.Text
                    Catch ex As Exception
                        decTotSub = 0
                    End Try
                    ' Subtotal and tax are each rounded to two decimals before being added, e.g.
                    ' 100.004 and 16.006 give 100.00 + 16.01 = 116.01, and Calcular_Pagos then
                    ' works from the new total.
                    decTotSub = System.Math.Round(decTotSub, 2)
                    Try
                        decTotIva = txtIva.Text
                    Catch ex As Exception
                        decTotIva = 0
                    End Try
                    decTotIva = System.Math.Round(decTotIva, 2)
                    decTotTot = decTotSub + decTotIva
                    decTotTot = System.Math.Round(decTotTot, 2)
                    lblTot.Text = Format(decTotTot, "#,##0.00").ToString
                    ErrorProv.SetError(lblTot, "")
                    Calcular_Pagos()
                End If
            End If
            txtIva.Focus()
        End If
    End Sub
    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' The discount is a percentage in the inclusive range 0 to 99.99. A value outside it resets
    ''' decDsc to 0 but leaves the typed text and focus in place. A valid value is formatted, e.g. 5
    ''' becomes "5.00", and it later reduces the price of new lines.
    ''' </summary>
    Private Sub txtDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decDsc = txtDsc.Text
            Catch ex As Exception
                decDsc = 0
            End Try
            If decDsc < 0 Or CType(decDsc, Double) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtDsc, "Descuento inválido")
                decDsc = 0
                txtDsc.Focus()
            Else
                ErrorProv.SetError(txtDsc, "")
                txtDsc.Text = Format(decDsc, "#0.00")
                txtTipIns.Focus()
            End If
        End If
    End Sub

    Private Sub txtDsc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDsc.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else
                e.Handled = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' An empty modClaveAlm after the dialog means nothing was picked. Otherwise the warehouse is
    ''' processed, txtFac is locked, and entry moves on to the client.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        Dim frmNvo As New frmPre_ConsultaAlmacen
        frmNvo.ShowDialog()
        If modClaveAlm = "" Then
            txtAlm.Focus()
        Else
            txtAlm.Text = modClaveAlm
            Proceso_claveAlm()
            txtFac.Enabled = False
            txtCli.Focus()
        End If
    End Sub


    Private Sub mnuAltAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAlm.Click
        Dim frmNvo As New frmPre_AltaAlmacen
        frmNvo.ShowDialog()
        txtAlm.Focus()
    End Sub

    ''' <summary>
    ''' Same pattern for agents: the chosen key is read by Leer_Agente before focus goes to txtHoj.
    ''' </summary>
    Private Sub mnuConAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAge.Click
        Dim frmNvo As New frmPre_ConsultarAgentes
        frmNvo.ShowDialog()
        If modClaveAge = "" Then
            txtAge.Focus()
        Else
            txtAge.Text = modClaveAge
            Leer_Agente()
            txtHoj.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Loads the comment key split into type (first character) and number (the rest). It then puts
    ''' the caret at the end of the description so text can be typed after what is already there.
    ''' </summary>
    Private Sub mnuComent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComent.Click
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2)
        lblIns.Enabled = True
        lblIns.Focus()
        lblIns.SelectionStart = Len(lblIns.Text)
    End Sub

    ''' <summary>
    ''' Leer_Cli must find the client (bolExisteCli) before a grouping can be chosen. The dialog
    ''' returns modClaveGpo and mDescripcion.
    ''' </summary>
    Private Sub mnuConAgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAgr.Click
        Leer_Cli()
        If bolExisteCli = False Then
            Beep()
            ErrorProv.SetError(txtCli, "No existe el cliente")
            txtCli.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtCli, "")
        End If
        Dim frmNvo As New frmPre_ConsultarAgrupaciones2
        frmNvo.ShowDialog()
        txtDescripcion.Text = mDescripcion
        If modClaveGpo = "" Then
            txtTipIns.Focus()
        Else
            Leer_Grupo()
            Exhibe_Cdx3()
            If davCdx3.Count > 0 Then
                ' The connection is opened once for the whole item loop, then closed and disposed
                ' after it.
                cnnBDOpe.ConnectionString = modstrcnnBDOpe 'Conexión con la BDOpe
                cnnBDOpe.Open()
                For intJ = 0 To davCdx3.Count - 1
                    ' Rows are read by position from table tblCdx3 of dasCdx3, up to the count of
                    ' davCdx3. Each row sets strClaveIns and decCan before Leer_Ins2 reads that
                    ' item.
                    dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)
                    strClaveIns = dr4.Item("aIns")
                    decCan = dr4.Item("aCan")
                    Leer_Ins2()
                    If bolExisteIns = True Then
                        ' Items whose description starts with "*" are skipped. The others get the
                        ' form discount, e.g. price 200 with decDsc 10 gives 200 * (1 - 0.1) =
                        ' 180.
                        If Mid(strDes, 1, 1) <> "*" Then
                            decUni = (decUni * (1 - (decDsc / 100)))
                            Registra_EnGrid3()
                        End If
                    End If
                Next
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
                ' After a bulk load the entry fields are cleared, the row buttons are hidden, and
                ' saving is enabled.
                Inicializar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                Me.ActivarInactivar_Grabar(True)
            End If
            txtTipIns.Focus()
        End If
    End Sub


    Private Sub mnuAltAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAge.Click
        Dim frmNvo As New frmPre_AltaAgente
        frmNvo.ShowDialog()
        txtAge.Focus()
    End Sub

    ''' <summary>
    ''' The chosen tax table key is read with Leer_Iva, and focus then moves on to the exchange rate
    ''' box.
    ''' </summary>
    Private Sub mnuConIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        Dim frmNvo As New frmPre_consultarIvas
        frmNvo.ShowDialog()
        If modClaveIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = modClaveIva
            Leer_Iva()
            txtTca.Focus()
        End If
    End Sub

    Private Sub mnuAltIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIva.Click
        Dim frmNvo As New frmPre_AltaIva
        frmNvo.ShowDialog()
        txtTabIva.Focus()
    End Sub

    Private Sub mnuConFacRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacRes.Click
        modRep = 10 '10 = Pre factura.  
        modTip = 0 '0 = Presupuestos
        modStaRep = 1
        modStaRep = 0
    End Sub

    ''' <summary>
    ''' modRep 15 and modTip 0 select the detailed report over budgets. modStaRep stays 1 only while
    ''' the reprint dialog is open.
    ''' </summary>
    Private Sub mnuConFacDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacDet.Click
        modRep = 15 '15 = Pre factura detallada.  
        modTip = 0 '0 = Presupuestos
        modStaRep = 1
        Dim frmRei As New frmPre_ReimprimirFactura
        frmRei.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub mnuModFacCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModFacCom.Click
        Cursor.Current = Cursors.WaitCursor
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub mncCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncCli.Click
        Dim frmNvo As New frmPre_ConsultaClientes
        frmNvo.ShowDialog()
        If modClaveCli = "" Then
            txtCli.Focus()
        Else
            txtCli.Text = modClaveCli
        End If
    End Sub

    ''' <summary>
    ''' mProCli is 1 only while the client entry dialog is open. txtCli then takes whatever
    ''' modClaveCli holds.
    ''' </summary>
    Private Sub mnuAltCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltCli.Click
        mProCli = 1
        Dim frmNvo As New frmPre_AltaClientes
        frmNvo.ShowDialog()
        txtCli.Text = modClaveCli
        mProCli = 0
    End Sub

    ''' <summary>
    ''' modTip tells the lookup which item type to list: 4 when the type box is empty, otherwise Val
    ''' of its text, which gives 0 for non-numeric text. The returned key is split into type and
    ''' number.
    ''' </summary>
    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            modTip = Val(txtTipIns.Text)
        End If
        Dim frmNvo As New frmPre_ConsultaInsumos
        frmNvo.ShowDialog()
        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
        End If
    End Sub

    ''' <summary>
    ''' modSer passes the chkSer state to the series lookup as "1" or "0".
    ''' </summary>
    Private Sub mnuConSer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSer.Click
        If chkSer.Checked = True Then
            modSer = "1"
        Else
            modSer = "0"
        End If
        Dim frmNvo As New frmPre_ConsultarSeries
        frmNvo.ShowDialog()
        If modClaveSerie = "" Then
            lblIns.Focus()
        Else
            strNumSer = modClaveSerie.Trim
            Leer_Serie()
            ' Customs and import-document fields left as Nothing become empty strings, because
            ' calling Trim on Nothing would raise an exception.
            If strAduPed = Nothing Then
                strAduPed = ""
            End If
            If strNumPed = Nothing Then
                strNumPed = ""
            End If
            ' Appends the series and import-document data to the description, e.g. "Motor. S123.
            ' Ped 456 - date - customs".
            strLblInsAnt = Me.lblIns.Text.Trim & ". " & strNumSer & ". Ped " & strNumPed.Trim & " - " & strFecPed.Trim & " - " & strAduPed.Trim
            ' The description is capped at 250 characters. A longer result keeps only its first
            ' 250 characters and shows a truncation warning on lblIns.
            If Len(strLblInsAnt) > 250 Then
                strLblInsAnt = Mid(strLblInsAnt, 1, 250)
                ErrorProv.SetError(lblIns, "Texto truncado.  Excede los 250 caracteres")
            Else
                ErrorProv.SetError(lblIns, "")
            End If
            lblIns.Text = strLblInsAnt
            lblIns.Focus()
            lblIns.SelectionStart = Len(lblIns.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same append-and-cap as the series lookup, using only the import-document data read by
    ''' Leer_Pedimento.
    ''' </summary>
    Private Sub mnuConPed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConPed.Click
        Dim frmNvo As New frmPre_ConsultarPedimentos
        frmNvo.ShowDialog()
        If modClavePedimento = "" Then
            lblIns.Focus()
        Else
            Leer_Pedimento()
            strLblInsAnt = Me.lblIns.Text.Trim & ". Ped " & strNumPed & " - " & strFecPed & " - " & strAduPed
            If Len(strLblInsAnt) > 250 Then
                strLblInsAnt = Mid(strLblInsAnt, 1, 250)
                ErrorProv.SetError(lblIns, "Texto truncado.  Excede los 250 caracteres")
            Else
                ErrorProv.SetError(lblIns, "")
            End If
            Me.lblIns.Text = strLblInsAnt
            lblIns.Focus()
            lblIns.SelectionStart = Len(lblIns.Text)
        End If
    End Sub

    Private Sub mnuAltIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIns.Click
        Dim frmNvo As New frmPre_AltaInsMp
        frmNvo.ShowDialog()
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' modTip 0 limits the lookup to budgets. The chosen modClave must pass ValidaFactura before
    ''' Proceso_CargarOrdenDeCompra copies its pending lines into davCdx.
    ''' </summary>
    Private Sub mnuConOrdCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConOrdCom.Click
        Cursor.Current = Cursors.WaitCursor
        modTip = 0
        Dim frmNvo As New frmPre_ConsultarPresupuestos
        frmNvo.ShowDialog()
        If modClave = "" Then
            txtTipIns.Focus()
        Else
            If ValidaFactura() Then
                Proceso_CargarOrdenDeCompra()
                If davCdx.Count > 0 Then
                    Inicializar_Insumo()
                    btnBorrar.Visible = False
                    btnGrabar.Visible = False
                    btnLimpiar.Visible = False
                    Me.ActivarInactivar_Grabar(True)
                    Try
                    Catch ex As Exception
                    End Try
                Else
                    ' No rows loaded means nothing is left to supply. The message shows characters
                    ' 5 to 10 of modClave as the budget number.
                    MessageBox.Show("El presupuesto " & Mid(modClave, 5, 6) & "," & Chr(13) & "ya fue surtido totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The document number is kept across Inicializar_Campos and Exhibe_Parametros
                    ' and written back afterwards, so the reset does not lose it.
                    strFac = txtFac.Text
                    Inicializar_Campos()
                    Inicializar_Insumo()
                    Exhibe_Parametros()
                    txtFac.Text = strFac
                End If
            End If
        End If
        txtTipIns.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' The clicked row index is saved before the totals are recalculated and restored afterwards,
    ''' so the row the user clicked is the one whose values are loaded into the inputs.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Dim intI As Integer
        intI = grdCdx.CurrentRowIndex
        Calcula_total()
        Calcular_Pagos()
        grdCdx.CurrentRowIndex = intI
        If davCdx.Count > 0 Then
            strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
            txtTipIns.Text = Mid(strClaveIns, 1, 1)
            txtIns.Text = Mid(strClaveIns, 2)
            lblIns.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim
            txtCan.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")), "##0.0000").ToString
            lblUni.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco").ToString.Trim
            txtUni.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni")), "##0.0000").ToString
            ' Stock is shown only when character 20 of modVecFac is "1".
            If Mid(modVecFac, 20, 1) = "1" Then
                Exhibe_Existencia()
            End If
            Autoriza_Unitario()
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            btnGrabar.Visible = True
            ActivarInactivar_Grabar(False)
            ' Clearing bolNuevoCdx makes the next registration overwrite this grid row instead of
            ' appending a new one.
            bolNuevoCdx = False
            txtCan.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Resets the header and item fields. Saving stays enabled only if the grid still holds lines.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Inicializar_Campos()
        Exhibe_Parametros()
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        txtFac.Focus()
    End Sub
    ''' <summary>
    ''' Writes the edited line through Registra_EnGrid, which adds or overwrites depending on
    ''' bolNuevoCdx, then returns to a blank item entry.
    ''' </summary>
    Private Sub Proceso_BorraModifica()
        Registra_EnGrid()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        Inicializar_Insumo()
        txtTipIns.Focus()
    End Sub
    ''' <summary>
    ''' Exchange rate and discount apply only to new lines. Rows loaded by grdCdx_Click already hold
    ''' the stored, converted aUni, so applying them again would compound them. For example, 10
    ''' dollars at modTca 20 with 5% discount gives 200 * 0.95 = 190, and a quantity of 3 gives
    ''' decExt 570.
    ''' </summary>
    Private Sub Proceso_Registrar()
        Try
            decUni = txtUni.Text
        Catch ex As Exception
            decUni = 0
        End Try
        If chkDls.Checked = True And bolNuevoCdx = True Then
            decUni = decUni * modTca
        End If
        If bolNuevoCdx = True Then
            decUni = decUni * (1 - (decDsc / 100))
        End If
        txtUni.Text = Format(decUni, "#,##0.0000").ToString
        decExt = decCan * decUni
        Registra_EnGrid()
        Nuevo_Insumo()
    End Sub
    Private Sub Nuevo_Insumo()
        Inicializar_Insumo()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        ActivarInactivar_Grabar(True)
        txtTipIns.Focus()
    End Sub
    ''' <summary>
    ''' Tipo_de_Cambio runs before the amount is recomputed. decExt is quantity times unit price,
    ''' and aIva is decExt times the line percentage over 100, e.g. 570 * 16 / 100 = 91.2.
    ''' </summary>
    Private Sub Registra_EnGrid()
        Dim drmNvo As DataRowView
        Tipo_de_Cambio()
        decExt = decCan * decUni
        If bolNuevoCdx = True Then
            'Nuevo
            Try
                drmNvo = davCdx.AddNew()
                drmNvo.BeginEdit()
                drmNvo.Item("aIns") = strClaveIns.Trim
                drmNvo.Item("aTxt") = lblIns.Text.Trim
                drmNvo.Item("aCan") = decCan
                drmNvo.Item("aUco") = lblUni.Text.Trim
                drmNvo.Item("aUni") = decUni
                drmNvo.Item("aExt") = decExt
                drmNvo.Item("aTiv") = strTiv
                drmNvo.Item("aIva") = ((decExt * decIvaIns) / 100)
                ' New lines start with aSur at 0.
                drmNvo.Item("aSur") = 0
                drmNvo.EndEdit()
            Catch ex As Exception
                ' Errors are shown to the user and not rethrown, so Calcula_total and the flag
                ' reset below still run.
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            'Modificado
            Try
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns") = strClaveIns.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt") = lblIns.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan") = decCan
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco") = lblUni.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni") = decUni
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt") = decExt
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aTiv") = strTiv
                davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = ((decExt * decIvaIns) / 100)
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
        Calcula_total()
        ' The default mode goes back to adding, so only a grid click switches one registration to
        ' editing.
        bolNuevoCdx = True
    End Sub
    ''' <summary>
    ''' Payments are recalculated before saving. Dollar documents are converted to pesos first, and
    ''' strClavePol is cleared before Grabar_Doc runs.
    ''' </summary>
    Private Sub Proceso_Grabar()
        Calcular_Pagos()
        If radD.Checked = True Then
            Convierte_a_Pesos()
        End If
        strClavePol = ""
        Grabar_Doc()
        Beep()
    End Sub
    ''' <summary>
    ''' After saving, the form is reset, and saving is enabled only if davCdx still has rows.
    ''' </summary>
    Private Sub Finalizar_grabar()
        Inicializar_Campos()
        Exhibe_Parametros()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        txtFac.Focus()
    End Sub

End Class
