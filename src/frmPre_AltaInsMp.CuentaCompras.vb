' Handles entry of an account key split across four digit-only segment boxes, txtCc1 to txtCc4,
' plus a second set of boxes, txtCc1x and txtcc2x. Key handlers do three jobs: they filter input
' to digits, they left-pad short segments with zeros on Enter or Down, and they move focus forward
' or back. Once a segment reaches MaxLength, its TextChanged handler builds the space-separated
' key in strCtaContab and fetches that level's name through Leer_NomCta. Verifica_Cc rebuilds the
' key from every box, fills the upper-level labels and asks Leer_NivelInf whether deeper
' subaccounts exist. The helpers pass data only through shared form fields (strCtaContab,
' strNomCta, strCtaM123, strDesc and the bolExiste flags). Each lookup must therefore set its
' inputs just before the call and read its outputs just after, before another lookup overwrites
' them.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

#Region "Se transladan todos los control cuenta a aquí"
    ''' <summary>
    ''' On Enter or Down the segment length picks the action. An empty box means only the first
    ''' segment was given, so that key is rejected as a top-level account. One to three digits are
    ''' zero-padded to four, and a full box moves on to the third segment.
    ''' </summary>
    Private Sub txtCc2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then 'Tecla Enter Ó Abajo
            Select Case Len(txtCc2.Text)
                Case 0
                    ' Leer_CtaContab reads strCtaContab as its input, so it must hold the first
                    ' segment alone; the lookup fills strDesc, which the rejection message shows.
                    strCtaContab = txtCc1.Text
                    Leer_CtaContab()
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & Chr(13) & "La cuenta " & txtCc1.Text & " " & strDesc & Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtCc2.Focus()
                Case 1, 2, 3
                    ' StrDup(4 - Len, "0") supplies the missing zeros, e.g. "7" gives StrDup(3,
                    ' "0") & "7" = "0007".
                    txtCc2.Text = StrDup(4 - Len(txtCc2.Text), "0") & txtCc2.Text
                Case txtCc2.MaxLength
                    txtCc3.Focus()
            End Select
        End If
    End Sub
    ''' <summary>
    ''' Enter, Tab and Esc characters are marked handled so they are not typed into the box, because
    ''' KeyDown and KeyUp do the navigation. Digits and other control characters such as Backspace
    ''' pass through, and anything else is discarded.
    ''' </summary>
    Private Sub txtCc2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc2.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then 'Tecla Intro Ó Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The second segment cannot be used until the first has text; otherwise focus is sent back to
    ''' txtCc1.
    ''' </summary>
    Private Sub txtCc2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc2.GotFocus
        If Len(txtCc1.Text) = 0 Then
            txtCc1.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Only a full third segment triggers the lookup. The key is three segments joined by single
    ''' spaces, e.g. "1101 0001 0002", the same spaced form Agregar_espacios builds.
    ''' </summary>
    Private Sub txtCc3_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.TextChanged
        If Len(txtCc3.Text) = txtCc3.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
            ' strNomCta holds the command text Leer_NomCta executes, with @Clave bound to
            ' strCtaContab.
            strNomCta = "EXEC sp_NomSubSub @Clave"
            Leer_NomCta()
            ' strCtaM123 is Nothing both when no row comes back and when the call fails. In VB a
            ' string compared with Nothing also matches an empty string, so a blank name is
            ' rejected too.
            If strCtaM123 <> Nothing Then
                lblSub2.Text = strCtaM123.Trim
                txtCc4.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Clearing the box raises TextChanged again with length zero, which stops short of
                ' the lookup.
                txtCc3.Text = ""
                txtCc3.SelectAll()
                txtCc3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Up or Esc on key release returns to the previous segment.
    ''' </summary>
    Private Sub txtCc3_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc2.Focus()
        End If
    End Sub
    ''' <summary>
    ''' An empty third segment means the key stops at two segments, and Verifica_Cc then reports in
    ''' bolExisteNivInf and bolExisteCnt whether it has children and whether it exists.
    ''' </summary>
    Private Sub txtCc3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then 'Tecla Enter Ó Abajo
            Select Case Len(txtCc3.Text)
                Case 0
                    Verifica_Cc()
                    ' There are three outcomes. No subaccounts and no record rejects the key and
                    ' clears the previous segment. Existing subaccounts reject it because only
                    ' last-level accounts are allowed. No subaccounts with an existing record is
                    ' accepted with no message.
                    If bolExisteNivInf = False Then
                        If bolExisteCnt = False Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            txtCc2.Text = ""
                            txtCc2.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        txtCc3.Focus()
                    End If
                Case 1, 2, 3
                    txtCc3.Text = StrDup(4 - Len(txtCc3.Text), "0") & txtCc3.Text
                Case txtCc3.MaxLength
                    txtCc4.Focus()
            End Select
        End If
    End Sub
    Private Sub txtCc3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc3.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then 'Tecla Intro Ó Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Sends focus to the earliest incomplete segment. An empty first box wins. A first box not
    ''' exactly four characters long clears the second box and goes there. Focus stays in txtCc3
    ''' only when the second box has text and the first has four characters.
    ''' </summary>
    Private Sub txtCc3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc3.GotFocus
        If Len(txtCc2.Text) = 0 Then
            If Len(txtCc1.Text) = 0 Then
                txtCc1.Focus()
            ElseIf Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc2.Text = ""
                txtCc2.Focus()
            End If
        Else
            If Len(txtCc1.Text) = 4 Then
                txtCc3.Focus()
            Else
                txtCc2.Text = ""
                txtCc2.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' A full fourth segment completes the 19-character key, e.g. "1101 0001 0002 0003". Besides
    ''' filling the label, the name is copied into strDesc so later messages describe this deepest
    ''' account.
    ''' </summary>
    Private Sub txtCc4_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.TextChanged
        If Len(txtCc4.Text) = txtCc4.MaxLength Then
            strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
            strNomCta = "EXEC sp_NomSubSubSub @Clave"
            Leer_NomCta()
            If strCtaM123 <> Nothing Then
                lblSub3.Text = strCtaM123.Trim
                strDesc = strCtaM123.Trim
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                txtCc4.Text = ""
                txtCc4.SelectAll()
                txtCc4.Focus()
            End If
        End If
    End Sub
    Private Sub txtCc4_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc3.Focus()
        End If
    End Sub
    Private Sub txtCc4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc4.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then 'Tecla Enter Ó Abajo
            Select Case Len(txtCc4.Text)
                ' Same three-way check as the third segment, applied to a three-segment key.
                Case 0
                    Verifica_Cc()
                    If bolExisteNivInf = False Then
                        If bolExisteCnt = False Then
                            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            txtCc3.Text = ""
                            txtCc3.Focus()
                        End If
                    Else
                        MessageBox.Show("Sólo se permiten movimientos a último nivel." & Chr(13) & "La cuenta " & Chr(13) & strCtaContab & " " & strDesc & Chr(13) & "tiene subcuentas. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        txtCc4.Focus()
                    End If
                Case 1, 2, 3
                    txtCc4.Text = StrDup(4 - Len(txtCc4.Text), "0") & txtCc4.Text
                Case txtCc4.MaxLength
                    ' At full length Verifica_Cc takes its 16-digit branch. That branch refills
                    ' the three upper labels, clears bolExisteNivInf because no level lies below,
                    ' and sets bolExisteCnt for the full key.
                    Verifica_Cc()
            End Select
        End If
    End Sub
    Private Sub txtCc4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc4.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then 'Tecla Intro Ó Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            ' Unlike the other segment boxes, accepted characters are also passed to the form's
            ' own OnKeyPress, which raises the form-level KeyPress event.
            MyBase.OnKeyPress(e)
        Else
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Walks back to the first empty earlier segment. If the third box already has text, focus
    ''' stays here and the first two boxes are not checked.
    ''' </summary>
    Private Sub txtCc4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc4.GotFocus
        If Len(txtCc3.Text) = 0 Then
            If Len(txtCc2.Text) = 0 Then
                If Len(txtCc1.Text) = 0 Then
                    txtCc1.Focus()
                Else
                    txtCc2.Focus()
                End If
            Else
                txtCc3.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Opens the catalogue dialog modally and then reads modClaveCnt; an empty value sends the user
    ''' back to the first segment.
    ''' </summary>
    Private Sub mnuConCatCta_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuConCatCta.Click
        Try
            Dim frmForma As New frmPre_CatCtaDesMay
            frmForma.ShowDialog()
            If modClaveCnt = "" Then
                txtCc1.Focus()
            Else
                ' The picked key is in spaced form, so segments start at positions 1, 6, 11 and 16
                ' with spaces at 5, 10 and 15. For example, "1101 0001 0002" fills three boxes,
                ' and Mid past the end leaves the fourth box empty. Assigning full third or fourth
                ' segments also fires their TextChanged lookups.
                txtCc1.Text = Mid(modClaveCnt, 1, 4)
                txtCc2.Text = Mid(modClaveCnt, 6, 4)
                txtCc3.Text = Mid(modClaveCnt, 11, 4)
                txtCc4.Text = Mid(modClaveCnt, 16, 4)

                Inicializa_MensajeCuenta()
                ' Verifica_Cc rewrites strCtaContab as it works, so the picked key is kept in
                ' strCtaContabX and restored for the length switch below.
                strCtaContab = modClaveCnt
                strCtaContabX = strCtaContab
                Verifica_Cc()
                strCtaContab = strCtaContabX

                ' The length of the spaced key gives its depth: 4, 9, 14 or 19 characters for one
                ' to four segments. Each deeper level also repaints the names above it, and any
                ' other length only blanks strCtaM123.
                Select Case Len(strCtaContab)
                    Case 4
                        Exhibe_Mayor()
                    Case 9
                        Exhibe_Mayor()
                        Exhibe_Sub1()
                    Case 14
                        Exhibe_Mayor()
                        Exhibe_Sub1()
                        Exhibe_Sub2()
                    Case 19
                        Exhibe_Mayor()
                        Exhibe_Sub1()
                        Exhibe_Sub2()
                        Exhibe_Sub3()
                    Case Else
                        strCtaM123 = ""
                End Select

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        End Try
    End Sub

    Private Sub Leer_NomCta()
        Try
            cnnBDCntNomCta.ConnectionString = modstrcnnBDCnt
            cnnBDCntNomCta.Open()
            cmdNomCta = New SqlCommand(strNomCta, cnnBDCntNomCta)
            cmdNomCta.Parameters.AddWithValue("@Clave", strCtaContab)
            ' ExecuteScalar gives Nothing when the procedure returns no row. If the call fails,
            ' strCtaM123 is cleared as well.
            strCtaM123 = CStr(cmdNomCta.ExecuteScalar())
        Catch ex As Exception
            strCtaM123 = Nothing
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdNomCta.Dispose()
            cnnBDCntNomCta.Close()
            cnnBDCntNomCta.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up strCtaContab as an exact CntCat_Clave. On a hit it stores the trimmed second column
    ''' in strDesc and sets bolExisteCnt. Both are reset first, so a miss or an exception leaves
    ''' strDesc empty and bolExisteCnt False.
    ''' </summary>
    Private Sub Leer_CtaContab()
        strDesc = ""
        Try
            bolExisteCnt = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strCuenta = "SELECT * FROM CntCat WHERE CntCat_Clave = @Clave"
            cmdCuenta = New SqlCommand(strCuenta, cnnBDCnt)
            cmdCuenta.Parameters.AddWithValue("@Clave", strCtaContab)
            dapCuenta.SelectCommand = cmdCuenta
            darCuenta = cmdCuenta.ExecuteReader()
            If darCuenta.HasRows AndAlso darCuenta.Read() Then
                strDesc = darCuenta.GetString(1).Trim
                bolExisteCnt = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdCuenta IsNot Nothing Then cmdCuenta.Dispose()
            dapCuenta.Dispose()
            If darCuenta IsNot Nothing Then darCuenta.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the key from the trimmed boxes and branches on its digit count. For 8 and 12 digits
    ''' it names the levels above and asks Leer_NivelInf whether a deeper key exists. Any other
    ''' length, such as 4, leaves bolExisteNivInf True. Every non-empty path ends with
    ''' Leer_CtaContab on the full spaced key, which sets bolExisteCnt and strDesc for the callers.
    ''' </summary>
    Private Sub Verifica_Cc()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
        If Len(strClave) <> 0 Then
            Agregar_espacios()
            Inicializa_MensajeCuenta()
            bolExisteNivInf = True
            Select Case Len(strClave)
                Case 8
                    ' strCtaContabAnt saves the spaced key while strCtaContab is swapped for a
                    ' prefix, because Leer_CtaContab reads strCtaContab as its input.
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' The children of a two-segment key are the 14-character keys whose first nine
                    ' characters equal it, e.g. "1101 0001" matches "1101 0001 0002".
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,9) = @Clave AND LEN(CntCat_Clave)= " & PreparaStr("14") & ""
                    Leer_NivelInf()
                Case 12
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblSub1.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' Same test one level down: 19-character keys whose first 14 characters equal
                    ' the three-segment key.
                    strNivInf = "SELECT * FROM CntCat WHERE LEFT(CntCat_Clave,14) = @Clave AND LEN(CntCat_Clave)= " & PreparaStr("19") & ""
                    Leer_NivelInf()
                Case 16
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4)
                    Leer_CtaContab()
                    lblMayor.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4)
                    Leer_CtaContab()
                    lblSub1.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    strCtaContabAnt = strCtaContab
                    strCtaContab = Mid(strCtaContab, 1, 4) & " " & Mid(strCtaContab, 6, 4) & " " & Mid(strCtaContab, 11, 4)
                    Leer_CtaContab()
                    lblSub2.Text = strDesc
                    strCtaContab = strCtaContabAnt
                    ' A four-segment key is the last level, so it is marked as having no
                    ' subaccounts.
                    bolExisteNivInf = False
            End Select
            Leer_CtaContab()
        Else
            txtCc1.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Puts a space after every four digits so strCtaContab matches the spaced CntCat keys, e.g.
    ''' "110100010002" becomes "1101 0001 0002". Lengths other than 1, 2, 4, 8, 12 or 16 leave
    ''' strCtaContab empty.
    ''' </summary>
    Private Sub Agregar_espacios()
        strClave = (txtCc1.Text.Trim & txtCc2.Text.Trim & txtCc3.Text.Trim & txtCc4.Text.Trim).Trim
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
    ''' Blanks the level-name labels of both box sets.
    ''' </summary>
    Private Sub Inicializa_MensajeCuenta()
        lblMayor.Text = ""
        lblSub1.Text = ""
        lblSub2.Text = ""
        lblSub3.Text = ""
        lblMayorx.Text = ""
        lblSub1x.Text = ""
        lblSub2x.Text = ""
        lblSub3x.Text = ""
    End Sub

    Private Sub Leer_NivelInf()
        Try
            bolExisteNivInf = False
            cnnBDCnt2.ConnectionString = modstrcnnBDCnt
            cnnBDCnt2.Open()
            cmdNivInf = New SqlCommand(strNivInf, cnnBDCnt2)
            cmdNivInf.Parameters.AddWithValue("@Clave", strCtaContab)
            dapNivInf.SelectCommand = cmdNivInf
            darNivInf = cmdNivInf.ExecuteReader()
            If darNivInf.HasRows Then
                bolExisteNivInf = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdNivInf IsNot Nothing Then cmdNivInf.Dispose()
            dapNivInf.Dispose()
            If darNivInf IsNot Nothing Then darNivInf.Close()
            cnnBDCnt2.Close()
            cnnBDCnt2.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Each Exhibe_ routine rebuilds the key up to its own level from the boxes and calls that
    ''' level's name procedure. It shows the name or blanks the label, and leaves strCtaContab set
    ''' to its own key.
    ''' </summary>
    Private Sub Exhibe_Mayor()
        strCtaContab = txtCc1.Text
        strNomCta = "EXEC sp_NomMayor @Clave"
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblMayor.Text = strCtaM123.Trim
        Else
            lblMayor.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub1()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text
        strNomCta = "EXEC sp_NomSub @Clave"
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub1.Text = strCtaM123.Trim
        Else
            lblSub1.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub2()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text
        strNomCta = "EXEC sp_NomSubSub @Clave"
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub2.Text = strCtaM123.Trim
        Else
            lblSub2.Text = ""
        End If
    End Sub

    Private Sub Exhibe_Sub3()
        strCtaContab = txtCc1.Text & " " & txtCc2.Text & " " & txtCc3.Text & " " & txtCc4.Text
        strNomCta = "EXEC sp_NomSubSubSub @Clave"
        Leer_NomCta()
        If strCtaM123 <> Nothing Then
            lblSub3.Text = strCtaM123.Trim
        Else
            lblSub3.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when a connection opens or cnnBDCnt is already open, and the error
    ''' text otherwise. The connection is closed and disposed whatever the outcome.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                Return ""
            Catch ex As Exception
                Return ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Resets both box sets, their labels, the shared key and the description. Clearing a box fires
    ''' its TextChanged handler, which does nothing at length zero.
    ''' </summary>
    Private Sub Inicializa_CtaContab()
        txtCc1.Text = ""
        txtCc2.Text = ""
        txtCc3.Text = ""
        txtCc4.Text = ""
        txtCc1x.Text = ""
        txtcc2x.Text = ""
        txtcc3x.Text = ""
        txtcc4x.Text = ""
        Inicializa_MensajeCuenta()
        strDesc = ""
        strCtaContab = ""
    End Sub

    ''' <summary>
    ''' Sets the status label, staCnx and modIntCnx from a live connection test. A "0" at position
    ''' 10 of modVecCom then forces the inactive label and staCnx, while modIntCnx keeps the test
    ''' result. modStaCnx receives the final staCnx.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()

        If PruebaConexion_BDCnt() <> "" Then
            Me.lblMsgBD.ForeColor = Color.Red
            Me.lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            staCnx = "0"
            modIntCnx = 0
        Else
            Me.lblMsgBD.ForeColor = Color.Blue
            Me.lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            staCnx = "1"
            modIntCnx = 1
        End If

        If Mid(modVecCom, 10, 1) = "0" Then
            Me.lblMsgBD.ForeColor = Color.Red
            Me.lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            staCnx = "0"
        End If

        modStaCnx = staCnx
    End Sub

    ''' <summary>
    ''' Checks the first segment of the second set as soon as it is full. On a miss the text is
    ''' selected rather than cleared, so the next keystroke replaces it.
    ''' </summary>
    Private Sub txtCc1x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCc1x.TextChanged
        If Len(txtCc1x.Text) = txtCc1x.MaxLength Then
            strCtaContab = txtCc1x.Text
            strNomCta = "EXEC sp_NomMayor @Clave"
            Leer_NomCta()

            If strCtaM123 <> Nothing Then
                lblMayorx.Text = strCtaM123.Trim
                txtcc2x.Focus()
            Else
                MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                txtCc1x.SelectAll()
                txtCc1x.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter or Down advances only when exactly four characters are present; otherwise focus stays
    ''' in the box.
    ''' </summary>
    Private Sub txtCc1x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1x.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then 'Tecla Enter Ó Abajo
            If Len(txtCc1x.Text) = 4 Then
                txtcc2x.Focus()
            Else
                txtCc1x.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc1x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1x.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then 'Tecla Intro Ó Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Joins the first two segments with one space, e.g. "1101 0001", and checks that key with the
    ''' second-level procedure.
    ''' </summary>
    Private Sub txtCc2x_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc2x.TextChanged
        If Len(txtcc2x.Text) = txtcc2x.MaxLength Then
            strCtaContab = txtCc1x.Text & " " & txtcc2x.Text
            strNomCta = "EXEC sp_NomSub @Clave"
            Leer_NomCta()
            If strCtaM123 <> Nothing Then
                lblSub1x.Text = strCtaM123.Trim
                txtcc3x.Focus()
            Else
                MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                txtcc2x.Text = ""
                txtcc2x.SelectAll()
                txtcc2x.Focus()
            End If
        End If
    End Sub

    Private Sub txtCc2x_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc2x.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtCc1x.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Works like txtCc2_KeyDown, but also copies the top-level description into strDescComp before
    ''' the rejection message.
    ''' </summary>
    Private Sub txtCc2x_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtcc2x.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then 'Tecla Enter Ó Abajo
            Select Case Len(txtcc2x.Text)
                Case 0
                    strCtaContab = txtCc1x.Text
                    Leer_CtaContab()
                    strDescComp = strDesc
                    MessageBox.Show("No se permiten movimientos a nivel cuenta de mayor. " & Chr(13) & "La cuenta " & txtCc1x.Text & " " & strDesc & Chr(13) & "es una cuenta de mayor. ", "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    txtcc2x.Focus()
                Case 1, 2, 3
                    txtcc2x.Text = StrDup(4 - Len(txtcc2x.Text), "0") & txtcc2x.Text
                Case txtcc2x.MaxLength
                    txtcc3x.Focus()
            End Select
        End If
    End Sub

    Private Sub txtCc2x_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtcc2x.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then 'Tecla Intro Ó Esc
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the second segment of this set locked until txtCc1x has text.
    ''' </summary>
    Private Sub txtCc2x_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtcc2x.GotFocus
        If Len(txtCc1x.Text) = 0 Then
            txtCc1x.Focus()
        End If
    End Sub

#End Region
End Class
