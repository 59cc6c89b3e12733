' Captures an item record on a form: keyboard handlers walk the user field by field, and
' Proceso_grabarUPC saves the item into OpeIns as an update or an insert. The methods share
' form-level fields rather than parameters. A query is placed in strUpc or strCdx, or a key in
' strClave, before Existe_Upc, Existe_Upc2, Existe_Ins or Existe_Insumo is called. The result is
' then read back from bolExisteUpc, bolExisteIns or strDesc. Calls must therefore keep that order:
' set the input, call the helper, then read the flag before another lookup overwrites it.
Option Strict Off
Option Explicit On
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form
    Private Sub Proceso_grabarUPC()



        ' The date is kept as yyyyMMdd text and written to OpeIns_Fec on both the update and the
        ' insert paths.
        strFechaG = Format(Now, "yyyyMMdd").ToString()
        ' strVec is 100 "0" characters. It is written into three columns of a new OpeIns row.
        strVec = StrDup(100, "0")
        Asignar_CampoInsBas()


        Try
            ' If the field cannot be read, an empty key is used instead of stopping the save.
            strCveProdSat = txtCveSat.Text
        Catch ex As Exception
            strCveProdSat = ""
        End Try

        strUpc = "SELECT * FROM OpeCatSat WHERE OpeCatSat_Cve = " & PreparaStr(txtCveSat.Text)
        ' Existe_Upc2 leaves the description in strDesc. It is copied right away because the unit
        ' lookup below reuses strDesc. It opens cnnBDOpeUpc itself, so the connection is closed first.
        cnnBDOpeUpc.Close()
        Existe_Upc2()
        strCveSatDes = strDesc

        Try
            ' This value is only a fallback; the catalog lookup below overwrites strUniSatDes with
            ' the description it finds.
            strUniSatDes = txtUniSat.Text
        Catch ex As Exception
            strUniSatDes = ""
        End Try

        strUpc = "SELECT * FROM OpeUniSat WHERE OpeUniSat_Cve = " & PreparaStr(txtUniSat.Text)
        Existe_Upc2()
        strUniSatDes = strDesc

        ' The branch below reads bolExisteUpc after this lookup, which comes after the two above
        ' because they set the same flag; it runs on cnnBDOpeUpc, open again.
        cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
        cnnBDOpeUpc.Open()
        ' The update-or-insert choice rests on strCveUpc, not on the text currently in txtUpc.
        strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(strCveUpc)
        Existe_Upc()

        Try
            strCtaPredial = txtCtaPredial.Text.Trim
        Catch ex As Exception
            strCtaPredial = ""
        End Try


        Try
            If bolExisteUpc Then
                ' The row to change is chosen by strClave, while the UPC lookup above only decides
                ' that this branch runs; both SAT keys are saved together with their looked-up
                ' descriptions.
                strIns = "UPDATE OpeIns SET OpeIns_Des = " & PreparaStr(strNomUpc) & " ,OpeIns_Pve = " & PreparaStr(decPreUpc) & " ,OpeIns_Fec = " & PreparaStr(strFechaG) & " ,OpeIns_Iva = " & PreparaStr(strTabIvaUpc) & " ,OpeIns_CatSat = " & PreparaStr(txtCveSat.Text) & " ,OpeIns_UniSat = " & PreparaStr(txtUniSat.Text) & " ,OpeIns_CveSatDes = " & PreparaStr(strCveSatDes) & " ,OpeIns_UniSatDes = " & PreparaStr(strUniSatDes) & " ,OpeIns_CtaPredial = " & PreparaStr(strCtaPredial) & " WHERE OpeIns_Cve = " & PreparaStr(strClave)
                dapIns.UpdateCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                ' strDatos carries the same SQL text to Actualiza_datos2, which is called right
                ' after the command is attached to the adapter.
                strDatos = strIns
                Actualiza_datos2()
                ' intKM counts updated items and intKA (below) counts inserted ones; each is
                ' raised only if Actualiza_datos2 returned without throwing.
                intKM = intKM + 1
            Else
                ' The flag starts as True; Asigna_NuevoInsumo leaves it False only when it has
                ' found an unused key in strClave.
                bolExisteIns = True
                byteImagen = 0
                Asigna_NuevoInsumo()


                ' The insert lists no column names, so the values must follow the physical column
                ' order of OpeIns. The key comes first, the UPC is twelfth and the five SAT and
                ' property-tax values come last; adding a column to the table means changing this
                ' list.
                strIns = "INSERT INTO OpeIns VALUES (" & PreparaStr(strClave) & "," & PreparaStr(strNomUpc) & "," & PreparaStr("PZA") & "," & PreparaStr("PZA") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr("1") & "," & PreparaStr(strFechaG) & "," & PreparaStr("3") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(strCveUpc) & "," & PreparaStr("000") & "," & PreparaStr(strVec) & "," & PreparaStr(strTabIvaUpc) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(decPreUpc) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr("") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(1) & "," & PreparaStr(1) & "," & PreparaStr("PZA") & "," & PreparaStr(strVec) & "," & PreparaStr(strVec) & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr("") & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(0) & "," & PreparaStr(strCveProdSat) & "," & PreparaStr(txtUniSat.Text) & "," & PreparaStr(strCveSatDes) & "," & PreparaStr(strUniSatDes) & "," & PreparaStr(strCtaPredial) & ")"
                dapIns.InsertCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos2()

                For intJ = 1 To 100
                    ' strJ is intJ padded to three digits, e.g. 7 gives "007" and 100 gives "100".
                    ' Grabar_Ifi and Grabar_Cif run once for each of the 100 values.
                    strJ = StrDup(3 - Len(intJ.ToString), "0") & intJ.ToString
                    Grabar_Ifi()
                    Grabar_Cif()
                Next intJ

                intKA = intKA + 1
            End If
        Catch ex As Exception
            ' Errors are only shown, not rethrown, so the caller carries on as if the save had
            ' finished.
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The adapter is disposed on both paths and on failure, so it cannot be reused after
            ' this method.
            dapIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the keys from "000001" to "099999" and stops at the first one Existe_Ins reports as
    ''' unused, leaving it in strClave. For example, intI 42 gives strIns "00042" and strClave
    ''' "000042". If every key is taken, the form is closed with a message.
    ''' </summary>
    Private Sub Asigna_NuevoInsumo()

        For intI = 1 To 99999
            strIns = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
            strClave = "0" & strIns

            Existe_Ins()

            If bolExisteIns = False Then Exit Sub


        Next intI

        MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.Close()

        Exit Sub

    End Sub
    Private Sub Calcular_registros()
        ' Counts the lines of the file named in strTxt into intKont. File number 1 is used, so it
        ' must not be open elsewhere when this runs.
        FileOpen(1, strTxt, OpenMode.Input)
        intKont = 0
        Do While Not EOF(1)
            strLinea = LineInput(1)
            intKont = intKont + 1
        Loop

        FileClose(1)
        Exit Sub
    End Sub
    Private Function ValidaInsumo() As Boolean
        ' The key is the type digit followed by the item number, e.g. "1" and "00042" give
        ' "100042".
        strClave = txtTip.Text & txtIns.Text
        strCdx = "SELECT * FROM OpeCdx WHERE OpeCdx_Ins = " & PreparaStr(strClave)
        ' Returns True only when the key appears in none of OpeCdx, OpeMov or OpeStk; the checks
        ' stop at the first table that holds it.
        Existe_Insumo()
        If bolExisteIns Then Return False
        strCdx = "SELECT * FROM OpeMov WHERE OpeMov_Ins = " & PreparaStr(strClave)
        Existe_Insumo()
        If bolExisteIns Then Return False
        strCdx = "SELECT * FROM OpeStk WHERE OpeStk_Ins = " & PreparaStr(strClave)
        Existe_Insumo()
        If bolExisteIns Then Return False
        Return True
    End Function
    Private Sub rad1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad1.CheckedChanged
        Definir_FocusClave()
    End Sub
    Private Sub rad2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rad2.CheckedChanged
        Definir_FocusClave()
    End Sub
    Private Sub txtTip_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTip.TextChanged

        ' Acts only once the field is full; type values 0, 1 and 3 move on to the item number, and
        ' any other value keeps focus here with an error shown.
        If Len(txtTip.Text) = txtTip.MaxLength Then
            Select Case Val(txtTip.Text)
                Case 0, 1, 3
                    ErrorProv.SetError(txtTip, "")
                    txtIns.Focus()
                Case Else
                    ErrorProv.SetError(txtTip, "Tipo inválido.  Autorizado sólo 1 y 3")
                    txtTip.Focus()
            End Select
        End If

    End Sub
    Private Sub txtTip_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTip.KeyPress


        ' Enter, Tab and Escape are swallowed so they are not inserted as text; after that only
        ' digits and control keys such as Backspace get through.
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub
    Private Sub txtIns_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.TextChanged
        ' In the rad2 mode a full number just moves on to txtPrv. Otherwise the key is loaded, the
        ' key fields are locked and toolbar buttons 28 and 34 are enabled.
        If Len(txtIns.Text) = txtIns.MaxLength Then

            If rad2.Checked = True Then
                txtPrv.Focus()
            Else

                Proceso_claveIns()

                ' Character 67 of modVecFac (1-based, as Mid counts) set to "1" turns on both
                ' accounting frames.
                If Mid(modVecFac, 67, 1) = "1" Then
                    fraCtaContab.Enabled = True
                    fraCtaContabx.Enabled = True
                Else
                    fraCtaContab.Enabled = False
                    fraCtaContabx.Enabled = False
                End If

                txtTip.Enabled = False
                txtIns.Enabled = False
                fraForCve.Enabled = False
                tbaPrincipal.Buttons(28).Enabled = True
                tbaPrincipal.Buttons(34).Enabled = True

                txtDes.Focus()
            End If

        End If
    End Sub
    Private Sub txtIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' The type field is disabled once a key is taken, so it is re-enabled before focus
            ' returns to it.
            txtTip.Enabled = True
            txtTip.Focus()
        End If
    End Sub
    Private Sub txtIns_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIns.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtIns.Text) = 0 Then
                txtIns.Focus()
            Else
                ' Left-pads the number to five digits, e.g. "42" gives "00042". The change raises
                ' TextChanged, which processes the key once the length reaches MaxLength.
                txtIns.Text = StrDup(5 - Len(txtIns.Text), "0") & txtIns.Text
            End If
        End If
    End Sub
    Private Sub txtIns_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIns.KeyPress
        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub
    Private Sub txtIns_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIns.GotFocus
        ' While no type has been entered, focus is sent back, so the number cannot be typed first.
        If Len(txtTip.Text) = 0 Then txtTip.Focus()
    End Sub
    Private Sub txtUpc_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUpc.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtDes.Focus()
        End If
    End Sub
    Private Sub txtUpc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtUpc.KeyDown

        If e.KeyCode = Keys.Enter Then
            ' In the rad1 mode Enter just moves on. Otherwise the UPC is looked up in OpeIns: a
            ' known UPC loads its item, and an unknown one gets the first free key of type "0".
            If rad1.Checked Then
                txtPrv.Focus()
            Else

                strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(txtUpc.Text.Trim)

                cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
                cnnBDOpeUpc.Open()
                Existe_Upc()
                ' The UPC connection is closed and disposed here, so later code must set its
                ' connection string and open it again, as Proceso_grabarUPC does.
                cnnBDOpeUpc.Close() : cnnBDOpeUpc.Dispose()

                If bolExisteUpc Then

                    Proceso_claveIns()
                    txtTip.Enabled = False
                    txtIns.Enabled = False
                    txtUpc.Enabled = False
                    fraForCve.Enabled = False
                    txtDes.Focus()

                Else

                    cnnBDOpeIns.ConnectionString = modstrcnnBDOpe
                    cnnBDOpeIns.Open()
                    txtTip.Text = "0"
                    ' The same search as Asigna_NuevoInsumo, but run on cnnBDOpeIns opened here.
                    ' The number part (characters 2 to 6 of strClave) goes into txtIns.
                    For intI = 1 To 99999
                        strIns = StrDup(5 - Len(intI.ToString.Trim), "0") & intI.ToString.Trim
                        strClave = txtTip.Text & strIns
                        Existe_Ins()
                        If bolExisteIns = False Then
                            txtIns.Text = Mid(strClave, 2, 5)
                            txtDes.Focus()
                            ' The connection is released before Proceso_claveIns and the field
                            ' locking, on this path and on the no-space path below.
                            cnnBDOpeIns.Close() : cnnBDOpeIns.Dispose()
                            Proceso_claveIns()
                            txtTip.Enabled = False
                            txtIns.Enabled = False
                            txtUpc.Enabled = False
                            fraForCve.Enabled = False
                            txtDes.Focus()
                            Exit Sub
                        End If
                    Next intI

                    MessageBox.Show("No hay espacio disponible", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    txtIns.Focus()
                    cnnBDOpeIns.Close() : cnnBDOpeIns.Dispose()

                    Exit Sub
                End If

            End If

        End If
    End Sub
    Private Sub txtPrv_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrv.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtUpc.Focus()
        End If
    End Sub
    Private Sub txtPrv_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrv.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ErrorProv.SetError(txtPrv, "")
            ' The value is checked against OpeIns UPCs only when character 65 of modVecCom is "1"
            ' and the field is not empty. In every other case this handler leaves focus where it
            ' is.
            If Mid(modVecCom, 65, 1) = "1" Then
                If Len(txtPrv.Text.Trim) <> 0 Then
                    strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(txtPrv.Text.Trim)
                    Existe_Upc2()
                    If bolExisteUpc = False Then
                        Beep()
                        ErrorProv.SetError(txtPrv, "No existe el Upc")
                        txtPrv.Focus()
                        Exit Sub
                    Else
                        ErrorProv.SetError(txtPrv, "")

                        txtIva.Focus()

                    End If

                End If


            End If


        End If

    End Sub
    Private Sub txtCveSat_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCveSat.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            ErrorProv.SetError(txtCveSat, "")
            ' An empty SAT key skips the catalog check and also does not move focus; a key that is
            ' not in OpeCatSat keeps focus here with an error shown.
            If txtCveSat.Text.Trim <> "" Then
                strUpc = "SELECT * FROM OpeCatSat WHERE OpeCatSat_Cve = " & PreparaStr(txtCveSat.Text)
                Existe_Upc2()
                If bolExisteUpc = False Then

                    Beep()
                    ErrorProv.SetError(txtCveSat, "No existe la clave en catálogo del SAT")
                    txtCveSat.Focus()
                    Exit Sub
                Else
                    ErrorProv.SetError(txtCveSat, "")

                    txtIva.Focus()

                End If

            End If


        End If

    End Sub
    Private Sub txtDes_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDes.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' Going back from the description cancels the capture in progress before returning to
            ' the number field.
            Proceso_cancelar()
            txtIns.Focus()
        End If
    End Sub
    Private Sub cmbTip_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTip.SelectedIndexChanged
        ' Next field depends on the mode: txtUpc under rad1, txtPrv otherwise.
        If rad1.Checked Then
            txtUpc.Focus()
        Else
            txtPrv.Focus()
        End If
    End Sub
    Private Sub cmbTip_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbTip.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If rad1.Checked Then
                txtUpc.Focus()
            Else
                txtPrv.Focus()
            End If
        End If
    End Sub
    Private Sub cmbIns_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbIns.SelectedIndexChanged
        Exhibe_Imagen()
    End Sub
    Private Sub cmbIns_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbIns.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtUpc.Focus()
        End If
    End Sub
    Private Sub picIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picIns.Click
        ' The image and the combo text reach frmPre_MaxImg through the module fields modImagen and
        ' modstrImagen, then the form is shown modally.
        modImagen = picIns.Image
        modstrImagen = cmbIns.Text

        Dim frmObjMI2 As New frmPre_MaxImg
        frmObjMI2.ShowDialog()
    End Sub
    Private Sub txtIva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva.TextChanged
        If Len(txtIva.Text) = txtIva.MaxLength Then
            Leer_Iva()

            ' The rate code is kept in strTablaIva only when chkTabla is checked; otherwise
            ' strTablaIva is cleared.
            If chkTabla.Checked = True Then
                strTablaIva = txtIva.Text
            Else
                strTablaIva = ""
            End If

            txtIesp.Focus()
        End If
    End Sub
    Private Sub txtIva_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Only a one-character code is read on Enter; an empty field keeps focus and any other
            ' length does nothing.
            If Len(txtIva.Text) = 1 Then
                Leer_Iva()
                txtIesp.Focus()
            ElseIf Len(txtIva.Text) = 0 Then
                txtIva.Focus()
            End If
        End If
    End Sub
    Private Sub txtIva_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIva.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtPrv.Focus()
        End If
    End Sub
    Private Sub txtIva_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIva.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub
    Private Sub txtIesp_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIesp.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Pads to two digits, e.g. "5" gives "05". If that fills the field, TextChanged runs
            ' first and sets strTablaIesp from chkTabla, but the next line then sets it from the
            ' text whatever chkTabla says.
            txtIesp.Text = StrDup(2 - Len(txtIesp.Text.Trim), "0") & txtIesp.Text.Trim

            strTablaIesp = txtIesp.Text
            Leer_Iesp()

            txtPco.Focus()
        End If
    End Sub
    Private Sub txtIesp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIesp.KeyPress

        If e.KeyChar = Chr(Keys.Enter) Or e.KeyChar = Chr(Keys.Tab) Or e.KeyChar = Chr(Keys.Escape) Then
            e.Handled = True
            Exit Sub
        End If

        If Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then Exit Sub
        e.Handled = True
    End Sub
    Private Sub txtIesp_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtIesp.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtIva.Focus()
        End If
    End Sub
    Private Sub txtIesp_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIesp.TextChanged
        If Len(txtIesp.Text) = txtIesp.MaxLength Then
            Leer_Iesp()

            If chkTabla.Checked = True Then
                strTablaIesp = txtIesp.Text
            Else
                strTablaIesp = ""
            End If

            txtPco.Focus()
        End If
    End Sub
    Private Sub txtPco_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPco.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' An empty cost skips straight to txtUco and leaves decPco as it was.
            If Len(txtPco.Text) = 0 Then
                txtUco.Focus()
            Else
                Try
                    ' Text that does not convert becomes a cost of 0, not an error.
                    decPco = CDec(txtPco.Text)
                Catch ex As Exception
                    decPco = 0
                End Try


                ' For dollar prices the entered amount is kept in decPcd0 and decPco becomes
                ' pesos, e.g. 10.5 at modTca 20 gives 210. Only a typed amount is converted, so
                ' Enter again on the amount already in pesos leaves it as it is.
                If chkDls.Checked And txtPco.Modified Then
                    decPcd0 = decPco
                    decPco = decPco * modTca
                End If

                ' Shown with four decimals and thousands separators, e.g. 210 gives "210.0000".
                txtPco.Text = Format(decPco, "#,###,##0.0000")
                txtPco.Modified = False
            End If
        End If

    End Sub
    Private Sub dtpFec_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFec.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then

            txtMin.Focus()

        End If

    End Sub
    Private Sub dtpFec_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dtpFec.KeyUp
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            txtUco.Focus()
        End If
    End Sub
    Private Sub txtMin_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMin.LostFocus
        Try
            ' Rounds to a whole number on leaving the field, e.g. 12.6 becomes "13" and decMin 13.
            ' Text that does not convert becomes 0.
            txtMin.Text = Format(CDec(txtMin.Text), "#####0")
            decMin = CDec(txtMin.Text)
        Catch ex As Exception
            txtMin.Text = Format(0, "#####0")
            decMin = 0
        End Try
        txtMax.Focus()
    End Sub
    Private Sub txtMax_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMax.LostFocus
        Try
            ' Same rounding as txtMin, applied to decMax, then focus moves to the group code.
            txtMax.Text = Format(CDec(txtMax.Text), "#####0")
            decMax = CDec(txtMax.Text)
        Catch ex As Exception
            txtMax.Text = Format(0, "#####0")
            decMax = 0
        End Try

        txtGpo.Focus()
    End Sub
    Private Sub txtGpo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGpo.TextChanged
        If Len(txtGpo.Text) = txtGpo.MaxLength Then
            ' modAc is reset before Leer_Gpo reads the group for the full code.
            modAc = 0
            Leer_Gpo()
            txtGpoIng.Focus()
        End If
    End Sub
    Private Sub txtGpo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpo.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' A three-character code moves on and an empty one keeps focus. Anything shorter is
            ' left-padded, e.g. "7" gives "007", which raises TextChanged to read the group.
            If Len(txtGpo.Text) = 3 Then
                txtGpoIng.Focus() : Exit Sub
            ElseIf Len(txtGpo.Text) = 0 Then
                txtGpo.Focus() : Exit Sub
            End If

            txtGpo.Text = StrDup(3 - Len(txtGpo.Text), "0") & txtGpo.Text
        End If
    End Sub
End Class
