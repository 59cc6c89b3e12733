Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up strTablaIesp in OpeIesp on its own connection and shows column 1 as a decimal with
    ''' two places, so 16 shows as "16.00". It sets bolExisteIesp, which decides the error mark on
    ''' txtIesp at the end. Proceso_grabar fills strTablaIesp from txtIesp.
    ''' </summary>
    Private Sub Leer_Iesp()
        Dim strError As String

        lblIesp.Text = ""
        ' The flag and label are reset first, so a failed query or a missing row leaves the field
        ' marked as not found.
        bolExisteIesp = False
        Try
            cnnBDOpeIesp.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIesp.Open()
            strIesp = "SELECT * FROM OpeIesp WHERE OpeIesp_Cve = " & PreparaStr(strTablaIesp)
            cmdIesp = New SqlClient.SqlCommand(strIesp, cnnBDOpeIesp)
            dapIesp.SelectCommand = New SqlClient.SqlCommand(strIesp, cnnBDOpeIesp)
            darIesp = cmdIesp.ExecuteReader
            If darIesp.HasRows Then
                If darIesp.Read() Then
                    Try
                        ' If column 1 is null or not a decimal, GetDecimal throws. The label is
                        ' then blanked and the flag stays False, so the value counts as not found.
                        lblIesp.Text = Format(darIesp.GetDecimal(1), "##0.00")
                        bolExisteIesp = True
                    Catch errGet As Exception
                        lblIesp.Text = ""
                    End Try
                End If
            End If
        Catch errver As Exception
            strError = errver.Message
            MessageBox.Show(strError.ToString)
        Finally
            ' Cleanup runs even when Open or the query throws. The reader is closed before the
            ' connection that serves it.
            If cmdIesp IsNot Nothing Then cmdIesp.Dispose()
            dapIesp.Dispose()
            If darIesp IsNot Nothing Then darIesp.Close()
            cnnBDOpeIesp.Close()
            cnnBDOpeIesp.Dispose()
        End Try

        ' This check runs after the Finally block, so the error mark is set or cleared even after
        ' an exception message has been shown.
        If Not bolExisteIesp Then
            Beep()
            ErrorProv.SetError(txtIesp, MsgErr(7))
        Else
            ErrorProv.SetError(txtIesp, "")
        End If
    End Sub

    ''' <summary>
    ''' Reads column 1 of the OpeIva row keyed by strTabIvaUpc into decPorIva. Unlike Leer_Iesp, it
    ''' never opens or closes cnnBDOpeIva, so that connection must already be open for ExecuteReader
    ''' to work. A missing row, a null or non-decimal column, or an error all leave decPorIva at 0.
    ''' </summary>
    Private Sub Leer_Iva2()

        decPorIva = 0.0
        Try
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIvaUpc)
            cmdIva = New System.Data.SqlClient.SqlCommand(strIva, cnnBDOpeIva)
            dapIva.SelectCommand = New System.Data.SqlClient.SqlCommand(strIva, cnnBDOpeIva)
            darIva = cmdIva.ExecuteReader
            If darIva.HasRows Then
                If darIva.Read() Then
                    Try
                        decPorIva = darIva.GetDecimal(1)
                    Catch errGet As Exception

                        decPorIva = 0.0
                    End Try
                End If
            End If
        Catch errver As Exception
            MessageBox.Show(errver.Message.ToString)
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            ' The reader is closed but the connection stays open, so the caller can run more
            ' commands on it.
            If darIva IsNot Nothing Then darIva.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the item keyed by txtTip plus txtIns. It validates the description, rejects a UPC
    ''' already used by another key, and gathers every value into fields. It then updates the
    ''' existing row when bolExisteIns is True, or inserts a new row plus 100 Ifi/Cif rows. Every
    ''' save is logged, and the form is reset at the end.
    ''' </summary>
    Private Sub Proceso_grabar()
        strClave = txtTip.Text + txtIns.Text
        ' The picked date is stored as eight digits, year first, then month, then day.
        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString
        Definir_Importes()
        ' An invalid description stops the save before any database access.
        If Not ValidaDesc() Then
            txtDes.Focus()
            Exit Sub
        End If

        ' The item's own key is excluded, so saving an existing item again with an unchanged UPC
        ' is not a conflict.
        strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(txtUpc.Text) & " AND OpeIns_Cve <> " & PreparaStr(strClave)
        cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
        cnnBDOpeUpc.Open()
        ' Existe_Upc runs while cnnBDOpeUpc is open with the query above in strUpc. bolExisteUpc
        ' is tested only after the connection closes.
        Existe_Upc()
        cnnBDOpeUpc.Close()
        cnnBDOpeUpc.Dispose()
        If bolExisteUpc Then
            ErrorProv.SetError(txtUpc, "Ya existe este Upc / Sku")
            txtUpc.Focus()
            Exit Sub
        Else
            ErrorProv.SetError(txtUpc, "")
        End If

        Asignar_VecSel()

        ' A blank UPC defaults to the item key. This happens after the duplicate check, so the
        ' default itself is never checked.
        If Len(txtUpc.Text.Trim) = 0 Then
            txtUpc.Text = strClave
        End If

        ' Left-pads the group with zeros to three characters, so "7" becomes "007".
        txtGpo.Text = StrDup(3 - Len(txtGpo.Text.Trim), "0") & txtGpo.Text.Trim
        Asigna_Valores()
        If modTca = 0 Then modTca = 1


        Try
            ' The text converts implicitly to Decimal. A blank or non-numeric value throws and
            ' falls back to 1.
            decEmp = txtEmp.Text
        Catch errdecEmp As Exception
            decEmp = 1
        End Try

        Try
            strUem = txtUem.Text.Trim
        Catch errUem As Exception
            strUem = ""
        End Try

        ' A blank txtUem falls back to the trimmed txtUco value.
        If Len(strUem) = 0 Then strUem = txtUco.Text.Trim

        ' Leer_Selec runs twice, first with modAc 1 and then with modAc 2, and bolExisteSel is
        ' read after each run. Each vector is 100 "0" characters with a "1" at the group's 1-based
        ' position, so group 5 yields "00001" followed by 95 zeros. modAc returns to 0 afterwards.
        modAc = 1
        strVecIng = StrDup(100, "0")
        Leer_Selec()
        If bolExisteSel Then
            Mid(strVecIng, CInt(txtGpoIng.Text), 1) = "1"
        End If

        modAc = 2
        strVecCom = StrDup(100, "0")
        Leer_Selec()
        If bolExisteSel Then
            Mid(strVecCom, CInt(txtGpoCom.Text), 1) = "1"
        End If
        modAc = 0

        ' Each account is four segments joined by single spaces, and blank segments still leave
        ' their spaces.
        strCtaContab = txtCc1.Text + " " + txtCc2.Text + " " + txtCc3.Text + " " + txtCc4.Text
        strCtaContabX = txtCc1x.Text + " " + txtcc2x.Text + " " + txtcc3x.Text + " " + txtcc4x.Text

        Try
            strTablaIesp = txtIesp.Text.Trim
        Catch errTabla As Exception
            strTablaIesp = ""
        End Try
        ' Builds the 20-character strTxtPrv that both the UPDATE and the INSERT write through
        ' PreparaStr2.
        Asignar_CampoInsBas()

        Try
            strCveProdSat = txtCveSat.Text
        Catch cveSat As Exception
            strCveProdSat = ""
        End Try
        ' Existe_Upc2 runs whatever query is in strUpc, and its description is taken from strDesc.
        ' It runs once for the SAT product code and once for the SAT unit.
        strUpc = "SELECT * FROM OpeCatSat WHERE OpeCatSat_Cve = " & PreparaStr(txtCveSat.Text)
        Existe_Upc2()
        strCveSatDes = strDesc

        Try
            strUniSatDes = txtUniSat.Text
        Catch cveSat As Exception
            strUniSatDes = ""
        End Try

        strUpc = "SELECT * FROM OpeUniSat WHERE OpeUniSat_Cve = " & PreparaStr(txtUniSat.Text)
        Existe_Upc2()
        strUniSatDes = strDesc
        Try
            strCtaPredial = txtCtaPredial.Text.Trim
        Catch errCta As Exception
            strCtaPredial = ""
        End Try

        Try
            If bolExisteIns Then
                ' Rewrites the row's columns by name, keyed by strClave. OpeIns_Fam is always
                ' written blank, and the second txtUco column and the factor are left as they
                ' were.
                strIns = "UPDATE OpeIns SET " & _
                "OpeIns_Des = " & PreparaStr(txtDes.Text.Trim) & _
                " ,OpeIns_Uco = " & PreparaStr(txtUco.Text.Trim) & _
                " ,OpeIns_Pco = " & PreparaStr(CStr(decPco)) & _
                " ,OpeIns_Pan = " & PreparaStr(CStr(decPan)) & _
                " ,OpeIns_Fec = " & PreparaStr(strFechaG) & _
                " ,OpeIns_Tip = " & PreparaStr(cmbTip.SelectedIndex.ToString) & _
                " ,OpeIns_Img = " & PreparaStr(cmbIns.Text.Trim) & _
                " ,OpeIns_Prv = " & PreparaStr2(strTxtPrv) & _
                " ,OpeIns_Upc = " & PreparaStr(txtUpc.Text.Trim) & _
                " ,OpeIns_Gpo = " & PreparaStr(txtGpo.Text.Trim) & _
                " ,OpeIns_Sel = " & PreparaStr(modVecSel) & _
                " ,OpeIns_Iva = " & PreparaStr(txtIva.Text.Trim) & _
                " ,OpeIns_Min = " & PreparaStr(CStr(decMin)) & _
                " ,OpeIns_Max = " & PreparaStr(CStr(decMax)) & _
                " ,OpeIns_Pve = " & PreparaStr(CStr(decPreVta)) & _
                " ,OpeIns_Pre = " & PreparaStr(CStr(decPreRev)) & _
                " ,OpeIns_Pes = " & PreparaStr(CStr(decPreEsp)) & _
                " ,OpeIns_Pov = " & PreparaStr(CStr(decPorVta)) & _
                " ,OpeIns_Por = " & PreparaStr(CStr(decPorRev)) & _
                " ,OpeIns_Poe = " & PreparaStr(CStr(decPorEsp)) & _
                " ,OpeIns_Cd0 = " & PreparaStr(CStr(decPcd0)) & _
                " ,OpeIns_Pd1 = " & PreparaStr(CStr(decPvd1)) & _
                " ,OpeIns_Pd2 = " & PreparaStr(CStr(decPvd2)) & _
                " ,OpeIns_Pd3 = " & PreparaStr(CStr(decPvd3)) & _
                " ,OpeIns_Tca = " & PreparaStr(CStr(modTca)) & _
                " ,OpeIns_Emp = " & PreparaStr(CStr(decEmp)) & _
                " ,OpeIns_Uem = " & PreparaStr(strUem) & _
                " ,OpeIns_Aci = " & PreparaStr(strVecIng) & _
                " ,OpeIns_Acc = " & PreparaStr(strVecCom) & _
                " ,OpeIns_CtaCntCom = " & PreparaStr(strCtaContab) & _
                " ,OpeIns_CtaCntVta = " & PreparaStr(strCtaContabX) & _
                " ,OpeIns_Fam = " & PreparaStr("") & _
                " ,OpeIns_Iesp = " & PreparaStr(strTablaIesp) & _
                " ,OpeIns_PorCms1 = " & PreparaStr(CStr(decCms1)) & _
                " ,OpeIns_PorCms2 = " & PreparaStr(CStr(decCms2)) & _
                " ,OpeIns_PorCms3 = " & PreparaStr(CStr(decCms3)) & _
                " ,OpeIns_CatSat = " & PreparaStr(strCveProdSat) & _
                " ,OpeIns_UniSat = " & PreparaStr(txtUniSat.Text) & _
                " ,OpeIns_CveSatDes = " & PreparaStr(strCveSatDes) & _
                " ,OpeIns_UniSatDes = " & PreparaStr(strUniSatDes) & _
                " ,OpeIns_CtaPredial = " & PreparaStr(strCtaPredial) & _
                " WHERE OpeIns_Cve = " & PreparaStr(strClave)
                ' The statement reaches Actualiza_datos through strDatos. strTipo "M" and
                ' strActividad then describe the change for Registra_seguridad.
                dapIns.UpdateCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos()
                strTipo = "M"
                strActividad = "Modificación: Insumo materia prima, " & strClave & ", " & txtDes.Text.Trim
                Registra_seguridad()
                Beep()
            Else
                bolExisteIns = True
                byteImagen = 0
                decFco = 1
                ' Values are positional, so their order must match the OpeIns column order.
                ' Literal zeros and blanks fill the columns this form does not edit, txtUco fills
                ' two columns, and decFco is always 1 for a new item.
                strIns = "INSERT INTO OpeIns VALUES (" & PreparaStr(strClave) & "," & PreparaStr(txtDes.Text.Trim) & "," & PreparaStr(txtUco.Text.Trim) & "," & PreparaStr(txtUco.Text.Trim) & "," & PreparaStr(CStr(decPco)) & "," & PreparaStr(CStr(decPan)) & "," & PreparaStr(CStr(decFco)) & "," & PreparaStr(strFechaG) & "," & PreparaStr(cmbTip.SelectedIndex.ToString) & "," & PreparaStr(cmbIns.Text) & "," & PreparaStr2(strTxtPrv) & "," & PreparaStr(txtUpc.Text) & "," & PreparaStr(txtGpo.Text) & "," & PreparaStr(modVecSel) & "," & PreparaStr(txtIva.Text) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(decMin)) & "," & PreparaStr(CStr(decMax)) & "," & PreparaStr(CStr(decPreVta)) & "," & PreparaStr(CStr(decPreRev)) & "," & PreparaStr(CStr(decPreEsp)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(decPorVta)) & "," & PreparaStr(CStr(decPorRev)) & "," & PreparaStr(CStr(decPorEsp)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr("") & "," & PreparaStr(CStr(decPcd0)) & "," & PreparaStr(CStr(decPvd1)) & "," & PreparaStr(CStr(decPvd2)) & "," & PreparaStr(CStr(decPvd3)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(0)) & "," & PreparaStr(CStr(modTca)) & "," & PreparaStr(CStr(decEmp)) & "," & PreparaStr(strUem) & "," & PreparaStr(strVecIng) & "," & PreparaStr(strVecCom) & "," & PreparaStr(strCtaContab) & "," & PreparaStr(strCtaContabX) & "," & PreparaStr("") & "," & PreparaStr(strTablaIesp) & "," & PreparaStr(CStr(decCms1)) & "," & PreparaStr(CStr(decCms2)) & "," & PreparaStr(CStr(decCms3)) & "," & PreparaStr(strCveProdSat) & "," & PreparaStr(txtUniSat.Text) & "," & PreparaStr(strCveSatDes) & "," & PreparaStr(strUniSatDes) & "," & PreparaStr(strCtaPredial) & ")"
                dapIns.InsertCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos()
                cnnBDOpe.ConnectionString = modstrcnnBDOpe
                cnnBDOpe.Open()
                ' A new item gets one Grabar_Ifi and one Grabar_Cif call for each slot 1 to 100 on
                ' cnnBDOpe, opened just before. strJ is the slot padded to three digits, so 7
                ' becomes "007" and 100 stays "100".
                For intJ = 1 To 100
                    strJ = StrDup(3 - Len(intJ.ToString), "0") & intJ.ToString
                    Grabar_Ifi()
                    Grabar_Cif()
                Next
                cnnBDOpe.Close()
                cnnBDOpe.Dispose()
                strTipo = "A"
                strActividad = "Alta: Insumo materia prima, " & strClave & ", " & txtDes.Text.Trim
                Registra_seguridad()
                Beep()
            End If
        Catch errproc As Exception
            ' An error is only shown. The form is still cleared below, so unsaved input is lost
            ' either way.
            MessageBox.Show(errproc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try

        ' Runs after both success and failure, returning the form to key entry.
        Inicializar_camposTxt()
        ActivarInactivar_campos(False)
        Definir_FocusClave()
    End Sub

    ''' <summary>
    ''' Converts each text box implicitly to Decimal. A blank or non-numeric value throws and is
    ''' stored as 0.
    ''' </summary>
    Private Sub Asigna_Valores()

        Try
            decMin = txtMin.Text.Trim
        Catch errMin As Exception
            decMin = 0.0
        End Try

        Try
            decMax = txtMax.Text.Trim
        Catch errMax As Exception
            decMax = 0.0
        End Try

        Try
            decPorVta = txtPorVta.Text.Trim
        Catch errVta As Exception
            decPorVta = 0.0
        End Try

        Try
            decPorRev = txtPorRev.Text.Trim
        Catch errRev As Exception
            decPorRev = 0
        End Try

        Try
            decPorEsp = txtPorEsp.Text.Trim
        Catch errEsp As Exception
            decPorEsp = 0.0
        End Try
        ' A new item always uses a factor of 1. An existing item keeps whatever decFco already
        ' holds.
        If Not bolExisteIns Then
            decFco = 1
        End If

        Try
            ' decPan is the cost divided by the factor, so 120 with a factor of 12 gives 10. A
            ' zero factor makes the Decimal division throw, which gives 0.
            decPan = CDec(txtPco.Text) / decFco
        Catch errdecPan As Exception
            decPan = 0.0
        End Try


        Try
            decCms1 = txtCms1.Text
        Catch errdecCms1 As Exception
            decCms1 = 0.0
        End Try

        Try
            decCms2 = txtCms2.Text
        Catch errdecCms1 As Exception
            decCms2 = 0.0
        End Try

        Try
            decCms3 = txtCms3.Text
        Catch errdecCms1 As Exception
            decCms3 = 0.0
        End Try

    End Sub

    ''' <summary>
    ''' rad1 decides the key entry mode: type plus item code, or UPC. Only the chosen fields stay
    ''' enabled, and focus moves to the first of them.
    ''' </summary>
    Private Sub Definir_FocusClave()
        If rad1.Checked Then
            txtTip.Enabled = True
            txtIns.Enabled = True
            txtUpc.Enabled = False
            txtTip.Focus()
        Else
            txtTip.Enabled = False
            txtIns.Enabled = False
            txtUpc.Enabled = True
            txtUpc.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only the cost is read here. It runs before validation so decPco is set even when the save
    ''' stops early.
    ''' </summary>
    Private Sub Definir_Importes()

        Try
            decPco = txtPco.Text
        Catch errcosto As Exception

            decPco = 0.0
        End Try
    End Sub

    Private Sub Proceso_cancelar()
        ' Inicializar campos
        Inicializar_camposTxt()
        ActivarInactivar_campos(False)
        Definir_FocusClave()
    End Sub

    ''' <summary>
    ''' Asks for confirmation through message 1. It then deletes the OpeIns row and the OpeIfi and
    ''' OpeCif rows for strClave, in that order. An error stops the remaining deletes, and whatever
    ''' was already deleted stays deleted.
    ''' </summary>
    Private Sub Proceso_borrar()
        intMensaje = 1
        Exhibe_mensaje()
        If Respuesta = MsgBoxResult.Yes Then
            Try
                strIns = "DELETE OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClave)
                dapIns.DeleteCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos()
                strIns = "DELETE OpeIfi WHERE OpeIfi_Ins = " & PreparaStr(strClave)
                dapIns.DeleteCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos()
                strIns = "DELETE OpeCif WHERE OpeCif_Ins = " & PreparaStr(strClave)
                dapIns.DeleteCommand = New System.Data.SqlClient.SqlCommand(strIns, cnnBDOpe)
                strDatos = strIns
                Actualiza_datos()
                strTipo = "B"
                strActividad = "Baja: Insumo materia prima, " & strClave & ", " & txtDes.Text.Trim
                Registra_seguridad()
                Beep()
            Catch errborrar As Exception
                MessageBox.Show(errborrar.Message.ToString)
            Finally
                ' The adapter is disposed whether or not the deletes succeeded.
                dapIns.Dispose()
            End Try
        End If
    End Sub

End Class
