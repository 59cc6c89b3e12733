' Drives the screen for editing an existing budget and its detail lines. The toolbar handler is
' the main entry point. It loads a budget picked in the lookup dialog, saves it, cancels, saves
' and prints it, or recomputes the billing status of every listed budget from its lines' supplied
' and ordered quantities. The key handlers move focus through the header fields and then into the
' item entry fields, padding numeric codes with leading zeros. The routines share form-level
' state, mainly strClave, which selects the budget that the read routines query, along with the
' davCdx lines, decTotTot and the modVecFac flag string.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Management
Imports System.IO.File
Imports Microsoft.Win32

Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Setup runs in order: logo, shared keys, connection, field defaults, parameters, controls and
    ''' permissions. The item buttons stay hidden and txtFac and txtCli stay disabled, so editing
    ''' can only start from a budget chosen through the toolbar lookup.
    ''' </summary>
    Private Sub frmPre_ManModPresupuesto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Manda llamar la clase que  lee el logo de la empresa desde la BD y exhibe en el formulario
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' Clears these four keys so that values set before the form opened do not carry into it.
        modClaveAlm = ""
        modClaveIva = ""
        modClaveCli = ""
        modClaveIns = ""

        Msg_Error()

        Conexion_a_Contabilidad()

        Inicializar_Campos()

        bLoad = False 'Para identificar cuando apenas carga el formulario

        Exhibe_Parametros()

        btnBorrar.Visible = False
        btnGrabar.Visible = False
        btnLimpiar.Visible = False

        lblNomMes.Text = modNomMes

        ' Pads the month to two digits, so "3" becomes "03" and "11" is left as is. This assumes
        ' the trimmed month has no more than two characters.
        modMesOpe = StrDup(2 - Len(modMesOpe.Trim), "0") & modMesOpe.Trim

        ' The movement type comes from intTipMov. The combo is disabled further down, so the user
        ' cannot change it here.
        cmbTip.SelectedIndex = intTipMov

        Carga_controles()

        Autoriza_Opciones()

        Autoriza_botones()

        cmbTip.Enabled = False
        fraTipo.Visible = False
        Activarinactivar_Campos(False)

        txtCli.Enabled = False
        txtFac.Enabled = False

        ' Loads the budget list and shows its count in lblDoc. The status branch and its count
        ' messages also rely on this list.
        Exhibe_Docs()

        txtFac.Focus()

    End Sub

    Private Sub frmPre_ManModPresupuesto_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed
    End Sub

    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Branches on the clicked button's position in the toolbar's Buttons collection, so
        ' reordering the buttons changes which branch runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            ' Lookup. The dialog leaves the chosen key in modClave, and an empty key means nothing
            ' was chosen.
            Case 2
                Cursor.Current = Cursors.WaitCursor
                modTip = 0
                Dim frmConsulta As New frmPre_ConsultarPresupuestos
                frmConsulta.ShowDialog()
                If modClave = "" Then
                    txtFac.Focus()
                Else
                    ' The key holds a 4-character year followed by a 6-character folio. For
                    ' example, "1234000567" gives lblAno "1234" and txtFac "000567".
                    lblAno.Text = Mid(modClave, 1, 4)
                    txtFac.Text = Mid(modClave, 5, 6)
                    ' The budget loads only when the folio fills txtFac.MaxLength. A shorter folio
                    ' loads nothing.
                    If Len(txtFac.Text) = txtFac.MaxLength Then
                        strClave = lblAno.Text & txtFac.Text
                        Leer_Presupuesto()
                        ActivarInactivar_Campos(True)
                        ' Exhibe_Doc reads strClave, so strClave is set again right before that
                        ' call.
                        strClave = lblAno.Text & txtFac.Text
                        Exhibe_Doc()
                        ' VAT is read, totals are computed and saving is enabled only when the
                        ' loaded budget has detail lines. With no lines, saving stays disabled.
                        If davCdx.Count > 0 Then
                            Leer_Iva()
                            lblPorIva.Text = Format(decPiv, "#0.0000")
                            ActivarInactivar_Grabar(True)
                            Calcula_total()
                            Calcula_TotalExt()
                            txtIns.Focus()
                        Else
                            ActivarInactivar_Grabar(False)
                        End If
                        ErrorProv.SetError(txtFac, "")
                        txtFac.Enabled = False
                        txtCli.Enabled = True
                        txtCli.Focus()
                    End If
                End If
                ' This call runs on every path, so focus ends on txtCli even after the earlier
                ' txtIns or txtFac focus calls.
                txtCli.Focus()
                Cursor.Current = Cursors.Default
            Case 4
                Dim frmParametros As New frmPre_ManParametros
                frmParametros.ShowDialog()
                ' The parameters dialog can change modNomMes, so the month label is refreshed once
                ' the dialog closes.
                lblNomMes.Text = modNomMes
            Case 8
                ' Zero totals are refused only when character 15 of modVecFac is "0". If that
                ' character is "1", a budget with decTotTot = 0 can still be saved.
                If Mid(modVecFac, 15, 1) = "0" AndAlso decTotTot = 0 Then
                    ErrorProv.SetError(lblTot, "No se permite registrar presupuestos en cero.")
                    Exit Sub
                End If
                If Not ValidaCampos() Then
                    Exit Sub
                End If
                Proceso_Grabar()
                ' After saving, totals are cleared, the grid format is reloaded and the form
                ' returns to its locked state, waiting for another lookup.
                Finalizar_grabar()
                txtIva.Text = ""
                ErrorProv.SetError(txtAlm, "")
                ErrorProv.SetError(txtCli, "")
                Inicializar_Totales()
                Carga_FormatoCdx()
                ActivarInactivar_Campos(False)
                txtCli.Enabled = False
                txtFac.Enabled = False
                txtFac.Focus()
            Case 10
                ' Cancel discards the edit and restores the same locked state as after a save,
                ' without the save checks.
                Proceso_cancelar()
                txtIva.Text = ""
                Carga_FormatoCdx()
                ActivarInactivar_Campos(False)
                txtCli.Enabled = False
                txtFac.Enabled = False
                txtFac.Focus()
            ' Save and print. This runs the same zero-total and field checks as Save, then fills
            ' the shared values that frmPre_ImpReportes reads before it opens.
            Case 12
                Cursor.Current = Cursors.WaitCursor
                If Mid(modVecFac, 15, 1) = "0" AndAlso decTotTot = 0 Then
                    ErrorProv.SetError(lblTot, "No se permite registrar presupuestos en cero.")
                    Exit Sub
                End If
                If Not ValidaCampos() Then
                    Exit Sub
                End If
                Proceso_Grabar()
                If radP.Checked Then
                    modMoneda = "PESOS"
                Else
                    modMoneda = "DOLARES"
                End If
                modDecIva = decTotIva
                Dim frmImpresion As frmPre_ImpReportes
                ' The VAT percentage is 0 when chkIva is checked or when lblIva does not hold a
                ' number.
                If chkIva.Checked Then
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
                strClave = lblAno.Text & StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
                modClavePol = ""
                ' Carga_RegsFactura reads strClave, so it is set to the year plus the trimmed
                ' folio. For example, "1234" and "000567" give "1234000567".
                strClave = lblAno.Text & txtFac.Text.Trim
                Carga_RegsFactura()
                ' Hands the detail lines just read by Carga_RegsFactura to the report through
                ' modDataView.
                modDataView = davCdxIns
                modClavePol = ""
                If chkFac.Checked Then
                    ' The report receives "FACTURAR" only when chkFac is checked; otherwise it
                    ' receives an empty string.
                    modFacturar = "FACTURAR"
                Else
                    modFacturar = ""
                End If
                modMsgTra = ""
                frmImpresion = New frmPre_ImpReportes
                frmImpresion.ShowDialog()
                Finalizar_grabar()
                Inicializar_Totales()
                Cursor.Current = Cursors.Default
                Carga_FormatoCdx()
                ActivarInactivar_Campos(False)
                txtCli.Enabled = False
                txtFac.Enabled = False
                txtFac.Focus()
            Case 14
                ' Bulk status update. Each listed budget's OpePre_Sfa is set to "0" when every
                ' line is fully supplied and to "1" otherwise. Because every budget is rewritten,
                ' the user must confirm first, and No is the default button.
                Respuesta = MessageBox.Show("Desea actualizar status de facturar ?" & vbCr & vbCr & "Actualiza status en todos los presupuestos " & vbCr & "pendientes de facturar, y surtidos totalmente. " & vbCr & "Se recomienda respaldar la Base de Datos!!!", "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If Respuesta = MsgBoxResult.Yes Then
                    Exhibe_Docs()
                    If davDoc.Count > 0 Then
                        Cursor.Current = Cursors.WaitCursor
                        ' Leer_Cdx2 does not open a connection of its own, so cnnBDOpeCdx2 must be
                        ' open before the loop. cnnBDOpe carries the UPDATE commands. Both
                        ' connections are closed and disposed after the loop.
                        cnnBDOpeCdx2.ConnectionString = modstrcnnBDOpe
                        cnnBDOpeCdx2.Open()
                        cnnBDOpe.ConnectionString = modstrcnnBDOpe
                        cnnBDOpe.Open()
                        intMax = davDoc.Count
                        Parametros_ProgressBar()
                        intKont = 0
                        intPre0 = 0
                        intPre1 = 0
                        ' The loop runs to the view's count but reads table rows by index. This
                        ' relies on davDoc being the unsorted, unfiltered default view that
                        ' Exhibe_Docs leaves.
                        For intI = 0 To davDoc.Count - 1
                            PBar1.PerformStep()
                            Try
                                dr2 = dasDoc.Tables("tabDoc").Rows(intI)
                                strClave = CStr(dr2("aCve"))
                                Leer_Cdx2()
                                ' Starting at "1" means a budget with no lines is counted as
                                ' pending.
                                strSta = "1"
                                For intJ = 0 To davCdx2.Count - 1
                                    Try
                                        dr3 = dasCdx2.Tables("tblCdx2").Rows(intJ)
                                        ' Any line with aSur below aCan marks the budget pending
                                        ' and ends the scan. For example, lines (aSur 5, aCan 5)
                                        ' and (aSur 2, aCan 4) give "0" and then "1", so the
                                        ' budget is pending. If every line is full, the result is
                                        ' "0".
                                        If dr3("aSur") < dr3("aCan") Then
                                            strSta = "1"
                                            Exit For
                                        End If
                                        strSta = "0"
                                    Catch ex As Exception
                                    End Try
                                Next
                                ' The UPDATE text is handed to Actualiza_datos2 through strDatos
                                ' and through the DeleteCommand of dapDoc2, which is bound to
                                ' cnnBDOpe.
                                strDoc2 = "UPDATE OpePre SET OpePre_Sfa = " & PreparaStr(strSta) & " WHERE OpePre_Cve = " & PreparaStr(strClave)
                                dapDoc2.DeleteCommand = New SqlClient.SqlCommand(strDoc2, cnnBDOpe)
                                strDatos = strDoc2
                                Actualiza_datos2()
                                dapDoc2.Dispose()
                                ' intPre1 counts pending budgets and intPre0 counts fully supplied
                                ' ones. intKont counts only the budgets that finished without an
                                ' exception.
                                If strSta = "1" Then
                                    intPre1 = intPre1 + 1
                                Else
                                    intPre0 = intPre0 + 1
                                End If
                                intKont = intKont + 1
                            Catch ex As Exception
                                MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            End Try
                        Next
                        PBar1.Visible = False
                        cnnBDOpeCdx2.Close()
                        cnnBDOpeCdx2.Dispose()
                        cnnBDOpe.Close()
                        cnnBDOpe.Dispose()
                        ' Logs the bulk run as a type "P" activity with the processed count
                        ' through Registra_seguridad.
                        strTipo = "P"
                        strActividad = "Proceso automático: Se actualizó status de facturar en " & intKont.ToString & " presupuestos."
                        Registra_seguridad()
                        ' Reloads the list so that lblDoc and the enable check below reflect the
                        ' new statuses.
                        Exhibe_Docs()
                        ' Toolbar button 4 stays enabled only when the refreshed list is not
                        ' empty.
                        tbaPrincipal.Buttons(4).Enabled = True
                        If davDoc.Count <= 0 Then
                            tbaPrincipal.Buttons(4).Enabled = False
                        End If
                        MessageBox.Show("Se actualizó status de facturar en " & vbCr & intKont.ToString & " presupuestos. " & vbCr & intPre0.ToString & " presupuestos surtidos totalmente." & vbCr & intPre1.ToString & " presupuestos pendientes de surtir.", "Fin de proceso...")
                    End If
                    Cursor.Current = Cursors.Default
                End If
        End Select
    End Sub
    ''' <summary>
    ''' Reads every row of vwPre, ordered by aFac, into dasDoc. datDoc and davDoc point at the
    ''' resulting table. The routine opens and closes its own connection. On an error, davDoc keeps
    ''' the view from the previous call.
    ''' </summary>
    Private Sub Exhibe_Docs()
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM vwPre  ORDER BY aFac"
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            dasDoc = New DataSet
            dapDoc.Fill(dasDoc, "tabDoc")
            datDoc = dasDoc.Tables("tabDoc")
            If Not dasDoc Is Nothing Then
                davDoc = New DataView
                davDoc = dasDoc.Tables("tabDoc").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDoc.Dispose()
            dasDoc.Dispose()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
        'Exhibe número de docs listados
        lblDoc.Text = davDoc.Count.ToString
    End Sub
    ''' <summary>
    ''' Reads the lines of the budget in strClave from vwMpr into davCdx2. The caller must have
    ''' opened cnnBDOpeCdx2, and this routine does not close it. Errors are shown in an untitled
    ''' box.
    ''' </summary>
    Private Sub Leer_Cdx2()
        Try
            strCdx2 = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdx2.SelectCommand = New SqlClient.SqlCommand(strCdx2, cnnBDOpeCdx2)
            dasCdx2 = New DataSet
            dapCdx2.Fill(dasCdx2, "tblCdx2")
            If Not dasCdx2 Is Nothing Then
                davCdx2 = New DataView
                davCdx2 = dasCdx2.Tables("tblCdx2").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdx2.Dispose()
            dasCdx2.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the lines of the budget in strClave from vwMpr into davCdxIns and datCdxIns, using its
    ''' own connection, which the Finally block closes. The print branch then passes davCdxIns to
    ''' the report.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' CurrentRowIndex is -1 when no grid row is selected. In that case nothing is deleted, but
    ''' bolNuevoCdx is still set below.
    ''' </summary>
    Private Sub btnBorrar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBorrar.Click
        If grdCdx.CurrentRowIndex = -1 Then
        Else
            ' Deletes from davCdx at the grid's row index, which assumes the grid rows are in view
            ' order. Totals are recomputed right after so they match the remaining lines.
            davCdx.Delete(grdCdx.CurrentRowIndex)
            Calcula_total()
            Calcula_TotalExt()
            btnBorrar.Visible = False
            btnGrabar.Visible = False
            Inicializar_Insumo()
            ActivarInactivar_Grabar(True)
            txtTipIns.Focus()
        End If
        ' Set on every click, so the next item entry is treated as new.
        bolNuevoCdx = True
    End Sub
    Private Sub btnLimpiar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        Limpiar_Insumo()
    End Sub

    Private Sub btnGrabar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGrabar.Click
        Try
            ' Non-numeric quantity or unit price becomes 0 before Proceso_BorraModifica applies
            ' the change to the line.
            decCan = CDec(txtCan.Text)
        Catch ex As Exception
            decCan = 0
        End Try
        Try
            decUni = CDec(txtUni.Text)
        Catch ex As Exception
            decUni = 0
        End Try

        Proceso_BorraModifica()

        ActivarInactivar_Grabar(True)

        txtTipIns.Focus()

    End Sub

    Private Sub txtAlm_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAlm.TextChanged
        ' Runs the warehouse lookup as soon as the code fills the box's MaxLength.
        If Len(txtAlm.Text) = txtAlm.MaxLength Then
            Proceso_claveAlm()
            txtAlm.Enabled = True
            txtFac.Enabled = False
            txtFac.Focus()
        End If
    End Sub

    Private Sub txtAlm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAlm.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' An empty or all-zero code clears the box. Val("000") is 0, so "000" is cleared too.
            If Len(txtAlm.Text) = 0 Or Val(txtAlm.Text) = 0 Then
                txtAlm.Text = ""
                txtAlm.Focus()
            Else
                ' Pads to three digits, so "7" becomes "007". A full-length result also triggers
                ' the TextChanged lookup.
                txtAlm.Text = StrDup(3 - Len(txtAlm.Text), "0") & txtAlm.Text
            End If
        End If
    End Sub

    Private Sub txtAlm_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlm.KeyPress
        ' Enter, Tab and Escape are swallowed, and other non-digits are rejected unless they are
        ' control characters. Only digits and editing keys such as Backspace reach the box. The
        ' other numeric fields below use the same filter.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub chkIva_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkIva.CheckedChanged
        ' Checked means no VAT, so the VAT table and rate are cleared and locked.
        If chkIva.Checked Then
            txtTabIva.Text = ""
            lblIva.Text = ""
            txtTabIva.Enabled = False
            lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True
            ' Unchecked restores the default VAT table from character 2 of modVecFac, falling back
            ' to "1" when that character is missing.
            txtTabIva.Text = Mid(modVecFac, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
        End If

        ' Rereads the rate for the current table. Totals are recomputed only when there are lines
        ' to total.
        Leer_Iva()
        lblPorIva.Text = Format(decPiv, "#0.0000")

        If davCdx.Count > 0 Then
            Calcula_total()
            Calcula_TotalExt()
        End If
    End Sub
    Private Sub txtTabIva_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.LostFocus
        ' An empty VAT table falls back to table "1" before the rate is read.
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        Leer_Iva()
    End Sub
    Private Sub txtTabIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTabIva.TextChanged
        ' Jumps to the exchange rate once the table code fills MaxLength.
        If Len(txtTabIva.Text) = txtTabIva.MaxLength Then
            txtTca.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub txtTca_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTca.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtTipIns.Focus()
        End If
    End Sub

    Private Sub txtTca_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTca.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            ' Also accepts "." and "-" so the exchange rate can hold decimals.
            If Not e.KeyChar = "." And Not e.KeyChar = "-" Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtTca_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTca.LostFocus
        'Valida tipo de cambio
        Try
            ' Normalises the rate to four decimals, so "18.5" becomes "18.5000". Text that cannot
            ' be converted becomes "1.0000". Tipo_de_Cambio then applies the rate.
            txtTca.Text = Format(CDec(txtTca.Text), "###0.0000")
        Catch ex As Exception
            txtTca.Text = Format(1, "###0.0000")
        End Try

        Tipo_de_Cambio()
        txtTipIns.Focus()
    End Sub

    Private Sub radP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        ' When radP and radD are grouped, one switch raises both handlers, and both call the
        ' routine for the newly selected currency.
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
    End Sub

    Private Sub radD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        If radD.Checked Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
    End Sub

    Private Sub txtFac_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFac.TextChanged
    End Sub

    Private Sub txtFac_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtFac.KeyDown
    End Sub

    Private Sub txtFac_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFac.KeyPress
    End Sub

    Private Sub txtFac_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFac.LostFocus
        ' Clears the folio error once focus leaves the box.
        ErrorProv.SetError(txtFac, "")
    End Sub

    Private Sub txtCli_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.TextChanged
        ' Moves on to the order field once the client code fills MaxLength.
        If Len(txtCli.Text) = txtCli.MaxLength Then
            txtOrd.Focus()
            Exit Sub
        End If
    End Sub

    Private Sub txtCli_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCli.LostFocus
        If Not Len(txtCli.Text) = 0 Then
            ' Pads the client to five digits, so "42" becomes "00042". Leer_Cli then sets
            ' bolExisteCli.
            txtCli.Text = StrDup(5 - Len(txtCli.Text), "0") & txtCli.Text
            Leer_Cli()
            ' An unknown client keeps focus here with an error. A known client enables the item
            ' entry fields.
            If Not bolExisteCli Then
                Beep()
                ErrorProv.SetError(txtCli, "No existe el cliente")
                txtCli.Focus()
            Else
                ErrorProv.SetError(txtCli, "")
                ActivarInactivar_Insumo(True)
                txtOrd.Focus()
                Exit Sub
            End If
        End If
    End Sub

    Private Sub txtOrd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyDown
        ' Enter or Down moves forward to the agent field.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtAge.Focus()
        End If
    End Sub

    Private Sub txtOrd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOrd.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtOrd_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOrd.KeyUp
        ' Up or Escape steps back. The same back-navigation pattern links txtAge to txtOrd and
        ' txtHoj to txtAge.
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtTca.Focus()
        End If
    End Sub

    Private Sub txtAge_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAge.TextChanged
        ' The agent lookup fires at a fixed length of 4, not at MaxLength. Leer_Agente sets
        ' bolExisteAge.
        If Len(txtAge.Text) = 4 Then
            Leer_Agente()
            If bolExisteAge Then
                ErrorProv.SetError(txtAge, "")
                txtHoj.Focus()
            Else
                Beep()
                ErrorProv.SetError(txtAge, "No existe el agente")
                txtAge.Focus()
            End If
        End If
    End Sub

    Private Sub txtAge_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtAge.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Pads to four digits, so "12" becomes "0012". This change raises TextChanged, which
            ' runs the lookup.
            txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") & txtAge.Text
        End If
    End Sub

    Private Sub txtAge_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAge.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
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
        ElseIf Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtHoj_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHoj.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtAge.Focus()
        End If
    End Sub

    Private Sub txtTipIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTipIns.TextChanged
        If Len(txtTipIns.Text) = txtTipIns.MaxLength Then
            ' Only item types 0, 1 and 3 are accepted. Any other digit keeps focus here with an
            ' error.
            Select Case Val(txtTipIns.Text)
                Case 1, 3, 0
                    ErrorProv.SetError(txtTipIns, "")
                    txtIns.Focus()
                    Exit Sub
                Case Else
                    Beep()
                    ErrorProv.SetError(txtTipIns, "Tipo de insumo inválido")
                    txtTipIns.Focus()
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
        ElseIf Not Char.IsNumber(e.KeyChar) And Not Char.IsControl(e.KeyChar) Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        If Len(txtIns.Text) = txtIns.MaxLength Then
            ' When strClaveIns equals modComent, the entry is treated as a comment line. It skips
            ' the account and existence checks and goes straight to editing the description in
            ' lblIns.
            If strClaveIns = modComent Then
                Leer_Ins()
                lblIns.Enabled = True
                lblIns.Focus()
                lblIns.SelectionStart = Len(lblIns.Text)
            Else
                ' The account must pass ValidaCtaContab before the item is read. Passing it also
                ' clears the warehouse, folio and client errors.
                If ValidaCtaContab() Then
                    ErrorProv.SetError(txtAlm, "")
                    ErrorProv.SetError(txtFac, "")
                    ErrorProv.SetError(txtCli, "")
                    Leer_Ins()
                    If bolExisteIns Then
                        ErrorProv.SetError(txtIns, "")
                        txtCan.Enabled = True
                        ' Quantity is always enabled for an existing item, while Autoriza_Unitario
                        ' decides whether the unit price can be edited.
                        Autoriza_Unitario()
                        btnLimpiar.Visible = True
                        ' The description can be edited only when character 22 of modVecFac is
                        ' "1". Otherwise focus goes straight to the quantity.
                        If Mid(modVecFac, 22, 1) = "1" Then
                            lblIns.Enabled = True
                            lblIns.Focus()
                            lblIns.SelectionStart = Len(lblIns.Text)
                        Else
                            lblIns.Enabled = False
                            txtCan.Focus()
                        End If
                    Else
                        ' For an unknown item, description, quantity and price are locked until a
                        ' valid item code is entered.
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
            Exit Sub
        End If
    End Sub

End Class
