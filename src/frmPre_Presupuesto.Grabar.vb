' Saves a budget document: a header row in OpePre plus detail lines in OpeMpr, and prepares the
' detail grid and form defaults. Grabar_Doc collects form values into shared fields and picks or
' reuses the key in strClave. It writes the header through Actualiza_datos, logs the action with
' Registra_seguridad, then calls Grabar_Cdx. Grabar_Cdx inserts the grid's rows from dasCdx under
' that same strClave. Exhibe_Doc and Carga_FormatoCdx fill dasCdx from vwMpr and bind it to grdCdx
' through davCdx. Carga_Costo and Convierte_a_Pesos rewrite values in those bound rows in place.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form
#Region "Declaraciones"
    ''' <summary>
    ''' Actualiza_datos sets this to True only when its statement throws. Grabar_Doc checks it to
    ''' stop before logging and before Grabar_Cdx.
    ''' </summary>
    Private bolFalloDatos As Boolean
#End Region
#Region "Reporte"
#End Region
#Region "Módulos generales"
    ''' <summary>
    ''' Builds the header from the form, inserts or updates it, and then saves the detail lines. An
    ''' existing document (bolExisteDoc) keeps its folio, while a new one draws the next folio from
    ''' one of two stored procedures.
    ''' </summary>
    Private Sub Grabar_Doc()
        ' Maps combo positions 0 to 13 to one-letter codes. For example, index 5 gives "D". Any
        ' other index, including -1 when nothing is selected, leaves strTip empty.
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
          '
          'Se determina el tipo de cambio
          '
          Tipo_de_Cambio()
          '
          'Se asigna el tipo de moneda
          '
          If radP.Checked = True Then
                strMon = "0"
          Else
                strMon = "1"
          End If
          '
          'Se asigna el % de iva
          '
          Try
                ' Relies on implicit String-to-Decimal conversion. A blank or non-numeric label
                ' throws and the rate falls back to 0; the IVA amount below follows the same rule.
                decPiv = lblIva.Text
          Catch eDiv As Exception
                decPiv = 0
          End Try
          '
          'Se asigna el iva
          '
          Try
                decIva = txtIva.Text
          Catch eDiv As Exception
                decIva = 0
          End Try
          'Revisa si se trata de un pedimento
          '
          If radD.Checked = True Then
                ' decTca was just refreshed by Tipo_de_Cambio, so the amount is scaled by the
                ' current rate. For example, an IVA of 16 at a rate of 20 is stored as 320.
                decIva = decIva * decTca
          End If
          'Incrementa el folio de la base de datos
          '
          If bolExisteDoc = True Then
                ' Reuses the folio already shown in txtFac, so an UPDATE targets the same key the
                ' document was created with.
                strClave = modAno & txtFac.Text.Trim
          ElseIf bolImp = False Then
                ' strIncFolio must be set before Genera_folioOpe, because that call uses it to
                ' pick which folio to increment. Every new document takes a new folio and
                ' overwrites the number shown in txtFac.
                strIncFolio = "EXEC dbo.sp_FolioPre "
                Genera_folioOpe()
                ' Left-pads the folio to six digits: intFolio 42 gives "000042" and the key modAno
                ' & "000042". A folio of seven or more digits makes the StrDup count negative,
                ' which StrDup rejects with an exception outside any Try here.
                strClave = modAno & StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
                strFolio = StrDup(6 - Len(intFolio.ToString), "0") & intFolio.ToString
                txtFac.Text = strFolio
          Else
                strIncFolio = "EXEC dbo.sp_FolioImp "
                Genera_folioOpe()
                ' Uses a separate folio sequence with a leading "1" and five padded digits. For
                ' example, intFolio 42 gives "100042", so these folios differ from the six-digit
                ' ones whenever intFolio stays under 100000.
                strClave = modAno & "1" & StrDup(5 - Len(intFolio.ToString), "0") & intFolio.ToString
                strFolio = "1" & StrDup(5 - Len(intFolio.ToString), "0") & intFolio.ToString
                txtFac.Text = strFolio
          End If
          '
          'Asigna la condición de crédito-contado
          '
          If radCon.Checked = True Then
                strCc = "0"
          Else
                strCc = "1"
          End If
          '
          'Si el documento se factura o no (status para facturar)
          '
          If chkFac.Checked = True Then
                ' staFac goes into the header's OpePre_Sfa column, and modFacturar mirrors the
                ' same choice as text for other code.
                staFac = "1"
                modFacturar = "FACTURAR"
          Else
                staFac = "0"
                modFacturar = ""
          End If
          '
          'Formatea la fecha
          '
          strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString
          ' The insert stores both the document date (strFechaG) and the day of capture
          ' (strFechaG2), each as yyyyMMdd text.
          strFechaG2 = Format(CDate(Today.Date.ToShortDateString), "yyyyMMdd").ToString
          '
          'Trata de asignar los valores de la orden y la hoja
          '
          If txtHoj.Text = "" Then
                ' The defaults are written back into the text boxes because the INSERT below reads
                ' txtHoj, txtOrd and txtAge directly rather than the trimmed copies.
                txtHoj.Text = "OC"
          End If
          If txtOrd.Text = "" Then
                txtOrd.Text = "OP"
          End If
          '
          'Si el agente viene en blanco, se rellena con 0
          '
          If txtAge.Text = "" Then
                txtAge.Text = "0"
          End If
          Try
                strDesEsp = txtDesEsp.Text.Trim
          Catch Ex As Exception
                strDesEsp = ""
          End Try
          ' The descriptions, delivery date, delivery hour and advance are each copied into an
          ' m-prefixed field after being read.
          mDesEsp = strDesEsp
          Try
                strDesLey = txtDesLey.Text.Trim
          Catch Ex As Exception
                strDesLey = ""
          End Try
          mDesLey = strDesLey
          '
          Try
                ' An unparsable delivery date falls back to today for the stored text. mFecEnt
                ' below takes the picker's Value instead, so it is unaffected by that fallback.
                strFechaEntG = Format(CDate(dtpFecEnt.Text), "yyyyMMdd").ToString
          Catch Ex As Exception
                strFechaEntG = Format(Today.Date, "yyyyMMdd").ToString
          End Try
          mFecEnt = dtpFecEnt.Value.Date
          Try
                strHorEnt = cmbHorEnt.SelectedItem
          Catch Ex As Exception
                strHorEnt = ""
          End Try
          mHorEnt = strHorEnt
          '
          Try
                ' An advance that is blank or not numeric becomes 0 instead of stopping the save.
                decAnt = txtAnt.Text
          Catch eAnt As Exception
                decAnt = 0
          End Try
          mdecAnt = decAnt
          '
          'Prepara datos para grabarlos en la tabla de compras
          '
          Try
                ' These trimmed copies feed only the UPDATE. The fallback values apply only if
                ' reading a text box throws, since the boxes were already defaulted above.
                Try
                    strOrdX = txtOrd.Text.Trim
                Catch e As Exception
                    strOrdX = "OP"
                End Try
                Try
                    strHojX = txtHoj.Text.Trim
                Catch e As Exception
                    strHojX = "OR"
                End Try
                Try
                    strAgeX = txtAge.Text.Trim
                Catch e As Exception
                    strAgeX = "000"
                End Try
                '
                If bolExisteDoc = True Then
                    ' The UPDATE rewrites the main header columns and resets OpePre_Sta to "0". It
                    ' leaves the capture date, descriptions, delivery data and advance as first
                    ' inserted.
                    strCompras = "UPDATE OpePre SET " & _
                                 "OpePre_Num = " & PreparaStr(txtCli.Text.Trim) & _
                                 " ,OpePre_Fec = " & PreparaStr(strFechaG) & _
                                 " ,OpePre_Tca = " & PreparaStr(decTca) & _
                                 " ,OpePre_Piv = " & PreparaStr(decPiv) & _
                                 " ,OpePre_Iva = " & PreparaStr(decIva) & _
                                 " ,OpePre_Mon = " & PreparaStr(strMon) & _
                                 " ,OpePre_Tiv = " & PreparaStr(txtTabIva.Text.Trim) & _
                                 " ,OpePre_Sta = " & PreparaStr("0") & _
                                 " ,OpePre_Hoj = " & PreparaStr(strHojX) & _
                                 " ,OpePre_Ord = " & PreparaStr(strOrdX) & _
                                 " ,OpePre_Age = " & PreparaStr(strAgeX) & _
                                 " ,OpePre_Cc = " & PreparaStr(strCc) & _
                                 " ,OpePre_Sfa = " & PreparaStr(staFac) & _
                                 " WHERE OpePre_Cve = " & PreparaStr(strClave)
                    ' Assigning UpdateCommand does not run the statement. It actually runs through
                    ' Actualiza_datos via strDatos.
                    dapCompras.UpdateCommand = New SqlCommand(strCompras, cnnBDOpe)
                    strDatos = strCompras
                    Actualiza_datos()
                    ' On a failed statement this leaves before logging, which also skips
                    ' Grabar_Cdx because it is the last call in this method.
                    If bolFalloDatos Then Exit Sub
                    ' strTipo and strActividad are the inputs Registra_seguridad logs; "M" marks a
                    ' modification and "A" below marks an insert.
                    strTipo = "M"
                    strActividad = "Modificacion: Presupuesto " & txtFac.Text.Trim & ", " & _
                        dtpFec.Value.ToShortDateString & ", " & txtAlm.Text & "  " & lblAlm.Text.Trim & "  " & _
                        txtCli.Text.Trim & "  " & lblCli.Text.Trim & ", " & strClavePol
                    Registra_seguridad()
                Else
                    ' A positional VALUES list, so its 23 values must stay in the exact column
                    ' order of OpePre. The two literal zeros and the second "0" fill columns this
                    ' form does not capture.
                    strCompras = "INSERT INTO OpePre VALUES (" & _
                                  PreparaStr(strClave) & "," & _
                                  PreparaStr(txtCli.Text.Trim) & "," & _
                                  PreparaStr(strFechaG) & "," & _
                                  PreparaStr(decTca) & "," & _
                                  PreparaStr(decPiv) & "," & _
                                  PreparaStr(decIva) & "," & _
                                  PreparaStr(strMon) & "," & _
                                  PreparaStr(txtTabIva.Text.Trim) & "," & _
                                  PreparaStr("0") & "," & _
                                  PreparaStr(txtHoj.Text) & "," & _
                                  PreparaStr(txtOrd.Text.Trim) & "," & _
                                  PreparaStr(txtAge.Text) & "," & _
                                  PreparaStr(strCc) & "," & _
                                  PreparaStr(staFac) & "," & _
                                  PreparaStr("0") & "," & _
                                  PreparaStr(strFechaG2) & "," & _
                                  PreparaStr(0) & "," & _
                                  PreparaStr(0) & "," & _
                                  PreparaStr(strDesEsp) & "," & _
                                  PreparaStr(strDesLey) & "," & _
                                  PreparaStr(strFechaEntG) & "," & _
                                  PreparaStr(strHorEnt) & "," & _
                                  PreparaStr(decAnt) & ")"
                    dapCompras.InsertCommand = New SqlCommand(strCompras, cnnBDOpe)
                    strDatos = strCompras
                    Actualiza_datos()
                    ' Same early exit as the update branch: no log entry and no detail lines when
                    ' the header insert fails.
                    If bolFalloDatos Then Exit Sub
                    '
                    If bolImp = True Then
                        ' Documents taking the sp_FolioImp folio are logged with a different
                        ' activity text from regular ones.
                        strActividad = "Alta No registrada: Presupuesto " & txtFac.Text.Trim & ", " & _
                            dtpFec.Value.ToShortDateString & ", " & txtAlm.Text & "  " & lblAlm.Text.Trim & "  " & _
                            txtCli.Text.Trim & "  " & lblCli.Text.Trim & ", " & strClavePol
                    Else
                        strActividad = "Alta: Presupuesto " & txtFac.Text.Trim & ", " & _
                            dtpFec.Value.ToShortDateString & ", " & txtAlm.Text & "  " & lblAlm.Text.Trim & "  " & _
                            txtCli.Text.Trim & "  " & lblCli.Text.Trim & ", " & strClavePol
                    End If
                    strTipo = "A"
                    Registra_seguridad()
                End If
          Catch eEntr As Exception
                ' Reports through Err.Number and Err.Description, which the runtime fills from the
                ' caught exception.
                MessageBox.Show("Error al grabar cliente: " & Err.Number & " " & Err.Description, _
                "Error", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
          Finally
                dapCompras.Dispose()
          End Try
          ' The detail lines are skipped when the header statement fails, but the Catch above only
          ' shows a message, so other errors still reach this call.
          Grabar_Cdx()
    End Sub
    Private Sub Grabar_Cdx()
        Try
            'Se configura la conección de la tabla con la conección a la BDD
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            Dim strHoy As String
            Dim comCdx As SqlCommand

            strHoy = Format(Today(), "yyyyMMdd").ToString
            '
            comCdx = New SqlCommand( _
                "Insert OpeMpr (OpeMpr_Cve,OpeMpr_Ins,OpeMpr_Can,OpeMpr_Uni,OpeMpr_Sur,OpeMpr_Iva,OpeMpr_Txt) values (" &
                "@aCve,@aIns,@aCan,@aUni,@aSur,@aIva,@aTxt)")
            comCdx.Parameters.AddWithValue("@aCve", strClave)
            ' The fourth argument is the source column name, so DataAdapter.Update reads that
            ' column from each row as it executes the insert.
            comCdx.Parameters.Add("@aIns", SqlDbType.Char, 6, "aIns")
            comCdx.Parameters.Add("@aCan", SqlDbType.Decimal, 9, "aCan")
            comCdx.Parameters.Add("@aUni", SqlDbType.Decimal, 9, "aUni")
            comCdx.Parameters.Add("@aSur", SqlDbType.Decimal, 9, "aSur")
            comCdx.Parameters.Add("@aIva", SqlDbType.Decimal, 9, "aIva")
            comCdx.Parameters.Add("@aTxt", SqlDbType.Char, 250, "aTxt")
            comCdx.Connection = cnnBDOpeCdx
            dapCdx.InsertCommand = comCdx
            ' Update runs InsertCommand once per Added row in tblCdx and then marks those rows as
            ' Unchanged.
            dapCdx.Update(dasCdx, "tblCdx")

        Catch eTCam As Exception

            MessageBox.Show(eTCam.Message.ToString)

        Finally
            ' Uses its own connection, cnnBDOpeCdx, and closes it here on every path, so it never
            ' shares the open state of cnnBDOpe.
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Walks the visible rows and writes into each row's aCto the value decCto holds after
    ''' Leer_Costo_PorIva runs, keyed by the row's aIns. A failure on one row is swallowed by the
    ''' inner Catch, and the loop moves on.
    ''' </summary>
    Private Sub Carga_Costo()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1.Item("aIns")
                        Leer_Costo_PorIva()
                        dr1.Item("aCto") = decCto
                    Catch ecto1 As Exception

                    End Try
                Catch eCdx As Exception
                    MessageBox.Show(eCdx.Message.ToString)
                End Try
            Next
        End If

    End Sub
    ''' <summary>
    ''' Multiplies each row's unit price by the freshly read exchange rate. For example, 10.50 at a
    ''' rate of 20 becomes 210.00, and each further call multiplies again.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        Tipo_de_Cambio()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1.Item("aIns")
                        dr1.Item("aUni") = dr1.Item("aUni") * decTca
                    Catch ecto1 As Exception

                    End Try
                Catch eCdx As Exception
                    MessageBox.Show(eCdx.Message.ToString)
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs the SQL text in strDatos as a non-query. It resets the failure flag first so an earlier
    ''' error does not carry over. It sets the connection string and opens cnnBDOpe itself, and the
    ''' Finally closes and disposes it, so no caller holds the connection open between calls.
    ''' </summary>
    Private Sub Actualiza_datos()
        bolFalloDatos = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch eAcDa As Exception
            bolFalloDatos = True
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, _
            "Error", _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' The Nothing check matters when the command was never created, for example on the
            ' first call if Open throws.
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the shared strClave. Any code relying on the key set by Grabar_Doc must not run
    ''' after this call.
    ''' </summary>
    Private Sub Exhibe_Doc()
        '
        strClave = StrDup(18, "0")
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCdx = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            ' Each call builds a new DataSet, unlike Carga_FormatoCdx, which clears and refills
            ' the existing one.
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")

            If Not (dasCdx Is Nothing) Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                grdCdx.DataSource = davCdx
                ' Moves the selection to the first row only when the grid reports a current row.
                If (grdCdx.CurrentRowIndex <> -1) Then
                    grdCdx.CurrentRowIndex = 0
                    grdCdx.Select(0)

                End If
            End If

        Catch eLis As Exception

            MessageBox.Show(eLis.Message.ToString)

        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reloads vwMpr into the existing dasCdx after clearing its rows, so dasCdx must already
    ''' exist. Otherwise Clear throws and only a message box appears.
    ''' </summary>
    Private Sub Carga_FormatoCdx()
        '
        strClave = StrDup(18, "0")
        Try
            dasCdx.Clear()
            'Abre la conexión
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            '
            strCdx = "SELECT * FROM vwMpr WHERE aCve  = " & PreparaStr(strClave)

            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpeCdx)
            dapCdx.Fill(dasCdx, "tblCdx")
            davCdx = New DataView
            davCdx = dasCdx.Tables("tblCdx").DefaultView
            grdCdx.DataSource = davCdx

        Catch eLis As Exception

            MessageBox.Show(eLis.Message.ToString)

        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try

    End Sub
    Private Function ValidaCampos() As Boolean
        ' Left-pads the agent to four characters, so "7" becomes "0007". Text longer than four
        ' characters makes the StrDup count negative and throws.
        txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") & txtAge.Text
        Leer_Agente()
        ' Checks run in a fixed order: agent, folio, client, then IVA table. The first one to fail
        ' marks its control, takes focus and returns False without checking the rest.
        If bolExisteAge = False Then
            Beep()
            ErrorProv.SetError(txtAge, "No existe el agente")
            txtAge.Focus()
            Return False
        Else
            ErrorProv.SetError(txtAge, "")
        End If
        'Revisa que no existe el número de la factura
        '
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Este campo requiere información")
            txtFac.Focus()
            Return False
        Else
            ErrorProv.SetError(txtFac, "")
        End If
        'Revisa que existe la clave del cliente o proveedor
        '
        Leer_Cli()
        If bolExisteCli = False Then
            Beep()
            ErrorProv.SetError(txtCli, "No existe el proveedor")
            txtCli.Focus()
            Return False
        Else
            ErrorProv.SetError(txtCli, "")
        End If
        If chkIva.Checked = False Then
                'Revisa el % de Iva
                '
            Leer_Iva()
            If bolExisteIva = False Then
                Beep()
                ErrorProv.SetError(txtIva, "No existe la tabla de iva")
                txtIva.Focus()
                Return False
            Else
                ErrorProv.SetError(txtIva, "")
            End If
        Else
            ' With chkIva checked no IVA table is read, and the rate is forced to 0.
            decPiv = 0
        End If
        ' Grabar_Doc replaces this key in each of its branches before writing.
        strClave = strTipoMov & txtCli.Text.Trim & txtFac.Text.Trim
        Return True
    End Function
    ''' <summary>
    ''' Sets form defaults from single characters of modVecFac using 1-based Mid. A position past
    ''' the end of the string returns "", which never equals "0" or "1". For example, a missing
    ''' position 4 selects radD and a missing position 27 hides the frames.
    ''' </summary>
    Private Sub Exhibe_Parametros()
        'Exhibe los valores de la tabla de encabezado de documentos
        '
        txtAlm.Text = modAlmVta
        Leer_Almacen()
        '
        txtAge.Text = modAge
        txtTca.Text = Format(modTca, "###0.0000")
        txtTabIva.Text = Mid(modVecFac, 2, 1)

        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        '
        'Exhibe el valor de Iva
        '
        Leer_Iva()
        ' Position 3 equal to "1" exempts the document from IVA, clearing and disabling the IVA
        ' table fields. Otherwise the table is reloaded and its rate shown.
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
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
        End If
        '
        'Exhibe el valor default del precio y el tipo de moneda, tipo de cambio y tipo de documento
        '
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
        ' Whatever position 7 chose, the currency frame ends disabled and hidden here. Position 27
        ' can make it visible again below, but not enabled.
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
        If Mid(modVecFac, 6, 1) = "0" Then
            fraTipCam.Enabled = False
        Else
            fraTipCam.Enabled = True
        End If

        ' There is no Else, so this method only ever disables the unit price box and never
        ' re-enables it.
        If Mid(modVecFac, 8, 1) = "0" Then
            txtUni.Enabled = False
        End If
        '
        'Exhibe el valor de precios
        '
        If Mid(modVecFac, 14, 1) = "0" Then
            fraPre.Enabled = False
        Else
            fraPre.Enabled = True
        End If

        'exhibe el valor de los controles según el status de la captura
        '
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
        '
        Leer_Folio()
        ' The next folio is shown read-only. Grabar_Doc replaces it with the folio actually drawn
        ' when a new document is saved.
        txtFac.Text = strFolio
        txtFac.Enabled = False
        If Mid(modVecFac, 35, 1) = "0" Then
            radCon.Checked = True
        Else
            radCre.Checked = True
        End If
        txtFac.Focus()
    End Sub
    ''' <summary>
    ''' Unlocks the capture controls and locks the item buttons. Saving is enabled only while the
    ''' grid view has at least one row.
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
#End Region
  
End Class
