' Handles entry and checking of an accounting account typed as four numeric segments (txtCc1x,
' txtcc2x, txtcc3x, txtcc4x), plus three decimal fields and a base input code. Each segment box
' checks its prefix when it fills up and shows the name in lblMayorx, lblSub1x, lblSub2x or
' lblSub3x; Enter or Down runs Verifica_Ccx to decide whether the account typed so far has lower
' levels. Lookups share class-level variables: the code puts the key in strCtaContab and the query
' in strNomCta, calls Leer_NomCta, then reads strCtaM123 at once, before another lookup overwrites
' it. Verifica_Ccx and ValidaCtaContabX leave bolExisteNivInf and strDesc for callers, and the
' catalog menu fills all four segments from modClaveCnt.
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

#Region " Código generado por el Diseñador de Windows Forms "
#End Region

    ''' <summary>
    ''' Runs only once the third segment holds MaxLength characters, so a partial entry triggers no
    ''' query. Clearing the box after a failed lookup fires this handler again with length 0, which
    ''' skips the lookup.
    ''' </summary>
    Private Sub txtCc3x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc3x.TextChanged
        If Len(txtcc3x.Text) = txtcc3x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text
            strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
            Call Leer_NomCta()
            ' In VB a string compared with Nothing is compared with "", so an empty name also
            ' counts as "not found".
            If strCtaM123 <> Nothing Then
                lblSub2x.Text = strCtaM123.Trim
                txtcc4x.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtcc3x.Text = ""
                txtcc3x.SelectAll()
                txtcc3x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up or Escape steps back one segment and leaves the text as it is.
    ''' </summary>
    Private Sub txtCc3x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc3x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtcc2x.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down: an empty third segment means the user is stopping at two levels, so
    ''' Verifica_Ccx decides whether that is allowed. One to three digits are zero-padded, and if
    ''' MaxLength is 4 the padded text fires TextChanged, which runs the lookup.
    ''' </summary>
    Private Sub txtCc3x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc3x.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Select Case Len(txtcc3x.Text)
                Case 0
                    Call Verifica_Ccx()
                    ' No lower level plus bolExisteCnt True means the two-level account exists and
                    ' is final, so input is accepted. No lower level and no account sends the user
                    ' back to an empty second segment.
                    If bolExisteNivInf = False Then
                        If bolExisteCnt = True Then
                            Exit Sub
                        Else
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtcc2x.Text = ""
                            txtcc2x.Focus()
                        End If
                    Else
                        ' The two-level account has sub-accounts, so the third segment must be
                        ' filled before the entry is accepted.
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtcc3x.Focus()
                    End If
                Case 1, 2, 3
                    ' Example: "7" gives StrDup(3, "0") & "7" = "0007"; "123" gives "0123".
                    txtcc3x.Text = StrDup(4 - Len(txtcc3x.Text), "0") & txtcc3x.Text
                Case txtcc3x.MaxLength
                    txtcc4x.Focus()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Enter, Tab and Escape are swallowed here because KeyDown and KeyUp already handle navigation
    ''' for them. Digits (Char.IsNumber, which also accepts other Unicode digits) and control keys
    ''' such as Backspace pass; anything else is dropped.
    ''' </summary>
    Private Sub txtCc3x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcc3x.KeyPress
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
                Exit Sub
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps segments filled in order. If the second segment is empty, focus goes to the first when
    ''' it is empty, otherwise to the second. If the second has text but the first is not four
    ''' characters long, the second is cleared and focused so it can be typed again.
    ''' </summary>
    Private Sub txtCc3x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc3x.GotFocus
        If Len(txtcc2x.Text) = 0 Then
            If Len(txtCc1x.Text) = 0 Then
                txtCc1x.Focus()
            Else
                If Len(txtCc1x.Text) = 4 Then
                    txtcc2x.Focus()
                Else
                    txtcc2x.Text = ""
                    txtcc2x.Focus()
                End If
            End If
        Else
            If Len(txtCc1x.Text) = 4 Then
                txtcc3x.Focus()
            Else
                txtcc2x.Text = ""
                txtcc2x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same full-length lookup as the third segment, using sp_NomSubSubSub with all four segments.
    ''' The name is also kept in strDesc, which the "tiene subcuentas" messages read. Focus does not
    ''' move on success.
    ''' </summary>
    Private Sub txtCc4x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc4x.TextChanged
        If Len(txtcc4x.Text) = txtcc4x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text & " " & txtcc4x.Text
            strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
            Call Leer_NomCta()
            If strCtaM123 <> Nothing Then
                lblSub3x.Text = strCtaM123.Trim
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtcc4x.Text = ""
                txtcc4x.SelectAll()
                txtcc4x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Up or Escape returns to the third segment.
    ''' </summary>
    Private Sub txtCc4x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc4x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtcc3x.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the third segment, except that a full fourth segment runs Verifica_Ccx so every
    ''' level label is refreshed. An empty fourth segment asks whether the three-level account is
    ''' final, and a missing account sends the user back to the third.
    ''' </summary>
    Private Sub txtCc4x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc4x.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Select Case Len(txtcc4x.Text)
                Case 0
                    Call Verifica_Ccx()
                    If bolExisteNivInf = False Then
                        If bolExisteCnt = True Then
                            Exit Sub
                        Else
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            txtcc3x.Text = ""
                            txtcc3x.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        txtcc4x.Focus()
                    End If
                Case 1, 2, 3
                    txtcc4x.Text = StrDup(4 - Len(txtcc4x.Text), "0") & txtcc4x.Text
                Case txtcc4x.MaxLength
                    Call Verifica_Ccx()
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other segment filters, accepted keys are passed on to the form's OnKeyPress,
    ''' which raises the form's own KeyPress event with the same arguments.
    ''' </summary>
    Private Sub txtCc4x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcc4x.KeyPress
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
                MyBase.OnKeyPress(e)
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Redirects focus to the first empty earlier segment only when the third is empty. With the
    ''' third filled, the fourth keeps focus.
    ''' </summary>
    Private Sub txtCc4x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc4x.GotFocus
        If Len(txtcc3x.Text) = 0 Then
            If Len(txtcc2x.Text) = 0 Then
                If Len(txtCc1x.Text) = 0 Then
                    txtCc1x.Focus()
                Else
                    txtcc2x.Focus()
                End If
            Else
                txtcc3x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' strClave is the digits of all segments without spaces, so its length tells how many full
    ''' segments were typed. Agregar_espaciosx turns it into the spaced key in strCtaContab.
    ''' bolExisteNivInf starts True and only the 16-character case clears it. A one-segment entry
    ''' (length 4) has no case here, so it always stays True.
    ''' </summary>
    Private Sub Verifica_Ccx()
        strClave = (txtCc1x.Text.Trim & txtcc2x.Text.Trim & txtcc3x.Text.Trim & txtcc4x.Text.Trim).Trim
        ' Nothing typed: no lookup, and focus returns to the first segment.
        If Len(strClave) <> 0 Then
            Call Agregar_espaciosx()
            Call Inicializa_MensajeCuentax()
            bolExisteNivInf = True
            Select Case Len(strClave)
                ' Two segments, e.g. strCtaContab "1234 5678". Mid(…,1,4) = "1234" is read for the
                ' main-level name, then the full key is restored. The query looks for CntCat keys
                ' whose first 9 characters are "1234 5678" and whose length is 14, which are its
                ' third-level children. Leer_NivelInf decides bolExisteNivInf from that query.
                Case 8
                    ' The lookups take their key from strCtaContab, so the full key is parked in
                    ' strCtaContabAnt while a prefix is looked up. The final Leer_CtaContab then
                    ' sees the whole account again.
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("14") & ""
                    Call Leer_NivelInf()
                ' Three segments, e.g. "1234 5678 9012": reads "1234", then Mid(…,1,4) & " " &
                ' Mid(…,6,4) = "1234 5678". Then it looks for 19-character children starting with
                ' the 14-character key.
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = " & PreparaStr(strCtaContab) & " AND LEN(CntCat_Clave)= " & PreparaStr("19") & ""
                    Call Leer_NivelInf()
                ' Four segments make a full account, which cannot have lower levels, so
                ' bolExisteNivInf is cleared without a query. The three prefixes fill lblMayorx,
                ' lblSub1x and lblSub2x. Mid(…,11,4) on "1234 5678 9012 3456" gives "9012".
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub2x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
                Case 19
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblMayorx.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub1x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub2x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4) & " " & Mid(strCtaContab, 16, 4)
                    Call Leer_CtaContab()
                    strDescComp = strDesc
                    lblSub3x.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    bolExisteNivInf = False
            End Select
            ' A last read with the full spaced key leaves strDesc holding the description of the
            ' account as typed, which the callers' error messages show.
            Call Leer_CtaContab()
        Else
            txtCc1x.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Splits the unspaced strClave into blocks of four joined by single spaces, e.g.
    ''' "123456789012" becomes "1234 5678 9012". Lengths not listed leave strCtaContab as "".
    ''' </summary>
    Private Sub Agregar_espaciosx()
        strClave = (txtCc1x.Text.Trim & txtcc2x.Text.Trim & txtcc3x.Text.Trim & txtcc4x.Text.Trim).Trim
        strCtaContab = ""
        Select Case Len(strClave)
            Case 1, 2, 4
                strCtaContab = Mid(strClave, 1, 4)
            Case 8
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4)
            Case 12
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4)
            Case 16
                strCtaContab = Mid(strClave, 1, 4) & " " & Mid(strClave, 5, 4) & " " & Mid(strClave, 9, 4) & " " & Mid(strClave, 13, 4)
        End Select
    End Sub

    ''' <summary>
    ''' Blanks all four level labels before new names are looked up.
    ''' </summary>
    Private Sub Inicializa_MensajeCuentax()
        lblMayorx.Text = ""
        lblSub1x.Text = ""
        lblSub2x.Text = ""
        lblSub3x.Text = ""
    End Sub

    ''' <summary>
    ''' Builds the key from the first three segments only; Trim drops trailing separators. "1234",
    ''' "" and "" give "1234" (length 4), and "1234", "5678" and "" give "1234 5678" (length 9).
    ''' Each Exhibe call overwrites strCtaM123, so the check below tests the deepest level looked
    ''' up.
    ''' </summary>
    Private Function ValidaCtaContabX() As Boolean
        strCtaContab = (txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text).Trim
        Select Case Len(strCtaContab)
            Case 4
                Call Exhibe_Mayorx()
            Case 9
                Call Exhibe_Mayorx()
                Call Exhibe_Sub1x()
            Case 14
                Call Exhibe_Mayorx()
                Call Exhibe_Sub1x()
                Call Exhibe_Sub2x()
            Case 19
                Call Exhibe_Mayorx()
                Call Exhibe_Sub1x()
                Call Exhibe_Sub2x()
                Call Exhibe_Sub3x()
            ' Any other length, e.g. a gap such as "1234  9012" (10 characters), forces "" so the
            ' test below reports the account as missing.
            Case Else
                strCtaM123 = ""
        End Select
        If strCtaM123 = Nothing Then
            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        Else
            ' Existence alone is not enough. Verifica_Ccx, which reads all four segments, must
            ' find no lower level before the function returns True.
            Call Verifica_Ccx()
            If bolExisteNivInf = True Then
                MessageBox.Show("Sólo se permiten cuentas contables de último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                Return True
            End If
        End If
    End Function

    Private Sub mnuConCatCtaCntVta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConCatCtaCntVta.Click
        ' Any exception from the dialog or the lookups is shown to the user, and the fields keep
        ' whatever was set before it.
        Try
            ' The dialog is modal, so modClaveCnt is read only after it closes. An empty value
            ' means nothing was chosen.
            Dim frmForma As New frmPre_CatCtaDesMay
            frmForma.ShowDialog()
            If modClaveCnt = "" Then
                txtCc1.Focus()
            Else
                ' modClaveCnt is read as a spaced key, with segments starting at positions 1, 6,
                ' 11 and 16. For "1234 5678 9012 3456" that gives "1234", "5678", "9012" and
                ' "3456".
                txtCc1x.Text = Mid(modClaveCnt, 1, 4)
                txtcc2x.Text = Mid(modClaveCnt, 6, 4)
                txtcc3x.Text = Mid(modClaveCnt, 11, 4)
                txtcc4x.Text = Mid(modClaveCnt, 16, 4)
                Call Inicializa_MensajeCuentax()
                strCtaContab = modClaveCnt
                ' Verifica_Ccx rewrites strCtaContab from the boxes, so the chosen key is saved in
                ' strCtaContabX and put back. Its length then picks which level names to show.
                strCtaContabX = strCtaContab
                Call Verifica_Ccx()
                strCtaContab = strCtaContabX
                Select Case Len(strCtaContab)
                    Case 4
                        Call Exhibe_Mayorx()
                    Case 9
                        Call Exhibe_Mayorx()
                        Call Exhibe_Sub1x()
                    Case 14
                        Call Exhibe_Mayorx()
                        Call Exhibe_Sub1x()
                        Call Exhibe_Sub2x()
                    Case 19
                        Call Exhibe_Mayorx()
                        Call Exhibe_Sub1x()
                        Call Exhibe_Sub2x()
                        Call Exhibe_Sub3x()
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Each Exhibe routine builds the spaced key for its level from the boxes, runs that level's
    ''' stored procedure through Leer_NomCta and shows the trimmed name. It blanks its label when
    ''' nothing is found, and leaves strCtaContab and strCtaM123 set for the caller.
    ''' </summary>
    Private Sub Exhibe_Mayorx()
        strCtaContab = txtCc1x.Text
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblMayorx.Text = strCtaM123.Trim
        Else
            lblMayorx.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Second level: "AAAA BBBB" through sp_NomSub.
    ''' </summary>
    Private Sub Exhibe_Sub1x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub1x.Text = strCtaM123.Trim
        Else
            lblSub1x.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Third level: "AAAA BBBB CCCC" through sp_NomSubSub, the same query the third box runs when
    ''' full.
    ''' </summary>
    Private Sub Exhibe_Sub2x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text
        strNomCta = "EXEC sp_NomSubSub " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub2x.Text = strCtaM123.Trim
        Else
            lblSub2x.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fourth level: all four segments through sp_NomSubSubSub.
    ''' </summary>
    Private Sub Exhibe_Sub3x()
        strCtaContab = txtCc1x.Text & " " & txtcc2x.Text & " " & txtcc3x.Text & " " & txtcc4x.Text
        strNomCta = "EXEC sp_NomSubSubSub " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub3x.Text = strCtaM123.Trim
        Else
            lblSub3x.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Clears both sets of four segment boxes. The cleared x boxes fire TextChanged with length 0,
    ''' so no lookup runs.
    ''' </summary>
    Private Sub btnLimpiar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLimpiar.Click
        txtCc1.Text = ""
        txtCc2.Text = ""
        txtCc3.Text = ""
        txtCc4.Text = ""
        txtCc1x.Text = ""
        txtcc2x.Text = ""
        txtcc3x.Text = ""
        txtcc4x.Text = ""
    End Sub

    ''' <summary>
    ''' The bar runs from 0 to intMax in steps of 1, so each PerformStep advances one unit. intMax
    ''' must be set before this is called.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

    ''' <summary>
    ''' Enter or Down moves through the decimal fields in order: txtCms1, txtCms2, txtCms3, then
    ''' txtGpoIng.
    ''' </summary>
    Private Sub txtCms1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCms1.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCms2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Accepts digits, control keys, "." (46) and "-" (45) anywhere and in any number. Malformed
    ''' text such as "1-.2" is fixed later by LostFocus.
    ''' </summary>
    Private Sub txtCms1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCms1.KeyPress
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = Chr(46) Or e.KeyChar = Chr(45) Then
                Exit Sub
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Text CDec cannot parse ("", "-", "1.2.3") becomes "0.0". Valid text is shown with one
    ''' decimal, e.g. "5" becomes "5.0" and "12.34" becomes "12.3". The second block parses the text
    ''' the first one already formatted, so it gives the same result.
    ''' </summary>
    Private Sub txtCms1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCms1.LostFocus
        Try
            txtCms1.Text = Format(CDec(txtCms1.Text), "##0.0")
        Catch ex As Exception
            txtCms1.Text = Format(0, "##0.0")
        End Try
        Try
            txtCms1.Text = Format(CDec(txtCms1.Text), "##0.0")
        Catch ex As Exception
            txtCms1.Text = Format(0, "##0.0")
        End Try
    End Sub

    ''' <summary>
    ''' Enter or Down goes on to txtCms3.
    ''' </summary>
    Private Sub txtCms2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCms2.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtCms3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as txtCms1.
    ''' </summary>
    Private Sub txtCms2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCms2.KeyPress
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = Chr(46) Or e.KeyChar = Chr(45) Then
                Exit Sub
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same normalisation as txtCms1: unparsable text becomes "0.0", anything else is shown with
    ''' one decimal.
    ''' </summary>
    Private Sub txtCms2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCms2.LostFocus
        Try
            txtCms2.Text = Format(CDec(txtCms2.Text), "##0.0")
        Catch ex As Exception
            txtCms2.Text = Format(0, "##0.0")
        End Try
        Try
            txtCms2.Text = Format(CDec(txtCms2.Text), "##0.0")
        Catch ex As Exception
            txtCms2.Text = Format(0, "##0.0")
        End Try
    End Sub

    ''' <summary>
    ''' Enter or Down leaves the decimal fields for txtGpoIng.
    ''' </summary>
    Private Sub txtCms3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCms3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            txtGpoIng.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same character filter as txtCms1.
    ''' </summary>
    Private Sub txtCms3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCms3.KeyPress
        If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
        Else
            If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Or e.KeyChar = Chr(46) Or e.KeyChar = Chr(45) Then
                Exit Sub
            Else
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same normalisation as txtCms1.
    ''' </summary>
    Private Sub txtCms3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCms3.LostFocus
        Try
            txtCms3.Text = Format(CDec(txtCms3.Text), "##0.0")
        Catch ex As Exception
            txtCms3.Text = Format(0, "##0.0")
        End Try
        Try
            txtCms3.Text = Format(CDec(txtCms3.Text), "##0.0")
        Catch ex As Exception
            txtCms3.Text = Format(0, "##0.0")
        End Try
    End Sub

    ''' <summary>
    ''' The code is checked only once it reaches MaxLength; Leer_InsBas sets bolExisteInsBas, which
    ''' is read straight after. A missing code beeps, shows the error icon and clears the box and
    ''' lblInsBas. Clearing fires this handler again with length 0, which does nothing. A found code
    ''' clears any earlier error.
    ''' </summary>
    Private Sub txtInsBas_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtInsBas.TextChanged
        If Len(txtInsBas.Text) = txtInsBas.MaxLength Then
            Call Leer_InsBas()
            If bolExisteInsBas = False Then
                If txtInsBas.Text <> "" Then
                    Beep()
                    ErrorProv.SetError(txtInsBas, "No existe el insumo base")
                    txtInsBas.Text = ""
                    lblInsBas.Text = ""
                Else
                    ErrorProv.SetError(txtInsBas, "")
                End If
            Else
                ErrorProv.SetError(txtInsBas, "")
            End If
            txtInsBas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An empty code keeps focus in the box. Otherwise the code is left-padded to six digits, e.g.
    ''' "42" becomes "000042", and if MaxLength is 6 the padded text triggers the lookup in
    ''' TextChanged.
    ''' </summary>
    Private Sub txtInsBas_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInsBas.KeyDown
      If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
         If Len(txtInsBas.Text) = 0 Then
            txtInsBas.Focus()
         Else
            txtInsBas.Text = StrDup(6 - Len(txtInsBas.Text), "0") & txtInsBas.Text
         End If
      End If
   End Sub

    ''' <summary>
    ''' Only digits and control keys reach the box. Enter, Tab and Escape are swallowed so KeyDown
    ''' alone handles them.
    ''' </summary>
    Private Sub txtInsBas_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInsBas.KeyPress
      If e.KeyChar = Chr(Keys.Return) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
         e.Handled = True
      Else
         If Char.IsNumber(e.KeyChar) = True Or Char.IsControl(e.KeyChar) = True Then
            Exit Sub
         Else
            e.Handled = True
         End If
      End If
   End Sub

End Class
