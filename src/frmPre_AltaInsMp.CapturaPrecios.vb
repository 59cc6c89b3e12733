' Handles keyboard navigation and numeric key filtering for the group code boxes and three price
' tiers (Vta, Rev, Esp), and derives margin labels from the cost in txtPco. Each tier pairs a
' price box with a percentage box. Leaving the price box turns it into a pre-tax local amount and
' calls that tier's Calcular_Utilidad routine. Leaving the percentage box derives the price from
' cost and percentage, then calls the same routine. The menu handlers open frmPre_ConsultaInsumos
' modally and read the chosen key back through the shared modClaveIns, and mnuAsigIns searches for
' the first free five-digit item number under the current type.
Imports Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.EventArgs
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Management
Imports System.Object

Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Across these handlers, Up or Escape moves focus backward and Enter or Down moves it forward,
    ''' giving the chain txtUem, txtGpo, txtGpoIng, txtGpoCom, txtMin.
    ''' </summary>
    Private Sub txtGpo_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpo.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtUem.Focus()
        End If
    End Sub

    Private Sub txtGpo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGpo.KeyPress
        ' Enter, Tab and Escape are marked handled so they insert nothing; the KeyDown and KeyUp
        ' handlers do the moving instead.
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            ' Only digits and control characters such as Backspace get through. Char.IsNumber also
            ' accepts non-ASCII numeric characters.
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtGpoIng_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGpoIng.TextChanged
        ' Runs on every text change, including the zero padding done in txtGpoIng_KeyDown, so a
        ' padded code that reaches MaxLength triggers the lookup without another keystroke. modAc
        ' is 1 only for the duration of Leer_Gpo and is reset to 0 before focus moves on.
        If Len(txtGpoIng.Text) = txtGpoIng.MaxLength Then
            modAc = 1
            Leer_Gpo()
            modAc = 0
            txtGpoCom.Focus()
        End If
    End Sub

    Private Sub txtGpoIng_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpoIng.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' A full three-character code moves on, and an empty box keeps focus. Anything shorter
            ' is left-padded with zeros, e.g. "7" becomes "007". This branch does not move focus
            ' itself; that happens through TextChanged once the length reaches MaxLength.
            If Len(txtGpoIng.Text) = 3 Then
                txtGpoCom.Focus()
            ElseIf Len(txtGpoIng.Text) = 0 Then
                txtGpoIng.Focus()
            Else
                txtGpoIng.Text = StrDup(3 - Len(txtGpoIng.Text), "0") & txtGpoIng.Text
            End If
        End If
    End Sub

    Private Sub txtGpoIng_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGpoIng.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtGpoIng_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpoIng.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtGpo.Focus()
        End If
    End Sub

    Private Sub txtGpoCom_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGpoCom.TextChanged
        If Len(txtGpoCom.Text) = txtGpoCom.MaxLength Then
            ' Same lookup as for txtGpoIng, but modAc is 2 while Leer_Gpo runs and focus then goes
            ' to txtMin.
            modAc = 2
            Leer_Gpo()
            modAc = 0
            txtMin.Focus()
        End If
    End Sub

    Private Sub txtGpoCom_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpoCom.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtGpoCom.Text) = 3 Then
                txtMin.Focus()
            ElseIf Len(txtGpoCom.Text) = 0 Then
                txtGpoCom.Focus()
            Else
                ' Same padding rule as txtGpoIng: "12" becomes "012".
                txtGpoCom.Text = StrDup(3 - Len(txtGpoCom.Text), "0") & txtGpoCom.Text
            End If
        End If
    End Sub

    Private Sub txtGpoCom_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGpoCom.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtGpoCom_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpoCom.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtGpoIng.Focus()
        End If
    End Sub


    Private Sub grdSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSel.Click
        ' CurrentRowIndex is -1 when the grid has no current row, so the click selects the whole
        ' row only when there is one.
        If grdSel.CurrentRowIndex <> -1 Then
            grdSel.Select(grdSel.CurrentRowIndex)
        End If
    End Sub

    Private Sub grdSel_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdSel.DoubleClick
        If grdSel.CurrentRowIndex <> -1 Then
            ' The aCve value of the clicked row is used as an index into ctrlSel. With aCve "3", a
            ' double click flips ctrlSel(3) between checked and unchecked.
            strSel = davSel.Item(grdSel.CurrentRowIndex).Item("aCve").ToString.Trim
            ' Keys whose numeric value is above intMaxSel are ignored, so no index past intMaxSel
            ' is used.
            If Val(strSel) <= intMaxSel Then
                If ctrlSel(CInt(strSel)).Checked Then
                    ctrlSel(CInt(strSel)).Checked = False
                Else
                    ctrlSel(CInt(strSel)).Checked = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Turns a price typed into the sale price box into a pre-tax amount in local currency, rewrites
    ''' the box with thousand separators and refreshes the margin labels. Text that CDec cannot read
    ''' counts as 0.
    ''' </summary>
    Private Sub txtPreVta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPreVta.LostFocus
        Try
            decPreVta = CDec(txtPreVta.Text)
        Catch ex As Exception
            decPreVta = 0
        End Try

        If chkDls.Checked = True And txtPreVta.Modified Then
            decPvd1 = decPreVta
            ' Currency conversion happens before tax removal. With dollars checked, modTca 20,
            ' modDecIva 16 and 116 typed: 116 × 20 = 2320, then 2320 / 1.16 = 2,000.00.
            decPreVta = decPreVta * modTca
        End If

        If chkIva.Checked = True And txtPreVta.Modified Then
            Try
                decPreVta = decPreVta / (1 + (modDecIva / 100))
            Catch ex As Exception
                decPreVta = 0
            End Try
        End If
        ' The box is rewritten with thousand separators, and Calcular_Utilidad parses this
        ' formatted text back with CDec rather than reading decPreVta.
        txtPreVta.Text = Format(decPreVta, "#,##0.00")
        txtPreVta.Modified = False
        Calcular_Utilidad()
    End Sub

    ''' <summary>
    ''' Works from the box texts. lblDifVta is price minus cost; lblPorVta is cost as a percentage
    ''' of price; lblPreVtaIva adds tax back. With price 2000, cost 1500 and tax 16: 500.00, 75.0
    ''' and 2,320.00. Any parse failure or a zero price (division by zero) shows 0 in the affected
    ''' label.
    ''' </summary>
    Private Sub Calcular_Utilidad()

        '--- Si el usuario ocupo el campo para meter el precio de venta.

        Try
            lblDifVta.Text = Format(CDec(txtPreVta.Text) - CDec(txtPco.Text), "#,##0.00")
        Catch ex As Exception
            lblDifVta.Text = Format(0, "#,##0.00")
        End Try

        Try
            lblPorVta.Text = Format(CDec(txtPco.Text) / CDec(txtPreVta.Text) * 100, "##0.0")
        Catch ex As Exception
            lblPorVta.Text = Format(0, "##0.0")
        End Try

        Try
            lblPreVtaIva.Text = Format(CDec(txtPreVta.Text) * (1 + modDecIva / 100), "#,##0.00")
        Catch ex As Exception
            lblPreVtaIva.Text = Format(0, "#,##0.00")
        End Try

    End Sub

    Private Sub txtPreVta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPreVta.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            ' Also lets '.' and '-' through, so decimals and negative amounts can be typed. Text
            ' that CDec cannot read still turns into 0 on LostFocus.
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPreVta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreVta.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Up or Escape jumps from the Vta price box straight back to txtGpo.
            txtGpo.Focus()
        End If
    End Sub

    Private Sub txtPreVta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreVta.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' The price boxes form a column txtPreVta, txtPreRev, txtPreEsp, then txtDes.
            txtPreRev.Focus()
        End If
    End Sub

    Private Sub txtPorVta_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorVta.LostFocus
        Try
            ' The percentage is normalised to one decimal, and unreadable text becomes "0.0".
            txtPorVta.Text = Format(CDec(txtPorVta.Text), "##0.0")
        Catch ex As Exception
            txtPorVta.Text = Format(0, "##0.0")
        End Try

        ' A zero percentage stops here, leaving the price box and labels as they were, because the
        ' formula below divides by it.
        If Len(txtPorVta.Text) = 0 Or Val(txtPorVta.Text) = 0 Then
            Exit Sub
        End If
        Try
            ' Inverse of lblPorVta: price = cost / percentage × 100. Cost 1500 at 75 gives
            ' 2,000.00. No currency or tax conversion is applied on this path.
            txtPreVta.Text = Format(CDec(txtPco.Text) / CDec(txtPorVta.Text) * 100, "#,##0.00")
        Catch ex As Exception
            txtPreVta.Text = Format(0, "#,##0.00")
        End Try
        ' decPreVta is refreshed from the rounded, formatted text, so it holds the same
        ' two-decimal value shown in the box.
        decPreVta = CDec(txtPreVta.Text)

        Calcular_Utilidad()
    End Sub

    Private Sub txtPorVta_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorVta.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPorVta_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorVta.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtGpo.Focus()
        End If
    End Sub

    Private Sub txtPorVta_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorVta.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' The percentage boxes form a column txtPorVta, txtPorRev, txtPorEsp, then txtDes.
            txtPorRev.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same conversion as txtPreVta_LostFocus but for the Rev tier: decPvd2 keeps the typed amount,
    ''' and Modified is reset so the conversion runs once per edit.
    ''' </summary>
    Private Sub txtPreRev_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPreRev.LostFocus
        Try
            decPreRev = CDec(txtPreRev.Text)
        Catch ex As Exception
            decPreRev = 0
        End Try

        If chkDls.Checked = True And txtPreRev.Modified Then
            decPvd2 = decPreRev
            decPreRev = decPreRev * modTca
        End If

        If chkIva.Checked = True And txtPreRev.Modified Then
            Try
                decPreRev = decPreRev / (1 + modDecIva / 100)
            Catch ex As Exception
                decPreRev = 0
            End Try
        End If
        txtPreRev.Text = Format(decPreRev, "#,##0.00")
        txtPreRev.Modified = False
        Calcular_Utilidad2()
    End Sub

    ''' <summary>
    ''' Rev counterpart of Calcular_Utilidad, filling lblDifRev, lblPorRev and lblPreRevIva from
    ''' txtPreRev and txtPco, with 0 on any parse or division failure.
    ''' </summary>
    Private Sub Calcular_Utilidad2()

        '--- Si el usuario ocupo el campo para meter el precio de venta.

        Try
            lblDifRev.Text = Format(CDec(txtPreRev.Text) - CDec(txtPco.Text), "#,##0.00")
        Catch ex As Exception
            lblDifRev.Text = Format(0, "#,##0.00")
        End Try

        Try
            lblPorRev.Text = Format(CDec(txtPco.Text) / CDec(txtPreRev.Text) * 100, "##0.0")
        Catch ex As Exception
            lblPorRev.Text = Format(0, "##0.0")
        End Try

        Try
            lblPreRevIva.Text = Format(CDec(txtPreRev.Text) * (1 + modDecIva / 100), "#,##0.00")
        Catch ex As Exception
            lblPreRevIva.Text = Format(0, "#,##0.00")
        End Try


    End Sub

    Private Sub txtPreRev_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPreRev.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPreRev_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreRev.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtPreVta.Focus()
        End If
    End Sub

    Private Sub txtPreRev_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreRev.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtPreEsp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Rev counterpart of txtPorVta_LostFocus. A zero percentage leaves txtPreRev unchanged;
    ''' otherwise txtPreRev becomes cost / percentage × 100.
    ''' </summary>
    Private Sub txtPorRev_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorRev.LostFocus
        Try
            txtPorRev.Text = Format(CDec(txtPorRev.Text), "##0.0")
        Catch ex As Exception
            txtPorRev.Text = Format(0, "##0.0")
        End Try

        If Len(txtPorRev.Text) = 0 Or Val(txtPorRev.Text) = 0 Then
            Exit Sub
        End If
        Try
            txtPreRev.Text = Format(CDec(txtPco.Text) / CDec(txtPorRev.Text) * 100, "#,##0.00")
        Catch ex As Exception
            txtPreRev.Text = Format(0, "#,##0.00")
        End Try
        decPreRev = CDec(txtPreRev.Text)

        Calcular_Utilidad2()
    End Sub

    Private Sub txtPorRev_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorRev.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPorRev_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorRev.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtPorVta.Focus()
        End If
    End Sub

    Private Sub txtPorRev_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorRev.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtPorEsp.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Esp tier version of the price conversion. decPvd3 keeps the amount as typed, before it is
    ''' multiplied by modTca.
    ''' </summary>
    Private Sub txtPreEsp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPreEsp.LostFocus
        Try
            decPreEsp = CDec(txtPreEsp.Text)
        Catch ex As Exception
            decPreEsp = 0
        End Try

        If chkDls.Checked = True And txtPreEsp.Modified Then
            decPvd3 = decPreEsp
            decPreEsp = decPreEsp * modTca
        End If

        If chkIva.Checked = True And txtPreEsp.Modified Then
            Try
                decPreEsp = decPreEsp / (1 + modDecIva / 100)
            Catch ex As Exception
                decPreEsp = 0
            End Try
        End If

        txtPreEsp.Text = Format(decPreEsp, "#,##0.00")
        txtPreEsp.Modified = False

        Calcular_Utilidad3()
    End Sub

    ''' <summary>
    ''' Esp counterpart of Calcular_Utilidad, filling lblDifEsp, lblPorEsp and lblPreEspIva.
    ''' </summary>
    Private Sub Calcular_Utilidad3()

        '--- Si el usuario ocupo el campo para meter el precio de venta.

        Try
            lblDifEsp.Text = Format(CDec(txtPreEsp.Text) - CDec(txtPco.Text), "#,##0.00")
        Catch ex As Exception
            lblDifEsp.Text = Format(0, "#,##0.00")
        End Try

        Try
            lblPorEsp.Text = Format(CDec(txtPco.Text) / CDec(txtPreEsp.Text) * 100, "##0.0")
        Catch ex As Exception
            lblPorEsp.Text = Format(0, "##0.0")
        End Try

        Try
            lblPreEspIva.Text = Format(CDec(txtPreEsp.Text) * (1 + modDecIva / 100), "#,##0.00")
        Catch ex As Exception
            lblPreEspIva.Text = Format(0, "#,##0.00")
        End Try

    End Sub

    Private Sub txtPreEsp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPreEsp.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPreEsp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreEsp.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtPreRev.Focus()
        End If
    End Sub

    Private Sub txtPreEsp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPreEsp.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtDes.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Esp counterpart of txtPorVta_LostFocus, deriving txtPreEsp from txtPco and the percentage.
    ''' </summary>
    Private Sub txtPorEsp_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorEsp.LostFocus
        Try
            txtPorEsp.Text = Format(CDec(txtPorEsp.Text), "##0.0")
        Catch ex As Exception
            txtPorEsp.Text = Format(0, "##0.0")
        End Try

        If Len(txtPorEsp.Text) = 0 Or Val(txtPorEsp.Text) = 0 Then
            Exit Sub
        End If

        Try
            txtPreEsp.Text = Format(CDec(txtPco.Text) / CDec(txtPorEsp.Text) * 100, "#,##0.00")
        Catch ex As Exception
            txtPreEsp.Text = Format(0, "#,##0.00")
        End Try
        decPreEsp = CDec(txtPreEsp.Text)

        Calcular_Utilidad3()
    End Sub

    Private Sub txtPorEsp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorEsp.KeyPress
        If e.KeyChar = ChrW(13) Or e.KeyChar = ChrW(9) Or e.KeyChar = ChrW(27) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = False And Char.IsControl(e.KeyChar) = False And e.KeyChar <> "."c And e.KeyChar <> "-"c Then
                e.Handled = True
            End If
        End If
    End Sub

    Private Sub txtPorEsp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorEsp.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtPorRev.Focus()
        End If
    End Sub

    Private Sub txtPorEsp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorEsp.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtDes.Focus()
        End If
    End Sub

    Private Sub mnuConIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIns.Click
        Dim f As frmPre_ConsultaInsumos
        Try
            ' The type filter for the lookup dialog comes from txtTip, with "4" used when txtTip
            ' cannot be converted to an integer.
            modTip = CInt(txtTip.Text)
        Catch ex As Exception
            modTip = "4"
        End Try
        f = New frmPre_ConsultaInsumos
        f.ShowDialog()

        ' An empty modClaveIns after the dialog closes sends focus back to txtIns. Otherwise the
        ' first character becomes the type and the rest the item number, e.g. "400012" gives
        ' txtTip "4" and txtIns "00012", and Leer_Ins then loads that item.
        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            txtTip.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
            Leer_Ins()
            txtDes.Focus()
        End If
    End Sub

    Private Sub mnuConIns2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConIns2.Click
        Dim f As frmPre_ConsultaInsumos
        ' Same lookup as mnuConIns_Click, but the type filter is always "4" whatever txtTip holds.
        modTip = "4"
        f = New frmPre_ConsultaInsumos
        f.ShowDialog()

        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            txtTip.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
            Leer_Ins()
            txtDes.Focus()
        End If

    End Sub

    Private Sub mnuConUpc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConUpc.Click
        Dim f As frmPre_ConsultaInsumos
        ' Lookup with type filter "0". After a choice, the key fields are filled, processed
        ' through Proceso_claveIns, and then disabled together with fraForCve, so the key cannot
        ' be edited afterwards on this form.
        modTip = "0"
        f = New frmPre_ConsultaInsumos
        f.ShowDialog()

        If modClaveIns = "" Then
            txtIns.Focus()
        Else
            txtTip.Text = Mid(modClaveIns, 1, 1)
            txtIns.Text = Mid(modClaveIns, 2)
            txtUpc.Enabled = True
            ' When the dialog left modClaveUpc blank, the whole item key is used as the UPC value.
            If Len(modClaveUpc.Trim) = 0 Then
                modClaveUpc = modClaveIns
            End If

            txtUpc.Text = modClaveUpc
            Proceso_claveIns()
            txtTip.Enabled = False
            txtIns.Enabled = False
            txtUpc.Enabled = False
            fraForCve.Enabled = False
            txtDes.Focus()
        End If
    End Sub

    Private Sub chkTabla_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTabla.CheckedChanged
        ' Checking takes a snapshot of the current txtIva and txtIesp texts; later edits to those
        ' boxes are not picked up until the box is checked again. Unchecking clears both values.
        If chkTabla.Checked = True Then
            strTablaIva = txtIva.Text
            strTablaIesp = txtIesp.Text
        Else
            strTablaIva = ""
            strTablaIesp = ""
        End If
    End Sub

    Private Sub mnuAsigIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAsigIns.Click
        cnnBDOpeIns.ConnectionString = modstrcnnBDOpe
        cnnBDOpeIns.Open()
        ' Tries item numbers 1 to 99999 in order, zero-padded to five digits (42 becomes "00042"),
        ' with the txtTip type prefixed to form strClave. Existe_Ins is called once per candidate,
        ' so a nearly full range means close to 99999 lookups on the one open connection.
        For intI = 1 To 99999
            strIns = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            strClave = txtTip.Text & strIns
            Existe_Ins()
            ' The first candidate for which bolExisteIns is False is taken. Mid(strClave, 2, 5)
            ' equals strIns when txtTip holds a single character.
            If bolExisteIns = False Then
                txtIns.Text = Mid(strClave, 2, 5)
                txtDes.Focus()
                cnnBDOpeIns.Close()
                cnnBDOpeIns.Dispose()
                Exit Sub
            End If
        Next
        ' Reached only when every number from 00001 to 99999 already exists for this type.
        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        txtIns.Focus()
        cnnBDOpeIns.Close()
        cnnBDOpeIns.Dispose()

    End Sub

End Class
