' Keyboard and menu handlers for a document-entry form that captures line items (type plus number,
' description, quantity, unit price, discount and tax rate) into the DataView davCdx shown in
' grdCdx and keeps its totals up to date. Entry runs field by field: txtTipIns and txtIns, then
' lblIns, then txtCan, then txtUni, whose Enter calls Definir_DecIvaIns and Proceso_Registrar,
' which end in Registra_EnGrid and the total routines. The handlers share form-level state such as
' strClaveIns, decCan, decUni, decDsc, decIvaIns and the bolNuevoCdx flag. A grid click clears
' that flag so the next registration updates the clicked row instead of adding one. Menu items
' open modal lookup dialogs that return their choice in module variables, where an empty string
' means nothing was chosen.
Option Strict Off
Option Explicit On 
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#Region " Controles "

#End Region

#End Region

    ''' <summary>
    ''' Enter or Down pads the number with leading zeros to five characters, so "42" becomes
    ''' "00042". When the box is empty, focus stays here and the text is left alone.
    ''' </summary>
    Private Sub txtIns_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
                Exit Sub
            End If

            txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed so they insert no character, because navigation happens
    ''' in KeyDown. Every other character except digits and control keys is rejected.
    ''' </summary>
    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else : e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down moves from the description to the quantity. When the current key equals
    ''' modComent (a free-text comment line), the quantity and price boxes are explicitly enabled
    ''' first.
    ''' </summary>
    Private Sub lblIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ErrorProv.SetError(lblIns, "")

            If strClaveIns = modComent Then
                txtCan.Enabled = True
                txtUni.Enabled = True
            End If
            txtCan.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only blocks Enter, Tab and Escape from being typed into the description. All other text
    ''' passes through.
    ''' </summary>
    Private Sub lblIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lblIns.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
        End If
    End Sub

    ''' <summary>
    ''' Up or Escape goes back to the type field and re-enables both key fields, so the key can be
    ''' changed.
    ''' </summary>
    Private Sub lblIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lblIns.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTipIns.Enabled = True
            txtIns.Enabled = True
            txtTipIns.Focus()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Text that does not parse becomes zero, and zero is refused with a beep and an error mark. A
    ''' valid value is shown with four decimals, so "2.5" becomes "2.5000".
    ''' </summary>
    Private Sub txtCan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCan.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decCan = CType(txtCan.Text, Decimal)
            Catch ex As Exception
                decCan = Decimal.Zero
            End Try

            txtCan.Text = Format(decCan, "##0.0000").ToString
            If decCan = Decimal.Zero Then
                Call Beep()
                ErrorProv.SetError(txtCan, "Debe indicar un importe")
                txtCan.Focus()
                Exit Sub
            Else
                ErrorProv.SetError(txtCan, "")
            End If
            txtUni.Focus()
            ' When the eighth character of modVecFac is "0", the line is registered from the
            ' quantity field without waiting for a price entry. Proceso_Registrar then takes
            ' whatever price is already in txtUni.
            If Mid(modVecFac, 8, 1) = "0" Then
                Call Definir_DecIvaIns()
                Call Proceso_Registrar()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Chooses the tax percentage for the line. With chkIva unchecked it uses decPiv; checked, it
    ''' calls Leer_Costo_PorIva and uses decPorIva. Registra_EnGrid later stores aIva as decExt *
    ''' decIvaIns / 100.
    ''' </summary>
    Private Sub Definir_DecIvaIns()
        If chkIva.Checked = False Then
            decIvaIns = decPiv
        Else
            Call Leer_Costo_PorIva()
            decIvaIns = decPorIva
        End If
    End Sub

    ''' <summary>
    ''' Quantity accepts digits, control keys, "." and "-". Enter, Tab and Escape are swallowed.
    ''' </summary>
    Private Sub txtCan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCan.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else : e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down validates the price and registers the line. Unparseable text becomes zero.
    ''' </summary>
    Private Sub txtUni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUni.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decUni = CType(txtUni.Text, Decimal)
            Catch ex As Exception
                decUni = Decimal.Zero
            End Try
            ' With dollars checked, the price is multiplied by modTca, so 10 at a rate of 17.5
            ' gives 175. Proceso_Registrar parses txtUni.Text again, so this converted value only
            ' feeds the zero check below.
            If chkDls.Checked = True Then
                decUni = decUni * modTca
            End If
            ' A zero price is refused only for non-comment lines and only when the sixteenth
            ' character of modVecFac is "0". Comment lines, or that flag set, let zero through.
            If strClaveIns <> modComent And Mid(modVecFac, 16, 1) = "0" Then
                If decUni = Decimal.Zero Then
                    ErrorProv.SetError(txtUni, "No se permite registrar precios en cero.")
                    txtUni.Focus()
                    Exit Sub
                Else
                    ErrorProv.SetError(txtUni, "")
                End If

            Else
                ErrorProv.SetError(txtUni, "")
            End If
            Call Definir_DecIvaIns()
            Call Proceso_Registrar()
        End If
    End Sub

    Private Sub txtUni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUni.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else : e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down reformats the manually typed tax amount. The grand total is recomputed only
    ''' when staCnx is "1" and ValidaCtaContab returns True.
    ''' </summary>
    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decIva = CType(txtIva.Text, Decimal)
            Catch ex As Exception
                decIva = Decimal.Zero
            End Try
            txtIva.Text = Format(decIva, "#,##0.00")
            If staCnx = "1" Then
                If ValidaCtaContab() = True Then
                    Try
                        decTotSub = CDec(lblSub.Text)
                    Catch ex As Exception
                        decTotSub = Decimal.Zero
                    End Try
                    Try
                        decTotIva = CType(txtIva.Text, Decimal)
                    Catch ex As Exception
                        decTotIva = Decimal.Zero
                    End Try

                    ' Grand total is the subtotal label plus the tax, rounded to two decimals, so
                    ' 1,000.00 + 160.00 gives 1,160.00. Unparseable parts count as zero.
                    decTotTot = decTotSub + decTotIva
                    decTotTot = Math.Round(decTotTot, 2)
                    lblTot.Text = Format(decTotTot, "#,##0.00").ToString
                    ErrorProv.SetError(lblTot, "")
                    Call Calcula_TotalExt()
                End If
            End If
            txtIva.Focus()
        End If
    End Sub

    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else : e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' The discount must lie between 0 and 99.99 inclusive. An out-of-range value is reset to zero
    ''' and focus stays here. A valid one is later applied as price * (1 - decDsc/100), so 10 keeps
    ''' 90% of the price.
    ''' </summary>
    Private Sub txtDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decDsc = CType(txtDsc.Text, Decimal)
            Catch ex As Exception
                decDsc = Decimal.Zero
            End Try

            If decDsc < Decimal.Zero Or decDsc > 99.99 Then
                Call Beep()
                ErrorProv.SetError(txtDsc, "Descuento inválido")
                decDsc = Decimal.Zero
                txtDsc.Focus()
                Exit Sub
            Else
                ErrorProv.SetError(txtDsc, "")
                txtDsc.Text = Format(decDsc, "#0.00")
                txtTipIns.Focus()
            End If
        End If
    End Sub

    Private Sub txtDsc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDsc.KeyPress
        If e.KeyChar = CChar(ChrW(Keys.Enter)) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
            Else : e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Warehouse lookup. On a selection the warehouse is processed, the document number box is
    ''' locked and focus moves to the client.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        Dim frmCA As New frmPre_ConsultaAlmacen()
        frmCA.ShowDialog()
        If modClaveAlm = "" Then
            txtAlm.Focus()
        Else
            txtAlm.Text = modClaveAlm
            Call Proceso_claveAlm()
            txtFac.Enabled = False
            txtCli.Focus()
        End If
    End Sub

    Private Sub mnuAltAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAlm.Click
        Dim frmAA As New frmPre_AltaAlmacen()
        frmAA.ShowDialog()
        txtAlm.Focus()
    End Sub

    ''' <summary>
    ''' Agent lookup. An empty modClaveAge means the dialog was closed without a choice.
    ''' </summary>
    Private Sub mnuConAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAge.Click
        Dim frmCA As New frmPre_ConsultarAgentes()
        frmCA.ShowDialog()
        If modClaveAge = "" Then
            txtAge.Focus()
        Else
            txtAge.Text = modClaveAge
            Call Leer_Agente()
            txtHoj.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Adds every item of a chosen group as lines. The client must exist first, otherwise nothing
    ''' is added.
    ''' </summary>
    Private Sub mnuConAgr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAgr.Click
        Call Leer_Cli()
        If bolExisteCli = False Then
            Call Beep()
            ErrorProv.SetError(txtCli, "No existe el cliente")
            txtCli.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtCli, "")
        End If

        Dim frmCA As New frmPre_ConsultarAgrupaciones()
        frmCA.ShowDialog()
        If modClaveGpo = "" Then
            txtTipIns.Focus()
            Exit Sub
        End If

        ' Leer_Grupo and Exhibe_Cdx3 fill tblCdx3. Each row supplies strClaveIns and decCan before
        ' Leer_Ins2 runs, and rows whose item is not found (bolExisteIns False) are skipped.
        Call Leer_Grupo()
        Call Exhibe_Cdx3()

        If davCdx3.Count > 0 Then
            For intJ = 0 To davCdx3.Count - 1
                dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)

                strClaveIns = dr4("aIns")
                decCan = dr4("aCan")
                Call Leer_Ins2()

                If bolExisteIns = True Then
                    ' The current decUni is reduced by the form discount before the row is added
                    ' through Registra_EnGrid3. With decDsc 5, a price of 100 becomes 95.
                    decUni = decUni * (1 - (decDsc / 100))
                    Call Registra_EnGrid3()
                End If
            Next
            ' After a bulk load, the single-line edit buttons are hidden and saving is enabled.
            Call Inicializar_Insumo()
            btnBorrar.Visible = False
            btnGrabar.Visible = False
            btnLimpiar.Visible = False
            ActivarInactivar_Grabar(True)
        End If
        txtTipIns.Focus()
    End Sub

    Private Sub mnuAltAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAge.Click
        Dim frmAA As New frmPre_AltaAgente()
        frmAA.ShowDialog()
        txtAge.Focus()
    End Sub

    ''' <summary>
    ''' Tax table lookup. On a selection the table is read and focus jumps to the exchange-rate
    ''' field.
    ''' </summary>
    Private Sub mnuConIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        Dim frmCI As New frmPre_consultarIvas()
        frmCI.ShowDialog()
        If modClaveIva = "" Then
            txtTabIva.Focus()
        Else
            txtTabIva.Text = modClaveIva
            Call Leer_Iva()
            txtTca.Focus()
        End If
    End Sub

    Private Sub mnuAltIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIva.Click
        Dim frmAI As New frmPre_AltaIva()
        frmAI.ShowDialog()
        txtTabIva.Focus()
    End Sub

    Private Sub mnuConFacRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        modRep = 10
        modTip = 0
        modStaRep = 1

        modStaRep = 0
    End Sub

    Private Sub mnuConFacDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        modRep = 15
        modTip = 0
        modStaRep = 1

        modStaRep = 0
    End Sub

    Private Sub mnuModFacCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Client lookup. The chosen key is read at once through Leer_Cli.
    ''' </summary>
    Private Sub mncCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncCli.Click
        Dim frmCC As New frmPre_ConsultaClientes()
        frmCC.ShowDialog()
        If modClaveCli = "" Then
            txtCli.Focus()
            Exit Sub
        End If
        txtCli.Text = modClaveCli
        Call Leer_Cli()
    End Sub
    Private Sub mnuAltCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltCli.Click
        ' mProCli is set to 0 before the client entry dialog opens.
        mProCli = 0
        Dim frmAC As New frmPre_AltaClientes()
        frmAC.ShowDialog()
        txtCli.Focus()
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click

        ' An empty type field opens the item lookup filtered by type 4. Otherwise the typed type
        ' is used.
        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            modTip = Val(txtTipIns.Text)
        End If
        Dim frmCI As New frmPre_ConsultaInsumos()
        frmCI.ShowDialog()
        If modClaveIns = "" Then
            txtIns.Focus()
            Exit Sub
        Else
            ' The returned key is split: its first character is the type and the rest is the
            ' number, so "300042" gives "3" and "00042".
            txtTipIns.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
            Exit Sub
        End If

    End Sub
    Private Sub mnuAltIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIns.Click
        Dim frmAI As New frmPre_AltaInsMp()
        frmAI.ShowDialog()
        txtTipIns.Focus()
    End Sub
    Private Sub mnuConPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConPre.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        modTip = 0

        Dim frmCP As New frmPre_ConsultarPresupuestos()
        frmCP.ShowDialog()
        If modClave = "" Then
            txtFac.Focus()
        Else
            ' The returned key is split: characters 1 to 4 go to lblAno and characters 5 to 10 are
            ' the document number.
            lblAno.Text = Mid(modClave, 1, 4)
            txtFac.Text = Mid(modClave, 5, 6)
        End If
        txtCli.Focus()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads an existing document's pending lines into the grid after ValidaFactura accepts the
    ''' chosen key.
    ''' </summary>
    Private Sub mnuConOrdCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConOrdCom.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        modTip = 0

        Dim frmCP As New frmPre_ConsultarPresupuestos()
        frmCP.ShowDialog()
        If modClave = "" Then
            txtTipIns.Focus()
        ElseIf ValidaFactura() = True Then
            Call Proceso_CargarPresupuesto()

            If davCdx.Count > 0 Then
                Call Inicializar_Insumo()
                btnBorrar.Visible = False
                btnGrabar.Visible = False
                btnLimpiar.Visible = False
                ActivarInactivar_Grabar(True)
                Try
                Catch ex As Exception

                End Try

            Else
                ' An empty grid after loading means nothing is pending. The form is reset, and the
                ' document number is carried across the reset through strFac.
                MessageBox.Show("El presupuesto " & Mid(modClave, 5, 6) & "," & vbCr & "ya fue surtido totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                strFac = txtFac.Text
                Call Inicializar_Campos()
                Call Inicializar_Insumo()
                Call Exhibe_Parametros()
                txtFac.Text = strFac
            End If
        End If
        txtTipIns.Focus()
        Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub mnuConSer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSer.Click
        Dim frmConSer As New frmPre_ConsultarSeries()
        frmConSer.ShowDialog()
        If modClaveSerie = "" Then
            lblIns.Focus()
            Exit Sub
        End If
        ' Appends the chosen series and its pedimento number, date and customs office to the
        ' description.
        strNumSer = modClaveSerie.Trim
        Call Leer_Serie()
        ' Nothing values are turned into "" so the Trim calls below do not fail on a null string.
        If strAduPed = Nothing Then
            strAduPed = ""
        End If

        If strNumPed = Nothing Then
            strNumPed = ""
        End If

        strLblInsAnt = lblIns.Text.Trim & ". " & strNumSer & ". " & "Ped " & strNumPed.Trim & " - " & strFecPed.Trim & " - " & strAduPed.Trim
        ' The description is capped at 250 characters, and an error mark warns when text was cut.
        ' The caret is then put at the end so the user can keep typing.
        If Len(strLblInsAnt) > 250 Then
            strLblInsAnt = Mid(strLblInsAnt, 1, 250)
            ErrorProv.SetError(lblIns, "Texto truncado.  Excede los 250 caracteres")
        Else
            ErrorProv.SetError(lblIns, "")
        End If
        lblIns.Text = strLblInsAnt
        lblIns.Focus()
        lblIns.SelectionStart = Len(lblIns.Text)
    End Sub

    Private Sub mnuConPed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConPed.Click
        Dim frmConPed As New frmPre_ConsultarPedimentos()
        frmConPed.ShowDialog()
        If modClavePedimento = "" Then
            lblIns.Focus()
            Exit Sub
        End If
        ' Same as the series option but without a series number, and the pedimento parts are
        ' appended untrimmed.
        Call Leer_Pedimento()
        strLblInsAnt = lblIns.Text.Trim & ". " & "Ped " & strNumPed & " - " & strFecPed & " - " & strAduPed
        If Len(strLblInsAnt) > 250 Then
            strLblInsAnt = Mid(strLblInsAnt, 1, 250)
            ErrorProv.SetError(lblIns, "Texto truncado.  Excede los 250 caracteres")
        Else
            ErrorProv.SetError(lblIns, "")
        End If
        lblIns.Text = strLblInsAnt
        lblIns.Focus()
        lblIns.SelectionStart = Len(lblIns.Text)
    End Sub

    ''' <summary>
    ''' Turns the current line into a comment line by loading modComent's type and number. The
    ''' description is then opened for free text with the caret at the end.
    ''' </summary>
    Private Sub mnuComent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComent.Click
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2)
        lblIns.Enabled = True
        lblIns.Focus()
        lblIns.SelectionStart = Len(lblIns.Text)
    End Sub


    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ':::::: G R I D S ::::::::::::::::::::::::::::::::::::::::::::::::::::::::::::
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private Sub grdCdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        ' The current row index is saved before the totals are recalculated and is restored
        ' afterwards, so the clicked row is the one loaded below.
        Dim i As Int32
        i = grdCdx.CurrentRowIndex
        Call Calcula_total()
        Call Calcula_TotalExt()
        grdCdx.CurrentRowIndex = i
        If davCdx.Count > 0 Then
            ' Copies the clicked row into the edit fields, with quantity and price shown to four
            ' decimals.
            strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex)("aIns").ToString.Trim
            txtTipIns.Text = Mid(strClaveIns, 1, 1)
            txtIns.Text = Mid(strClaveIns, 2)
            lblIns.Text = davCdx.Item(grdCdx.CurrentRowIndex)("aTxt").ToString.Trim
            txtCan.Text = Format(CType(davCdx.Item(grdCdx.CurrentRowIndex)("aCan"), Decimal), "##0.0000").ToString
            lblUni.Text = davCdx.Item(grdCdx.CurrentRowIndex)("aUco").ToString.Trim
            txtUni.Enabled = True
            txtUni.Text = Format(CType(davCdx.Item(grdCdx.CurrentRowIndex)("aUni"), Decimal), "##0.0000").ToString
            ' Stock is shown only when the twentieth character of modVecFac is "1".
            If Mid(modVecFac, 20, 1) = "1" Then
                Call Exhibe_Existencia()
            End If
            Call Autoriza_Unitario()
            grdCdx.Select(grdCdx.CurrentRowIndex)
            btnBorrar.Visible = True
            btnGrabar.Visible = True
            ActivarInactivar_Grabar(False)

            ' Clearing bolNuevoCdx makes the next Registra_EnGrid overwrite this row instead of
            ' adding a new one.
            bolNuevoCdx = False
            txtCan.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cancels the current entry. Saving stays enabled only when the grid still holds rows.
    ''' </summary>
    Private Sub Proceso_cancelar()
        Call Inicializar_Campos()
        Call Exhibe_Parametros()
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
    ''' Writes the edit fields back through Registra_EnGrid, which updates the selected row when
    ''' bolNuevoCdx is False, then clears the entry fields.
    ''' </summary>
    Private Sub Proceso_BorraModifica()
        Call Registra_EnGrid()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        Call Inicializar_Insumo()
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' Re-reads the price from txtUni and converts it for new lines only. Rows loaded from the grid
    ''' already hold a converted, discounted price.
    ''' </summary>
    Private Sub Proceso_Registrar()
        Try
            decUni = CType(txtUni.Text, Decimal)
        Catch ex As Exception
            decUni = Decimal.Zero
        End Try
        If bolNuevoCdx = True Then
            If chkDls.Checked = True Then
                decUni = decUni * modTca
            End If
            ' For a new line of 10 dollars at a rate of 20 with a 5% discount, the price is 10 *
            ' 20 * 0.95 = 190.
            decUni = decUni * (1 - (decDsc / 100))
        End If
        txtUni.Text = Format(decUni, "#,##0.0000").ToString
        decExt = decCan * decUni

        Call Registra_EnGrid()
        Call Inicializar_Insumo()

        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        ActivarInactivar_Grabar(True)
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' Tipo_de_Cambio is called first, then the extension is quantity times price. A quantity of 3
    ''' at 190 gives 570, and at 16% tax aIva is 91.2.
    ''' </summary>
    Private Sub Registra_EnGrid()

        Call Tipo_de_Cambio()
        decExt = decCan * decUni

        If bolNuevoCdx = True Then
            Try
                ' New rows are appended through the view with aSur set to 0. Errors are only shown
                ' in a message box, so the grid may miss the line.
                Dim drvCdx As DataRowView = davCdx.AddNew()
                drvCdx.BeginEdit()

                drvCdx("aIns") = strClaveIns.Trim
                drvCdx("aTxt") = lblIns.Text.Trim
                drvCdx("aCan") = decCan
                drvCdx("aUco") = lblUni.Text.Trim
                drvCdx("aUni") = decUni
                drvCdx("aExt") = decExt
                drvCdx("aTiv") = strTiv
                drvCdx("aIva") = (decExt * decIvaIns) / 100
                drvCdx("aSur") = 0

                drvCdx.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else
            Try
                ' The edit branch overwrites the row at grdCdx.CurrentRowIndex, the row selected
                ' by the last grid click. aSur is left untouched.
                davCdx.Item(grdCdx.CurrentRowIndex)("aIns") = strClaveIns.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aTxt") = lblIns.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aCan") = decCan
                davCdx.Item(grdCdx.CurrentRowIndex)("aUco") = lblUni.Text.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aUni") = decUni
                davCdx.Item(grdCdx.CurrentRowIndex)("aExt") = decExt
                davCdx.Item(grdCdx.CurrentRowIndex)("aTiv") = strTiv
                davCdx.Item(grdCdx.CurrentRowIndex)("aIva") = (decExt * decIvaIns) / 100

            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If

        Call Calcula_total()
        Call Calcula_TotalExt()
        ' Resetting the flag means every later registration adds a new row unless another grid
        ' click clears it.
        bolNuevoCdx = True

    End Sub

    Private Sub Proceso_Grabar()

        ' With radD checked, amounts are converted to pesos before saving. strClavePol is cleared
        ' for Grabar_Doc.
        If radD.Checked Then
            Call Convierte_a_Pesos()
        End If
        strClavePol = ""
        Try
            decAnt = CType(txtAnt.Text, Decimal)
        Catch ex As Exception
            decAnt = Decimal.Zero
        End Try
        ' The balance is the grand total minus the advance in txtAnt, so 1,160 - 200 gives 960. An
        ' unparseable advance counts as zero.
        mDecSal = decTotTot - decAnt

        Call Grabar_Doc()

        Beep()
    End Sub

    ''' <summary>
    ''' Resets the form after a save. Saving is enabled only if the grid still holds rows.
    ''' </summary>
    Private Sub Finalizar_grabar()
        Call Inicializar_Campos()
        Call Exhibe_Parametros()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else : ActivarInactivar_Grabar(False)
        End If
        txtFac.Focus()
    End Sub

End Class
