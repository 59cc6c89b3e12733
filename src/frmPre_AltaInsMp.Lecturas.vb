' Loads one OpeIns record into the form's controls and checks related codes against their
' catalogue tables. Every routine builds a SELECT by appending the result of PreparaStr to fixed
' text. It then runs it through a form-level command and reader and reads only the first row, by
' column ordinal. The Finally block releases the command, adapter and reader. Leer_Ins,
' Existe_Upc2, Existe_Insumo, Leer_Gpo and Leer_Iva open and dispose their own connection from
' modstrcnnBDOpe. Existe_Ins and Existe_Upc expect the caller to have opened cnnBDOpeIns or
' cnnBDOpeUpc and leave it open. Results travel back through shared fields such as bolExisteIns,
' bolExisteUpc, strClave and strDesc.
Imports System.Data.SqlClient
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' With rad1 checked the search is by the composite key; otherwise the UPC box decides the
    ''' column. Each column is read in its own Try, so a NULL or mistyped value either leaves the
    ''' control's previous text or sets the default given in its Catch.
    ''' </summary>
    Private Sub Leer_Ins()
        '11May22
        'Verifica si el Insumo está dado de alta en el Sistema
        '07Feb11 - Lee Insumo con Clave CDX
        If Me.rad1.Checked = True Then
            ' The key is the type box followed by the item box, e.g. "A" and "00123" give
            ' "A00123".
            strClave = txtTip.Text + txtIns.Text
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " + PreparaStr(strClave)
        Else
            ' If the UPC box holds exactly the composite key, the search uses the key column
            ' instead of the UPC column.
            If Me.txtUpc.Text.Trim = txtTip.Text + txtIns.Text Then
                '19Dic12 Lee por clave
                strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " + PreparaStr(Me.txtUpc.Text.Trim)
            Else
                '19Dic12 Lee por UPC
                strIns = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " + PreparaStr(Me.txtUpc.Text.Trim)
            End If
        End If
        ' Cleared so that when no row is found, the block after Finally restores an empty
        ' special-tax box.
        strTablaIesp = ""
        Try
            bolExisteIns = False
            ' The connection string is set again on each call because the connection is disposed
            ' in Finally.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read() Then
                    ' In UPC mode the key comes from the row's first column and is split: first
                    ' character to txtTip, the rest to txtIns, e.g. "A00123" becomes "A" and
                    ' "00123".
                    If rad2.Checked = True Then
                        strClave = darIns.GetString(0).Trim
                        txtTip.Text = Mid(strClave, 1, 1)
                        txtIns.Text = Mid(strClave, 2)
                    End If
                    Try : txtDes.Text = darIns.GetString(1).Trim : Catch ex As Exception : End Try
                    Try : txtUco.Text = darIns.GetString(2).Trim : Catch ex As Exception : End Try
                    Try
                        decPco = darIns.GetDecimal(4)
                        txtPco.Text = Format(decPco, "#,###,##0.0000")
                    Catch ex As Exception
                        ' On failure only the field is zeroed; txtPco keeps whatever text it had.
                        decPco = 0
                    End Try
                    ' The conversion factor defaults to 1.0 rather than 0 when the column can't be
                    ' read.
                    Try : decFco = darIns.GetDecimal(6) : Catch ex As Exception : decFco = 1.0 : End Try
                    Try : Me.dtpFec.Text = darIns.GetDateTime(7).ToShortDateString : Catch ex As Exception : End Try
                    Try
                        ' The stored text is converted to an integer index; a non-numeric value
                        ' leaves the current selection.
                        Me.cmbTip.SelectedIndex = CInt(darIns.GetString(8).Trim)
                    Catch ex As Exception
                    End Try
                    Try
                        strIns = darIns.GetString(9).Trim
                        Me.cmbIns.SelectedItem = strIns
                    Catch ex As Exception
                    End Try
                    ' Column 10 packs two fixed-width fields: characters 1 to 14 hold the provider
                    ' key and 15 to 20 the base item key. Mid returns a shorter or empty string
                    ' when the text is short, so short values still load.
                    Try : strTxtPrv = darIns.GetString(10) : Catch ex As Exception : strTxtPrv = "" : End Try
                    Try : strCvePrv = Mid(strTxtPrv, 1, 14).Trim : Catch ex As Exception : strCvePrv = "" : End Try
                    txtPrv.Text = strCvePrv
                    Try : strCveInsBas = Mid(strTxtPrv, 15, 6).Trim : Catch ex As Exception : strCveInsBas = "" : End Try
                    Me.txtInsBas.Text = strCveInsBas
                    Try : txtUpc.Text = darIns.GetString(11).Trim : Catch ex As Exception : End Try
                    Try
                        txtGpo.Text = darIns.GetString(12).Trim
                        ' modAc 0 makes Leer_Gpo query OpeGpo and write lblGpo; it uses its own
                        ' connection, so it can run while darIns is still open.
                        modAc = 0
                        Leer_Gpo()
                    Catch ex As Exception
                    End Try
                    Try
                        modVecSel = darIns.GetString(13).Trim
                        Exhibir_VecSel()
                    Catch ex As Exception
                    End Try
                    Try
                        txtIva.Text = darIns.GetString(14).Trim
                        Leer_Iva()
                    Catch ex As Exception : txtIva.Text = ""
                    End Try
                    Try : decMin = darIns.GetDecimal(17) : Catch ex As Exception : decMin = 0 : End Try
                    ' Minimum and maximum are shown without decimals.
                    txtMin.Text = Format(decMin, "#####0")
                    Try : decMax = darIns.GetDecimal(18) : Catch ex As Exception : decMax = 0 : End Try
                    txtMax.Text = Format(decMax, "#####0")
                    Try : decPreVta = darIns.GetDecimal(19) : Catch ex As Exception : decPreVta = 0 : End Try
                    txtPreVta.Text = Format(decPreVta, "#,##0.00")
                    ' Each Calcular_Utilidad variant runs right after its price box is filled, so
                    ' it sees this record's value.
                    Calcular_Utilidad()
                    Try : decPreRev = darIns.GetDecimal(20) : Catch ex As Exception : decPreRev = 0 : End Try
                    txtPreRev.Text = Format(decPreRev, "#,##0.00")
                    Calcular_Utilidad2()
                    Try : decPreEsp = darIns.GetDecimal(21) : Catch ex As Exception : decPreEsp = 0 : End Try
                    txtPreEsp.Text = Format(decPreEsp, "#,##0.00")
                    Calcular_Utilidad3()
                    Try : decPorVta = darIns.GetDecimal(24) : Catch ex As Exception : decPorVta = 0 : End Try
                    txtPorVta.Text = Format(decPorVta, "##0.0")
                    Try : decPorRev = darIns.GetDecimal(25) : Catch ex As Exception : decPorRev = 0 : End Try
                    txtPorRev.Text = Format(decPorRev, "##0.0")
                    Try : decPorEsp = darIns.GetDecimal(26) : Catch ex As Exception : decPorEsp = 0 : End Try
                    txtPorEsp.Text = Format(decPorEsp, "##0.0")
                    '05Ene22 Capturar Precios por Perfil
                    'PerfilCllte
                    Try : decPcd0 = darIns.GetDecimal(30) : Catch ex As Exception : decPcd0 = 0 : End Try
                    'PerfilPrv
                    Try : decPvd1 = darIns.GetDecimal(31) : Catch ex As Exception : decPvd1 = 0 : End Try
                    Try : decPvd2 = darIns.GetDecimal(32) : Catch ex As Exception : decPvd2 = 0 : End Try
                    Try : decPvd3 = darIns.GetDecimal(33) : Catch ex As Exception : decPvd3 = 0 : End Try
                    ' Pack quantity defaults to 1 and the pack unit defaults to the purchase unit
                    ' in txtUco.
                    Try : decEmp = darIns.GetDecimal(37) : Catch ex As Exception : decEmp = 1 : End Try
                    txtEmp.Text = Format(decEmp, "##0")
                    Try : strUem = darIns.GetString(38) : Catch ex As Exception : strUem = txtUco.Text.Trim : End Try
                    txtUem.Text = strUem.Trim
                    ' strVecIng and strVecCom are flag strings; the Exhibe routines turn the first
                    ' "1" in each into a group code.
                    Try : strVecIng = darIns.GetString(39).Trim : Catch ex As Exception : strVecIng = "" : End Try
                    Exhibe_GpoIng()
                    Try : strVecCom = darIns.GetString(40).Trim : Catch ex As Exception : strVecCom = "" : End Try
                    Exhibe_GpoCom()
                    Try : strCtaContab = darIns.GetString(41).Trim : strDescX = "" : Catch ex As Exception : strCtaContab = "" : strDescX = "" : End Try
                    ' When staCnx is "1", the account text is cut into four 4-character segments
                    ' at positions 1, 6, 11 and 16, skipping one character between them, e.g.
                    ' "1105-0001-0002-0003" gives "1105", "0001", "0002", "0003".
                    If staCnx = "1" Then
                        Try
                            strCtaContabX = strCtaContab
                            Me.txtCc1.Text = Mid(strCtaContabX, 1, 4)
                            Me.txtCc2.Text = Mid(strCtaContabX, 6, 4)
                            Me.txtCc3.Text = Mid(strCtaContabX, 11, 4)
                            Me.txtCc4.Text = Mid(strCtaContabX, 16, 4)
                        Catch ex As Exception
                        End Try
                    End If
                    ' A second account from column 42 is split the same way into the boxes ending
                    ' in x.
                    Try : strCtaContab = darIns.GetString(42).Trim : strDescX = "" : Catch ex As Exception : strCtaContab = "" : strDescX = "" : End Try
                    If staCnx = "1" Then
                        Try
                            strCtaContabX = strCtaContab
                            Me.txtCc1x.Text = Mid(strCtaContabX, 1, 4)
                            Me.txtcc2x.Text = Mid(strCtaContabX, 6, 4)
                            Me.txtcc3x.Text = Mid(strCtaContabX, 11, 4)
                            Me.txtcc4x.Text = Mid(strCtaContabX, 16, 4)
                        Catch ex As Exception
                        End Try
                    End If
                    Try
                        txtIesp.Text = darIns.GetString(44).Trim
                        ' strTablaIesp is set only here, so it keeps the stored special-tax code
                        ' only when the row was read.
                        strTablaIesp = Me.txtIesp.Text
                        Leer_Iesp()
                    Catch ex As Exception
                        txtIesp.Text = ""
                    End Try
                    Try : decCms1 = darIns.GetDecimal(45) : Catch ex As Exception : decCms1 = 0 : End Try
                    txtCms1.Text = Format(decCms1, "##0.0")
                    Try : decCms2 = darIns.GetDecimal(46) : Catch ex As Exception : decCms2 = 0 : End Try
                    txtCms2.Text = Format(decCms2, "##0.0")
                    Try : decCms3 = darIns.GetDecimal(47) : Catch ex As Exception : decCms3 = 0 : End Try
                    txtCms3.Text = Format(decCms3, "##0.0")
                    '29Nov16 Claves y Unidades SAT
                    Try : strCveProdSat = darIns.GetString(48).Trim : Catch ex As Exception : strCveProdSat = "" : End Try
                    txtCveSat.Text = strCveProdSat
                    Try : strUniSat = darIns.GetString(49).Trim : Catch ex As Exception : strUniSat = "" : End Try
                    txtUniSat.Text = strUniSat
                    Try : strCveSatDes = darIns.GetString(50).Trim : Catch ex As Exception : strCveSatDes = "" : End Try
                    Try : strUniSatDes = darIns.GetString(51).Trim : Catch ex As Exception : strUniSatDes = "" : End Try
                    '11May22 Cta Predial
                    Try : strCtaPredial = darIns.GetString(52).Trim : Catch ex As Exception : strCtaPredial = "" : End Try
                    txtCtaPredial.Text = strCtaPredial
                    ' Reached only after every field has been handled, so an error outside the
                    ' per-field Try blocks leaves this False.
                    bolExisteIns = True
                End If
            End If
        Catch ex As Exception
            ' Any error not caught per field is shown to the user; Finally still releases the
            ' reader and connection.
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' The null checks cover an exception raised before the command or reader was first
            ' assigned.
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        '11Mar13
        If bolExisteIns = False Then
            ' With no record loaded, the VAT box falls back to strTablaIva and the special-tax box
            ' to the empty string set earlier.
            Me.txtIva.Text = strTablaIva
            Me.txtIesp.Text = strTablaIesp
        End If
    End Sub

    ''' <summary>
    ''' Scans positions 1 to 100 for the first "1" and shows its position zero-padded to three
    ''' digits, e.g. 7 gives "007", 42 gives "042", 100 gives "100". If no "1" is found, txtGpoIng
    ''' keeps its text; Mid past the end returns an empty string, so shorter flag strings are fine.
    ''' </summary>
    Private Sub Exhibe_GpoIng()
        For intJ = 1 To 100 'Modifica 2 a 3 posiciones para 100 partidas. 300518
            If Mid(strVecIng, intJ, 1) = "1" Then
                txtGpoIng.Text = StrDup(3 - Len(intJ.ToString.Trim), "0") + intJ.ToString.Trim
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same scan over strVecCom, writing the padded position to txtGpoCom.
    ''' </summary>
    Private Sub Exhibe_GpoCom()
        For intJ = 1 To 100 'Modifica 2 a 3 posiciones para 100 partidas. 300518
            If Mid(strVecCom, intJ, 1) = "1" Then
                txtGpoCom.Text = StrDup(3 - Len(intJ.ToString.Trim), "0") + intJ.ToString.Trim
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Checks only whether any OpeIns row has key strClave, which the caller must set. It runs on
    ''' cnnBDOpeIns, which it neither opens nor closes, so the caller owns that connection.
    ''' </summary>
    Private Sub Existe_Ins()
        Try
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " + PreparaStr(strClave)
            cmdIns = New SqlCommand(strIns, cnnBDOpeIns)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpeIns)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                bolExisteIns = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs the caller's strUpc on the caller-opened cnnBDOpeUpc. On a match it overwrites strClave
    ''' with the row's first column, so a UPC resolves to its item key.
    ''' </summary>
    Private Sub Existe_Upc()
        Try
            '12Dic12
            bolExisteUpc = False
            cmdUpc = New SqlCommand(strUpc, cnnBDOpeUpc)
            dapUpc.SelectCommand = New SqlCommand(strUpc, cnnBDOpeUpc)
            darUpc = cmdUpc.ExecuteReader()
            If darUpc.HasRows Then
                If darUpc.Read() Then
                    strClave = darUpc.GetString(0).Trim
                    bolExisteUpc = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            cmdUpc.Dispose()
            dapUpc.Dispose()
            darUpc.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strUpc on a connection it opens itself and returns the second column in strDesc.
    ''' strDesc is empty when there is no row or the column can't be read as a string.
    ''' </summary>
    Private Sub Existe_Upc2()
        Try
            '14Dic12
            bolExisteUpc = False
            strDesc = ""
            cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeUpc.Open()
            cmdUpc = New SqlCommand(strUpc, cnnBDOpeUpc)
            dapUpc.SelectCommand = New SqlCommand(strUpc, cnnBDOpeUpc)
            darUpc = cmdUpc.ExecuteReader()
            If darUpc.HasRows Then
                If darUpc.Read() Then
                    Try
                        strDesc = darUpc.GetString(1).Trim
                    Catch ex As Exception
                        strDesc = ""
                    End Try
                    bolExisteUpc = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdUpc IsNot Nothing Then cmdUpc.Dispose()
            dapUpc.Dispose()
            If darUpc IsNot Nothing Then darUpc.Close()
            cnnBDOpeUpc.Close()
            cnnBDOpeUpc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' strClave is refreshed from the two key boxes, but the query run is strCdx, which the caller
    ''' must prepare. Only the presence of rows sets bolExisteIns.
    ''' </summary>
    Private Sub Existe_Insumo()
        '15Dic12
        strClave = txtTip.Text + txtIns.Text
        Try
            bolExisteIns = False
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            cmdCdx = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            darCdx = cmdCdx.ExecuteReader()
            If darCdx.HasRows Then
                bolExisteIns = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdCdx IsNot Nothing Then cmdCdx.Dispose()
            dapCdx.Dispose()
            If darCdx IsNot Nothing Then darCdx.Close()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' modAc picks table, source box and target label: 0 is OpeGpo, txtGpo and lblGpo; 1 is OpeAci,
    ''' txtGpoIng and lblGpoIng; 2 is OpeAcc, txtGpoCom and lblGpoCom. Any other value leaves strGpo
    ''' as it was before the call.
    ''' </summary>
    Private Sub Leer_Gpo()
        strGpoX = ""
        bolExisteGpo = False
        Try
            cnnBDOpeGpo.ConnectionString = modstrcnnBDOpe
            cnnBDOpeGpo.Open()
            Select Case modAc
                Case 0
                    strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = " + PreparaStr(txtGpo.Text)
                Case 1
                    strGpo = "SELECT * FROM OpeAci WHERE OpeAci_Clave = " + PreparaStr(txtGpoIng.Text)
                Case 2
                    strGpo = "SELECT * FROM OpeAcc WHERE OpeAcc_Clave = " + PreparaStr(txtGpoCom.Text)
            End Select
            cmdGpo = New SqlCommand(strGpo, cnnBDOpeGpo)
            dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpeGpo)
            darGpo = cmdGpo.ExecuteReader()
            If darGpo.HasRows Then
                If darGpo.Read() Then
                    Try
                        strGpoX = darGpo.GetString(1).Trim
                        ' A group counts as found only when its description column reads as a
                        ' string.
                        bolExisteGpo = True
                    Catch ex As Exception
                        strGpoX = ""
                    End Try
                    Select Case modAc
                        Case 0
                            lblGpo.Text = strGpoX
                        Case 1
                            lblGpoIng.Text = strGpoX
                        Case 2
                            lblGpoCom.Text = strGpoX
                    End Select
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdGpo IsNot Nothing Then cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDOpeGpo.Close()
            cnnBDOpeGpo.Dispose()
        End Try
        ' The error icon goes on the box matching modAc: a missing code beeps and shows MsgErr(6),
        ' and a found code clears the message.
        Dim ctlGpo As Control = txtGpo
        If modAc = 1 Then ctlGpo = txtGpoIng
        If modAc = 2 Then ctlGpo = txtGpoCom
        If bolExisteGpo = False Then
            Beep()
            ErrorProv.SetError(ctlGpo, MsgErr(6))
        Else
            ErrorProv.SetError(ctlGpo, "")
        End If
    End Sub

    ''' <summary>
    ''' Looks up txtIva in OpeIva and shows the rate from column 1 with two decimals, e.g. 16 shows
    ''' "16.00". An unknown code beeps and flags txtIva with MsgErr(7).
    ''' </summary>
    Private Sub Leer_Iva()
        ' Cleared first so a failed lookup doesn't leave the previous code's rate on screen.
        Me.lblIva.Text = ""
        bolExisteIva = False
        Try
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " + PreparaStr(txtIva.Text)
            cmdIva = New SqlCommand(strIva, cnnBDOpeIva)
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpeIva)
            darIva = cmdIva.ExecuteReader()
            If darIva.HasRows Then
                If darIva.Read() Then
                    Try
                        Me.lblIva.Text = Format(darIva.GetDecimal(1), "##0.00")
                        bolExisteIva = True
                    Catch ex As Exception
                        Me.lblIva.Text = ""
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdIva IsNot Nothing Then cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try
        If bolExisteIva = False Then
            Beep()
            ErrorProv.SetError(txtIva, MsgErr(7))
        Else
            ErrorProv.SetError(txtIva, "")
        End If
    End Sub

End Class
