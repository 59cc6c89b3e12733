Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets decIvaIns, the percentage rate used for each row's VAT. With chkIva unchecked it is the
    ''' general rate decPiv; when checked, Leer_Costo_PorIva must set decPorIva before it is copied.
    ''' </summary>
    Private Sub Definir_DecIvaIns()
        'Determina la tasa de I.V.A. que aplica en el insumo.
        'Esto servirá para definir si el insumo es a tasa 0 (cero) o a tasa especial del 10%).
        If chkIva.Checked = False Then
            decIvaIns = decPiv
        Else
            'Entonces la tasa de I.V.A. se obtendra de la tabla de ivas.
            Leer_Costo_PorIva()
            decIvaIns = decPorIva
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Esc are swallowed here because the KeyDown handlers act on Enter; otherwise
    ''' only digits, control keys, "." and "-" get through. The text can still be unparseable, e.g.
    ''' "1.2.3", which the KeyDown handlers turn into 0.
    ''' </summary>
    Private Sub txtCan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCan.KeyPress
        'Admite digitos, punto y borrar.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtUni_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUni.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decUni = CDec(txtUni.Text)
            Catch ex As Exception
                decUni = 0
            End Try

            'Convierte a pesos, si lo requiere
            If chkDls.Checked = True Then
                ' This converted value feeds only the zero-price check below; Proceso_Registrar
                ' parses txtUni again and does its own conversion.
                decUni = decUni * modTca
            End If

            'Impide que se guarden precios en $ERO 
            If strClaveIns <> modComent Then
                If Mid(modVecFac, 16, 1) = "0" Then
                    If decUni = 0 Then
                        ErrorProv.SetError(txtUni, "No se permite registrar precios en cero.")
                        txtUni.Focus()
                        Exit Sub
                    End If
                End If
            End If

            ErrorProv.SetError(txtUni, "")

            'Define la tasa de I.V.A. que aplica en el insumo
            Definir_DecIvaIns()

            ' Definir_DecIvaIns runs first so Registra_EnGrid uses this item's VAT rate for the
            ' row's aIva.
            Proceso_Registrar()
        End If
    End Sub

    Private Sub txtUni_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUni.KeyPress
        'Admite digitos, punto y borrar.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The VAT total can be typed over here. The grand total becomes subtotal plus this amount,
    ''' rounded to two decimals, e.g. 1,000.00 + 160.00 = 1,160.00. Totals are recomputed only when
    ''' staCnx is "1" and ValidaCtaContab passes; focus moves to the advance either way.
    ''' </summary>
    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try
                decIva = CDec(txtIva.Text)
            Catch ex As Exception
                decIva = 0
            End Try
            txtIva.Text = Format(decIva, "#,##0.00")

            If staCnx = "1" Then
                If ValidaCtaContab() = True Then
                    Try
                        decTotSub = CDec(lblSub.Text)
                    Catch ex As Exception
                        decTotSub = 0
                    End Try
                    Try
                        decTotIva = CDec(txtIva.Text)
                    Catch ex As Exception
                        decTotIva = 0
                    End Try
                    decTotTot = decTotSub + decTotIva
                    decTotTot = Round(decTotTot, 2)
                    lblTot.Text = Format(decTotTot, "#,##0.00").ToString
                    ' decTotTot is set just above, so the balance is taken from the new total.
                    Calcular_Saldo()
                    ErrorProv.SetError(lblTot, "")

                    'Llena calculos extendidos
                    Calcula_TotalExt()
                End If
            End If
            txtAnt.Focus()
        End If
    End Sub

    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress
        'Admite digitos, punto y borrar.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub


    Private Sub txtAnt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAnt.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Calcular_Saldo()
        End If
    End Sub

    ''' <summary>
    ''' Balance = decTotTot − advance, rounded to two decimals; 1,160.00 − 500.00 = 660.00. An
    ''' unparseable advance counts as 0. An advance larger than the total gives a negative balance,
    ''' which is shown as it is.
    ''' </summary>
    Private Sub Calcular_Saldo()
        Try
            decAnt = CDec(txtAnt.Text)
        Catch ex As Exception
            decAnt = 0
        End Try
        txtAnt.Text = Format(decAnt, "#,##0.00")
        decSal = decTotTot - decAnt
        decSal = Round(decSal, 2)
        lblSal.Text = Format(decSal, "#,##0.00").ToString
        ErrorProv.SetError(lblSal, "")
        txtAnt.Focus()
    End Sub

    Private Sub txtAnt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAnt.KeyPress
        'Admite digitos, punto y borrar.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' The accepted discount percentage is 0 to 99.99 inclusive. An invalid entry is flagged,
    ''' decDsc goes back to 0 and focus stays on the field; the typed text is not cleared.
    ''' </summary>
    Private Sub txtDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDsc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            'Verifica el descuento esté entre 0 y 99.99
            Try
                decDsc = CDec(txtDsc.Text)
            Catch ex As Exception
                decDsc = 0
            End Try
            If decDsc < 0 Or decDsc > 99.99 Then
                Beep()
                ErrorProv.SetError(txtDsc, "Descuento inválido")
                decDsc = 0
                txtDsc.Focus()
            Else
                ErrorProv.SetError(txtDsc, "")
                txtDsc.Text = Format(decDsc, "#0.00")
                'Transfiere el control al siguiente campo
                txtTipIns.Focus()
            End If
        End If
    End Sub

    Private Sub txtDsc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDsc.KeyPress
        'Admite digitos, punto y borrar.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtDesEsp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesEsp.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            'Transfiere el control al siguiente campo
            txtDesLey.Focus()
        End If
    End Sub

    Private Sub txtDesEsp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesEsp.KeyPress
        'No admite sino backspace (borrar) ni enter ni tab.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtDesLey_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDesLey.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            'Transfiere el control al siguiente campo
            dtpFecEnt.Focus()
        End If
    End Sub

    Private Sub txtDesLey_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDesLey.KeyPress
        'No admite sino backspace (borrar) ni enter ni tab.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Once a warehouse is chosen from the lookup, txtFac is disabled.
    ''' </summary>
    Private Sub mnuConAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAlm.Click
        Dim frm As New frmPre_ConsultaAlmacen
        frm.ShowDialog()
        If modClaveAlm = "" Then
            txtAlm.Focus()
            Exit Sub
        End If
        txtAlm.Text = modClaveAlm
        Proceso_claveAlm()
        txtFac.Enabled = False
        txtCli.Focus()
    End Sub

    Private Sub mnuAltAlm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAlm.Click
        Dim frm As New frmPre_AltaAlmacen
        frm.ShowDialog()
        txtAlm.Focus()
    End Sub


    Private Sub mnuConAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConAge.Click
        Dim frm As New frmPre_ConsultarAgentes
        frm.ShowDialog()
        If modClaveAge = "" Then
            txtAge.Focus()
            Exit Sub
        End If
        txtAge.Text = modClaveAge
        Leer_Agente()
        txtHoj.Focus()
    End Sub

    ''' <summary>
    ''' The first character of modComent goes to the type box and the rest to the item box, the same
    ''' split used for item keys elsewhere. lblIns is enabled so the comment text can be typed.
    ''' </summary>
    Private Sub mnuComent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuComent.Click
        'Pega comentario en la descripción 
        txtTipIns.Text = Mid(modComent, 1, 1)
        txtIns.Text = Mid(modComent, 2)
        lblIns.Enabled = True
        lblIns.Focus()
        lblIns.SelectionStart = Len(lblIns.Text)
    End Sub

    ''' <summary>
    ''' Expands a group into grid rows. The client must exist first. Each group row supplies the
    ''' item key and quantity; Leer_Ins2 supplies the price and description.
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

        Dim frm As New frmPre_ConsultarAgrupaciones
        frm.ShowDialog()
        If modClaveGpo = "" Then
            txtTipIns.Focus()
            Exit Sub
        End If

        Leer_Grupo()

        'Exhibe detalle del grupo y entonces registra
        Exhibe_Cdx3()
        If davCdx3.Count > 0 Then
            For intJ = 0 To davCdx3.Count - 1
                ' Rows are read from the table by position up to the view's count, so the view and
                ' the table must hold the same rows in the same order.
                dr4 = dasCdx3.Tables("tblCdx3").Rows(intJ)
                strClaveIns = dr4("aIns")
                decCan = dr4("aCan")
                'Lee del catalogo de insumos
                Leer_Ins2()
                If bolExisteIns = True Then
                    'Verifica que no lo penalice el catálogo de insumos
                    If Mid(strDes, 1, 1) <> "*" Then
                        ' The discount is applied to the catalogue price here, before the row is
                        ' added.
                        decUni = decUni * (1 - (decDsc / 100))
                        Registra_EnGrid3()
                    End If
                End If
            Next
            Inicializar_Insumo()
            btnBorrar.Visible = False
            btnGrabar.Visible = False
            btnLimpiar.Visible = False
            ActivarInactivar_Grabar(True)
        End If
        txtTipIns.Focus()
    End Sub

    Private Sub mnuAltAge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltAge.Click
        Dim frm As New frmPre_AltaAgente
        frm.ShowDialog()
        txtAge.Focus()
    End Sub

    Private Sub mnuConIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIva.Click
        Dim frm As New frmPre_consultarIvas
        frm.ShowDialog()
        If modClaveIva = "" Then
            txtTabIva.Focus()
            Exit Sub
        End If
        txtTabIva.Text = modClaveIva
        Leer_Iva()
        txtTca.Focus()
    End Sub

    Private Sub mnuAltIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIva.Click
        Dim frm As New frmPre_AltaIva
        frm.ShowDialog()
        txtTabIva.Focus()
    End Sub

    Private Sub mnuConFacRes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacRes.Click
        modRep = 10
        modTip = 0
        modStaRep = 1   'Indica que se genera por rango de series
        modStaRep = 0
    End Sub

    Private Sub mnuConFacDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConFacDet.Click
        modRep = 15
        modTip = 0
        modStaRep = 1   'Indica que se genera por rango de series
        Dim frmRei As New frmPre_ReimprimirFactura
        frmRei.ShowDialog()
        modStaRep = 0
    End Sub

    Private Sub mnuModFacCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuModFacCom.Click
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub mncCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mncCli.Click
        Dim frm As New frmPre_ConsultaClientes
        frm.ShowDialog()
        If modClaveCli = "" Then
            txtCli.Focus()
            Exit Sub
        End If
        txtCli.Text = modClaveCli
    End Sub

    Private Sub mnuAltCli_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltCli.Click
        'Asigna 0 a la variable pública mProCli para entonces indicar 
        'al formulario de altas, que es proceso normal (no pago agrupado)
        mProCli = 0
        Dim frm As New frmPre_AltaClientes
        frm.ShowDialog()
        txtCli.Focus()
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        ' With no type typed, modTip is 4; otherwise it is Val of the type text, which is 0 for
        ' text that does not start with a number.
        If Len(txtTipIns.Text) = 0 Then
            modTip = 4
        Else
            modTip = Val(txtTipIns.Text)
        End If

        Dim frm As New frmPre_ConsultaInsumos
        frm.ShowDialog()
        If modClaveIns = "" Then
            txtIns.Focus()
            Exit Sub
        Else
            ' Item keys are one type character followed by the item code.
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

        Dim frm As New frmPre_ConsultarSeries
        frm.ShowDialog()
        If modClaveSerie = "" Then
            lblIns.Focus()
            Exit Sub
        End If

        strNumSer = modClaveSerie.Trim
        Leer_Serie()
        'Imprime Aduana y número del pedimento.
        If strAduPed = Nothing Then
            strAduPed = ""
        End If
        If strNumPed = Nothing Then
            strNumPed = ""
        End If

        strLblInsAnt = lblIns.Text.Trim & ". " & strNumSer & ". Ped " & strNumPed.Trim & " - " & strFecPed.Trim & " - " & strAduPed.Trim

        ' The description is capped at 250 characters; longer text is cut and flagged, not
        ' rejected.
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
        Dim frm As New frmPre_ConsultarPedimentos
        frm.ShowDialog()
        If modClavePedimento = "" Then
            lblIns.Focus()
            Exit Sub
        End If

        Leer_Pedimento()
        strLblInsAnt = lblIns.Text.Trim & ". Ped " & strNumPed & " - " & strFecPed & " - " & strAduPed

        ' Same 250-character cap as the series lookup.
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

    Private Sub mnuAltIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltIns.Click
        Dim frm As New frmPre_AltaInsMp
        frm.ShowDialog()
        txtTipIns.Focus()
    End Sub

    Private Sub mnuConOrdCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConOrdCom.Click
        Cursor.Current = Cursors.WaitCursor     'Prende cursor de relojito hasta que se ejecuta el proceso de registrar. 
        modTip = 0      'Se requiere incializar para el CALL CENTER
        Dim frm As New frmPre_ConsultarPresupuestos
        frm.ShowDialog()
        If modClave = "" Then
            txtTipIns.Focus()
            Exit Sub
        Else
            'Antes de exhibir, verifica que no haya sido facturada parcial ó totalmente.
            If ValidaFactura() = False Then
                'Sale pues aun hay insumos para facturar de la orden de venta
            Else
                ' Loading happens only when ValidaFactura returns True.
                Proceso_CargarOrdenDeCompra()

                ' An empty view after loading means nothing is left to supply. The fields are
                ' reset, but the invoice number in txtFac is kept across Inicializar_Campos.
                If davCdx.Count > 0 Then
                    Inicializar_Insumo()
                    btnBorrar.Visible = False
                    btnGrabar.Visible = False
                    btnLimpiar.Visible = False
                    ActivarInactivar_Grabar(True)
                    Try


                    Catch ex As Exception

                    End Try
                Else
                    ' Characters 5 to 10 of modClave are shown in the message.
                    MessageBox.Show("El presupuesto " & Mid(modClave, 5, 6) & "," & vbCr & "ya fue surtido totalmente.", "Status", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    strFac = txtFac.Text    'Guarda factura que se había dado de alta
                    Inicializar_Campos()
                    Inicializar_Insumo()
                    Exhibe_Parametros()
                    txtFac.Text = strFac    'Recupera la factura que se había dado de alta
                End If
            End If
        End If
        txtTipIns.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Loads the clicked row into the entry fields for editing. The row index is saved before the
    ''' totals are recalculated and put back afterwards, so the row read below is the one the user
    ''' clicked.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        Dim intR As Integer
        intR = grdCdx.CurrentRowIndex
        Calcula_total()
        'Llena calculos extendidos
        Calcula_TotalExt()
        grdCdx.CurrentRowIndex = intR

        ' An empty view has no row to load, so the entry fields are left as they are.
        If davCdx.Count <= 0 Then Exit Sub
        strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns").ToString.Trim
        txtTipIns.Text = Mid(strClaveIns, 1, 1)
        txtIns.Text = Mid(strClaveIns, 2)
        lblIns.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt").ToString.Trim
        txtCan.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan")), "##0.0000").ToString
        lblUni.Text = davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco").ToString.Trim
        txtUni.Enabled = True
        txtUni.Text = Format(CDec(davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni")), "##0.0000").ToString
        'Exhibe existencia
        If Mid(modVecFac, 20, 1) = "1" Then
            Exhibe_Existencia()
        End If
        Autoriza_Unitario()
        grdCdx.Select(grdCdx.CurrentRowIndex)
        btnBorrar.Visible = True
        btnGrabar.Visible = True
        ActivarInactivar_Grabar(False)
        ' False makes the next Registra_EnGrid overwrite this row instead of adding one.
        bolNuevoCdx = False
        txtCan.Focus()
    End Sub

    Private Sub Proceso_cancelar()
        Inicializar_Campos()
        Exhibe_Parametros()
        ' Save stays enabled only while the grid still has rows.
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
    ''' Writes the entry fields back through Registra_EnGrid; after a grid click bolNuevoCdx is
    ''' False, so this overwrites the selected row.
    ''' </summary>
    Private Sub Proceso_BorraModifica()
        Registra_EnGrid()
        btnBorrar.Visible = False
        btnGrabar.Visible = False
        Inicializar_Insumo()
        txtTipIns.Focus()
    End Sub

    ''' <summary>
    ''' Builds the row price from the text: for a new row, the parsed value, times modTca when chkDls
    ''' is checked, then less the percentage discount decDsc; an edited row keeps the parsed value.
    ''' The result is written back to txtUni, so the field then holds the converted, discounted price.
    ''' </summary>
    Private Sub Proceso_Registrar()
        Try
            decUni = CDec(txtUni.Text)
        Catch ex As Exception
            decUni = 0
        End Try

        'Convierte a pesos si lo requiere
        If chkDls.Checked = True And bolNuevoCdx = True Then
            decUni = decUni * modTca
        End If

        'Calcula el subtotal del renglón.
        If bolNuevoCdx = True Then decUni = decUni * (1 - (decDsc / 100))
        txtUni.Text = Format(decUni, "#,##0.0000").ToString
        ' Worked example: 100.0000 typed in dollars, modTca 20 and decDsc 10 give 100 × 20 × 0.90
        ' = 1,800.0000; with decCan 3 the row subtotal is 5,400.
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
    ''' Adds a row when bolNuevoCdx is True, otherwise overwrites the row at grdCdx.CurrentRowIndex.
    ''' decCan, decUni, decIvaIns, strTiv, strClaveIns, lblIns and lblUni must already hold this
    ''' line's values.
    ''' </summary>
    Private Sub Registra_EnGrid()
        Tipo_de_Cambio()
        'Calcula el subtotal final del renglón.
        decExt = decCan * decUni
        If bolNuevoCdx = True Then
            Try
                'Agrega un renglón al final del grid
                With davCdx.AddNew
                    .BeginEdit()
                    .Item("aIns") = strClaveIns.Trim        'Agrega el producto al renglón del grid.
                    .Item("aTxt") = lblIns.Text.Trim        'Agrega la descripción.
                    .Item("aCan") = decCan                  'Agrega la cantidad.
                    .Item("aUco") = lblUni.Text.Trim        'Agrega la unidad de compra.
                    .Item("aUni") = decUni                  'Agrega el costo unitario.
                    .Item("aExt") = decExt                  'Agrega el subtotal del renglón.
                    .Item("aTiv") = strTiv                  'Agrega tipo de I.V.A. según captura del usuario
                    ' decIvaIns is a percentage, so the row tax is decExt × rate / 100; for 5,400
                    ' at 16 this stores 864.
                    .Item("aIva") = (decExt * decIvaIns) / 100                  'Agrega la cantidad de I.V.A. al renglón del grid.
                    ' Only new rows set aSur; an edited row keeps the value it already had.
                    .Item("aSur") = 0                       'Db tiene reservado número pedido
                    .EndEdit()
                End With
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        Else    'MODIFICA
            Try
                'Escribe en el renglón correspondiente del grid
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns") = strClaveIns.Trim          'Agrega el producto al renglón del grid.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aTxt") = lblIns.Text.Trim          'Agrega la descripción.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aCan") = decCan                    'Agrega la cantidad.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aUco") = lblUni.Text.Trim          'Agrega la unidad de compra.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aUni") = decUni                    'Agrega el costo unitario.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt") = decExt                    'Agrega el subtotal del renglón.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aTiv") = strTiv                    'Agrega el tipo de I.V.A.del insumo.
                Me.davCdx.Item(grdCdx.CurrentRowIndex).Item("aIva") = (decExt * decIvaIns) / 100    'Agrega la cantidad de I.V.A. al renglón del grid.
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString)
            End Try
        End If
        ' Totals are recalculated even when the row write failed and only showed a message.
        Calcula_total()
        'Llena calculos extendidos
        Calcula_TotalExt()
        ' Resetting to True makes the next registration an addition; only a grid click sets it to
        ' False, for one edit.
        bolNuevoCdx = True

    End Sub

    ''' <summary>
    ''' An empty IVA table is filled first; with radD checked, amounts then go through
    ''' Convierte_a_Pesos before Grabar_Doc; strClavePol is cleared before each save.
    ''' </summary>
    Private Sub Proceso_Grabar()
        'Graba, Indica si son insumos
        'Revisa si existe tabla de iva
        '
        If Len(txtTabIva.Text.Trim) = 0 Then
            ' An empty table falls back to the second character of modVecFac. Filling it
            ' recomputes the totals, so it comes before the prices are turned into pesos.
            txtTabIva.Text = Mid(modVecFac, 2, 1)
        End If
        If radD.Checked Then
            Convierte_a_Pesos()
        End If
        strClavePol = ""
        Grabar_Doc()
        Beep()
    End Sub

    ''' <summary>
    ''' Save stays enabled only while the grid still has rows.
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
            'Desactivar grabar si no hay detalle
            ActivarInactivar_Grabar(False)
        End If
        txtFac.Focus()

    End Sub

End Class
