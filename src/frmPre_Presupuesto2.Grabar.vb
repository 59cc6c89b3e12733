Imports System.Data.SqlClient
Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set by Actualiza_datos: False at its start, True when the statement fails. Grabar_Doc checks
    ''' it after each write.
    ''' </summary>
    Private bolFalloDatos As Boolean
    ''' <summary>
    ''' Saves the budget header, then its detail rows. It maps the type, reads VAT and currency, and
    ''' takes a new folio only for a new document. It then updates or inserts OpePre, logs the
    ''' action through Registra_seguridad, and finally calls Grabar_Cdx. A failed header write exits
    ''' before the detail is saved.
    ''' </summary>
    Private Sub Grabar_Doc()
        ' Combo indices 0 to 13 map to fourteen type letters; any other index gives an empty type.
        Select Case cmbTip.SelectedIndex
            Case 0
                strTip = "C"
            Case 1
                strTip = "E"
            Case 2
                strTip = "N"
            Case 3
                strTip = "F"
            Case 4
                strTip = "S"
            Case 5
                strTip = "D"
            Case 6
                strTip = "T"
            Case 7
                strTip = "R"
            Case 8
                strTip = "V"
            Case 9
                strTip = "M"
            Case 10
                strTip = "I"
            Case 11
                strTip = "K"
            Case 12
                strTip = "P"
            Case 13
                strTip = "G"
            Case Else
                strTip = ""
        End Select
        Tipo_de_Cambio()
        If radP.Checked = True Then
            strMon = "0"
        Else
            strMon = "1"
        End If
        Try
            ' Text that is not a number in lblIva or txtIva becomes 0.
            decPiv = CType(lblIva.Text, Decimal)
        Catch ex As Exception
            decPiv = 0D
        End Try
        Try
            decIva = CType(txtIva.Text, Decimal)
        Catch ex As Exception
            decIva = 0D
        End Try
        ' In dollar mode, the VAT is stored in local currency; for example, 16.00 × a rate of 17.5
        ' stores 280.00.
        If radD.Checked = True Then
            decIva = decIva * decTca
        End If
        If Len(txtTabIva.Text.Trim) = 0 Then
            txtTabIva.Text = Mid(modVecFac, 2, 1)
            txtTabIva.Text = "0"
        End If
        ' Only new documents get a folio. The number comes from intFolio as left by
        ' Genera_folioOpe. For existing documents, strClave must already hold the document key
        ' used in the UPDATE.
        If bolExisteDoc = False Then
        If bolImp = False Then
            strIncFolio = "EXEC dbo.sp_FolioPre "
            Genera_folioOpe()
            ' A normal folio is six digits, so 42 gives modAno & "000042". The bolImp branch below
            ' uses "1" plus five digits, so 42 gives modAno & "100042".
            strClave = modAno & StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
            strFolio = StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
            txtFac.Text = strFolio
        Else
            strIncFolio = "EXEC dbo.sp_FolioImp "
            Genera_folioOpe()
            strClave = modAno & "1" & StrDup(5 - Len(intFolio.ToString), "0") & intFolio.ToString
            strFolio = "1" & StrDup(5 - Len(intFolio.ToString), "0") & intFolio.ToString
            mFolio = strFolio
            txtFac.Text = strFolio
        End If
        End If
        If radCon.Checked = True Then
            strCc = "0"
        Else
            strCc = "1"
        End If
        If chkFac.Checked Then
            staFac = "1"
        Else
            staFac = "0"
        End If
        strFechaG = Format(CType(dtpFec.Text, Date), "yyyyMMdd").ToString
        strFechaG2 = Format(CType(Today.Date.ToShortDateString, Date), "yyyyMMdd").ToString
        staFac = "0"
        Try
            strFechaEntG = Format((CType(Today.Date, Date)), "yyyyMMdd").ToString
        Catch ex As Exception
            strFechaEntG = Format(CType(Today.Date, Date), "yyyyMMdd").ToString
        End Try
        strDesEsp = ""
        strDesLey = ""
        strHorEnt = ""
        decAnt = 0D
        mFecEnt = CType(Today.Date.ToString, Date)
        mDesEsp = strDesEsp
        mDesLey = strDesLey
        mHorEnt = strHorEnt
        mdecAnt = decAnt
        Try
            strSolPor = txtOrd.Text.Trim
        Catch ex As Exception
            strSolPor = ""
        End Try
        ' An empty requester is stored as "CLIENTE".
        If strSolPor = "" Then
            strSolPor = "CLIENTE"
        End If
        Try
            If bolExisteDoc = True Then 'se va a actualzar
                strCompras = "UPDATE OpePre SET " & _
                "OpePre_Num = " & PreparaStr(txtCli.Text.Trim) & " " & _
                ",OpePre_Fec = " & PreparaStr(strFechaG) & " " & _
                ",OpePre_Tca = " & PreparaStr(CType(decTca, String)) & " " & _
                ",OpePre_Piv = " & PreparaStr(CType(decPiv, String)) & " " & _
                ",OpePre_Iva = " & PreparaStr(CType(decIva, String)) & " " & _
                ",OpePre_Mon = " & PreparaStr(strMon) & " " & _
                ",OpePre_Tiv = " & PreparaStr(txtTabIva.Text.Trim) & " " & _
                ",OpePre_Sta = " & PreparaStr("0") & " " & _
                ",OpePre_Hoj = " & PreparaStr(txtHoj.Text) & " " & _
                ",OpePre_Ord = " & PreparaStr(strSolPor) & " " & _
                ",OpePre_Age = " & PreparaStr(txtAge.Text) & " " & _
                ",OpePre_Cc = " & PreparaStr(strCc) & " " & _
                ",OpePre_Sfa = " & PreparaStr(staFac) & " " & _
                "WHERE OpePre_Cve = " & PreparaStr(strClave)
                dapCompras.UpdateCommand = New SqlCommand(strCompras, cnnBDOpe)
                strDatos = strCompras
                Actualiza_datos()
                ' Stops before the audit entry and Grabar_Cdx, so no detail is written for a
                ' header that was not saved.
                If bolFalloDatos Then Exit Sub

                strTipo = "M"
                strActividad = "Modificacion: Presupuesto " _
                         & (txtFac.Text.Trim) & ", " _
                         & dtpFec.Value.ToShortDateString & ", " _
                         & txtAlm.Text & "  " _
                         & lblAlm.Text.Trim & "  " _
                         & txtCli.Text.Trim & "  " _
                         & lblCli.Text.Trim & ", " _
                         & strClavePol
                Registra_seguridad()
            Else

                ' Values are positional, so they must follow the column order of OpePre exactly;
                ' there are 23 of them.
                strCompras = "INSERT INTO OpePre VALUES (" & _
                PreparaStr(strClave) & "," & _
                PreparaStr(txtCli.Text.Trim) & "," & _
                PreparaStr(strFechaG) & "," & _
                PreparaStr(CType(decTca, String)) & "," & _
                PreparaStr(CType(decPiv, String)) & "," & _
                PreparaStr(CType(decIva, String)) & "," & _
                PreparaStr(strMon) & "," & _
                PreparaStr(txtTabIva.Text.Trim) & "," & _
                PreparaStr("0") & "," & _
                PreparaStr(txtHoj.Text) & "," & _
                PreparaStr(strSolPor) & "," & _
                PreparaStr(txtAge.Text) & "," & _
                PreparaStr(strCc) & "," & _
                PreparaStr(staFac) & "," & _
                PreparaStr("0") & "," & _
                PreparaStr(strFechaG2) & "," & _
                PreparaStr(CType(0, String)) & "," & _
                PreparaStr(CType(0, String)) & "," & _
                PreparaStr(strDesEsp) & "," & _
                PreparaStr(strDesLey) & "," & _
                PreparaStr(strFechaEntG) & "," & _
                PreparaStr(strHorEnt) & "," & _
                PreparaStr(CType(decAnt, String)) & ")"
                dapCompras.InsertCommand = New SqlCommand(strCompras, cnnBDOpe)
                strDatos = strCompras
                Actualiza_datos()
                If bolFalloDatos Then Exit Sub
                ' A bolImp document is logged as "Alta No registrada" instead of "Alta".
                If bolImp = True Then
                    strActividad = "Alta No registrada: Presupuesto " _
                             & (txtFac.Text.Trim) & ", " _
                             & dtpFec.Value.ToShortDateString & ", " _
                             & txtAlm.Text & "  " _
                             & lblAlm.Text.Trim & "  " _
                             & txtCli.Text.Trim & "  " _
                             & lblCli.Text.Trim & ", " _
                             & strClavePol
                Else
                    strActividad = "Alta: Presupuesto " _
                              & (txtFac.Text.Trim) & ", " _
                              & dtpFec.Value.ToShortDateString & ", " _
                              & txtAlm.Text & "  " _
                              & lblAlm.Text.Trim & "  " _
                              & txtCli.Text.Trim & "  " _
                              & lblCli.Text.Trim & ", " _
                              & strClavePol
                End If
                strTipo = "A" 'alta
                Registra_seguridad()
            End If
        Catch exc As Exception
            ' Err.Number and Err.Description reflect the exception just caught.
            MessageBox.Show("Error al grabar cliente: " & Err.Number() & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCompras.Dispose()
        End Try
        ' Runs whenever the method did not exit early, including after an exception shown by the
        ' catch above.
        Grabar_Cdx()
    End Sub
    ''' <summary>
    ''' For each detail row, looks up the cost of its item through Leer_Costo_PorIva and writes
    ''' decCto into aCto. A row whose key or cost cannot be handled is skipped silently by the inner
    ''' catch.
    ''' </summary>
    Private Sub Carga_Costo()
        If davCdx.Count > 0 Then 'Automatico
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1("aIns")
                        Leer_Costo_PorIva()
                        dr1("aCto") = decCto
                    Catch exc As Exception
                    End Try
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Multiplies every row's unit price by decTca; for example, 10 × 17.5 = 175. Each call
    ''' multiplies again, so running it twice on the same rows applies the rate twice.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        Tipo_de_Cambio()
        If davCdx.Count > 0 Then 'Automatico
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1("aIns")
                        dr1("aUni") = dr1("aUni") * decTca
                    Catch exc As Exception
                    End Try
                Catch exc As Exception
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Sends the rows of tblCdx through dapCdx.Update using only an insert command. Each parameter
    ''' takes its value from the source column named in its Add call. The header key strClave is
    ''' written into every row, so it must equal the key used for OpePre.
    ''' </summary>
    Private Sub Grabar_Cdx()
        Try
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            Dim _Comando As SqlCommand
            Dim strFecha As String = Format(CType(Today, Date), "yyyyMMdd").ToString
            _Comando = New SqlCommand("Insert OpeMpr (OpeMpr_Cve,OpeMpr_Ins,OpeMpr_Can,OpeMpr_Uni,OpeMpr_Sur,OpeMpr_Iva,OpeMpr_Txt) values ('" & strClave & "',@aIns,@aCan,@aUni,@aSur,@aIva,@aTxt)")
            _Comando.Parameters.Add("@aIns", SqlDbType.Char, 6, "aIns")
            _Comando.Parameters.Add("@aCan", SqlDbType.Decimal, 9, "aCan")
            _Comando.Parameters.Add("@aUni", SqlDbType.Decimal, 9, "aUni")
            _Comando.Parameters.Add("@aSur", SqlDbType.Decimal, 9, "aSur")
            _Comando.Parameters.Add("@aIva", SqlDbType.Decimal, 9, "aIva")
            _Comando.Parameters.Add("@aTxt", SqlDbType.Char, 250, "aTxt")
            _Comando.Connection = cnnBDOpeCdx
            dapCdx.InsertCommand = _Comando
            dapCdx.Update(dasCdx, "tblCdx")
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the statement in strDatos on cnnBDOpe and always closes and disposes the connection.
    ''' bolFalloDatos reports the outcome to callers.
    ''' </summary>
    Private Sub Actualiza_datos()
        bolFalloDatos = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch exc As Exception
            bolFalloDatos = True
            MessageBox.Show("Error al actualizar datos:" & Err.Number() & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the vwMpr rows with an aCve of eighteen zeros into tblCdx and binds grdCdx to its
    ''' default view. Carga_FormatoCdx and Grabar_Cdx later reuse dasCdx and davCdx.
    ''' </summary>
    Private Sub Exhibe_Doc()
        strClave = StrDup(18, "0")
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCdx = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")
            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                grdCdx.DataSource = davCdx
                ' CurrentRowIndex is -1 when the grid has no current row; otherwise the first row
                ' is selected.
                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.CurrentRowIndex = 0
                    grdCdx.Select(0)
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Clears the existing dasCdx and refills it in place, then rebinds the grid. dasCdx must
    ''' already exist, or Clear throws and only a message is shown.
    ''' </summary>
    Private Sub Carga_FormatoCdx()
        strClave = StrDup(18, "0")
        Try
            dasCdx.Clear()
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            strCdx = "SELECT * FROM vwMpr WHERE aCve  = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.Fill(dasCdx, "tblCdx")
            davCdx = New DataView
            davCdx = dasCdx.Tables("tblCdx").DefaultView
            grdCdx.DataSource = davCdx
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Checks agent, folio and client in that order. Each failure flags its box, moves focus there
    ''' and returns False. The agent code is zero-padded to four characters, so "7" becomes "0007".
    ''' A longer code gives StrDup a negative count and raises out of this function. On success,
    ''' strClave is replaced with the movement type, client and folio.
    ''' </summary>
    Private Function ValidaCampos() As Boolean
        txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") & txtAge.Text
        Leer_Agente()
        If bolExisteAge = False Then
            Beep()
            ErrorProv.SetError(txtAge, "No existe el agente")
            txtAge.Focus()
            Return False
        End If
        ErrorProv.SetError(txtAge, "")
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Este campo requiere información")
            txtFac.Focus()
            Return False
        End If
        ErrorProv.SetError(txtFac, "")
        Leer_Cli()
        If bolExisteCli = False Then
            Beep()
            ErrorProv.SetError(txtCli, "No existe el proveedor")
            txtCli.Focus()
            Return False
        End If
        ErrorProv.SetError(txtCli, "")
        strClave = strTipoMov & txtCli.Text.Trim & txtFac.Text.Trim
        Return True
    End Function
    ''' <summary>
    ''' Fills the form defaults from single characters of modVecFac and then shows the next folio
    ''' from Leer_Folio. Later steps override earlier ones.
    ''' </summary>
    Private Sub Exhibe_Parametros()
        txtAlm.Text = modAlmVta
        Leer_Almacen()
        txtAge.Text = modAge
        txtTca.Text = Format(modTca, "###0.0000")
        txtTabIva.Text = Mid(modVecFac, 2, 1)
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        txtTabIva.Text = "0"
        Leer_Iva()
        If Mid(modVecFac, 3, 1) = "1" Then
            chkIva.Checked = True
        Else
            chkIva.Checked = False
        End If
        If chkIva.Checked = True Then
            txtTabIva.Text = ""
            lblIva.Text = ""
            txtTabIva.Enabled = False
            lblPorIva.Text = ""
        Else
            txtTabIva.Enabled = True
            txtTabIva.Text = Mid(modVecFac, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
            txtTabIva.Text = "0"
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
        End If
        ' Val of a non-digit character gives 0, which selects the first entry.
        cmbPre.SelectedIndex = CInt(Val(Mid(modVecFac, 13, 1)))
        If Mid(modVecFac, 4, 1) = "0" Then
            radP.Checked = True
        Else
            radD.Checked = True
        End If
        If Mid(modVecFac, 7, 1) = "0" Then
            fraMon.Enabled = False
        Else
            fraMon.Enabled = True
        End If
        fraMon.Enabled = False
        fraMon.Visible = False
        If Mid(modVecFac, 3, 1) = "0" Then
            fraIva.Enabled = False
        Else
            fraIva.Enabled = True
        End If
        If Mid(modVecFac, 5, 1) = "0" Then
            fraTabIva.Enabled = False
        Else
            fraTabIva.Enabled = True
        End If
        fraTabIva.Enabled = False
        If Mid(modVecFac, 6, 1) = "0" Then
            fraTipCam.Enabled = False
        Else
            fraTipCam.Enabled = True
        End If
        Autoriza_Unitario()
        If Mid(modVecFac, 14, 1) = "0" Then
            fraPre.Enabled = False
        Else
            fraPre.Enabled = False
        End If
        ' Runs after the earlier settings, so character 27 alone decides whether all six frames
        ' are visible, including fraMon hidden just above.
        If Mid(modVecFac, 27, 1) = "1" Then
            fraMon.Visible = True
            fraIva.Visible = True
            fraTabIva.Visible = True
            fraTipCam.Visible = True
            fraTipo.Visible = True
            fraPre.Visible = True
        Else
            fraMon.Visible = False
            fraIva.Visible = False
            fraTabIva.Visible = False
            fraTipCam.Visible = False
            fraTipo.Visible = False
            fraPre.Visible = False
        End If
        Leer_Folio()
        txtFac.Text = strFolio
        txtFac.Enabled = False
        ' Character 35 picks cash when "0" and credit otherwise, which sets strCc in Grabar_Doc.
        If Mid(modVecFac, 35, 1) = "0" Then
            radCon.Checked = True
        Else
            radCre.Checked = True
        End If
        txtFac.Focus()
    End Sub
    ''' <summary>
    ''' Enables the edit controls and disables the item buttons. Saving is enabled only when the
    ''' detail grid has rows.
    ''' </summary>
    Private Sub Proceso_claveAlm()
        ActivarInactivar_controles(True)
        ActivarInactivar_BotonesInsumo(False)
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        Leer_Almacen()
        txtIva.Focus()
    End Sub
    ''' <summary>
    ''' Runs the query the caller left in strDoc and sets bolExisteDoc when it returns a row.
    ''' Grabar_Doc uses that flag to choose between UPDATE and INSERT and to decide whether a new
    ''' folio is taken.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
End Class
