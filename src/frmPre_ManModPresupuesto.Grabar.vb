Imports System
Imports System.Management
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports Microsoft.Win32
Imports dllActualizaSsDat.ActualizaSsDat
Imports dllActualizaSSKey.clsLicencias

Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to False at the start of every Actualiza_datos call and to True only when its statement
    ''' throws, so it describes the most recent call. Grabar_Doc reads it right after that call.
    ''' </summary>
    Private bolFalloDatos As Boolean

    ''' <summary>
    ''' Builds the OpePre header row for key strClave from the form, writes it with Actualiza_datos,
    ''' calls Registra_seguridad and then saves the grid lines through Grabar_Cdx. Combo positions 0
    ''' to 13 map to one-letter type codes. Any other index, including -1 when nothing is selected,
    ''' gives an empty code.
    ''' </summary>
    Private Sub Grabar_Doc()
        Select Case cmbTip.SelectedIndex

            Case Is = 0
                strTip = "C"
            Case Is = 1
                strTip = "E"
            Case Is = 2
                strTip = "N"
            Case Is = 3
                strTip = "F"
            Case Is = 4
                strTip = "S"
            Case Is = 5
                strTip = "D"
            Case Is = 6
                strTip = "T"
            Case Is = 7
                strTip = "R"
            Case Is = 8
                strTip = "V"
            Case Is = 9
                strTip = "M"
            Case Is = 10
                strTip = "I"
            Case Is = 11
                strTip = "K"
            Case Is = 12
                strTip = "P"
            Case Is = 13
                strTip = "G"
            Case Else
                strTip = ""
        End Select

        ' Reloads decTca from txtTca before the tax conversion below. A blank, non-numeric or
        ' sub-1 rate becomes 1.
        Tipo_de_Cambio()

        If radP.Checked Then
            strMon = "0"
        Else
            strMon = "1"
        End If

        ' lblIva holds the percentage formatted by Leer_Iva. A blank label, as when constant tax
        ' is on, fails the conversion and gives a rate of 0.
        Try
            decPiv = lblIva.Text
        Catch ex As Exception
            decPiv = 0
        End Try

        Try
            decIva = txtIva.Text
        Catch ex As Exception
            decIva = 0
        End Try

        ' In a dollar quote the tax amount is multiplied by the rate before saving. For example,
        ' 16.00 at 20.0000 is stored as 320.00.
        If radD.Checked Then
            decIva = decIva * decTca
        End If

        ' An empty tax key falls back to character 2 of modVecFac, the same default
        ' Exhibe_Parametros uses.
        If Len(txtTabIva.Text.Trim) = 0 Then
            txtTabIva.Text = Mid(modVecFac, 2, 1)
        End If
        ' The document key is the year label followed by the trimmed folio. Grabar_Cdx also writes
        ' it as OpeMpr_Cve, so it must be set before that call.
        strClave = lblAno.Text & txtFac.Text.Trim

        If radCon.Checked Then
            strCc = "0"
        Else
            strCc = "1"
        End If

        If chkFac.Checked Then
            staFac = "1"
        Else
            staFac = "0"
        End If

        Try
            strDesEsp = txtDesEsp.Text.Trim
        Catch ex As Exception
            strDesEsp = ""
        End Try
        mDesEsp = strDesEsp
        Try
            strDesLey = txtDesLey.Text.Trim
        Catch ex As Exception
            strDesLey = ""
        End Try
        mDesLey = strDesLey
        ' An unreadable delivery date is saved as today's date, while mFecEnt below takes the
        ' picker's Value.
        Try
            strFechaEntG = Format(CDate(dtpFecEnt.Text), "yyyyMMdd").ToString
        Catch ex As Exception
            strFechaEntG = Format(Today.Date, "yyyyMMdd").ToString
        End Try
        mFecEnt = dtpFecEnt.Value.Date
        Try
            strHorEnt = cmbHorEnt.SelectedItem
        Catch ex As Exception
            strHorEnt = ""
        End Try
        mHorEnt = strHorEnt
        ' txtAnt converts implicitly, so blank or non-numeric text becomes an advance of 0.
        ' mdecAnt is what Calcula_total subtracts to get the balance.
        Try
            decAnt = txtAnt.Text
        Catch ex As Exception
            decAnt = 0
        End Try
        mdecAnt = decAnt

        bolExisteDoc = True

        strFechaG = Format(CDate(dtpFec.Text), "yyyyMMdd").ToString

        Try

            If bolExisteDoc Then
                ' Every value passes through PreparaStr, so numbers are turned into text and
                ' quoted, and blank values are written as the bare word NULL. The status column is
                ' written as "0" on every save.
                strCompras = "UPDATE OpePre SET OpePre_Num = " & PreparaStr(txtCli.Text.Trim) & _
                    " ,OpePre_Fec = " & PreparaStr(strFechaG) & _
                    " ,OpePre_Tca = " & PreparaStr(decTca) & _
                    " ,OpePre_Piv = " & PreparaStr(decPiv) & _
                    " ,OpePre_Iva = " & PreparaStr(decIva) & _
                    " ,OpePre_Mon = " & PreparaStr(strMon) & _
                    " ,OpePre_Tiv = " & PreparaStr(txtTabIva.Text.Trim) & _
                    " ,OpePre_Sta = " & PreparaStr("0") & _
                    " ,OpePre_Hoj = " & PreparaStr(txtHoj.Text) & _
                    " ,OpePre_Ord = " & PreparaStr(txtOrd.Text.Trim) & _
                    " ,OpePre_Age = " & PreparaStr(txtAge.Text) & _
                    " ,OpePre_Cc = " & PreparaStr(strCc) & _
                    " ,OpePre_Sfa = " & PreparaStr(staFac) & _
                    " ,OpePre_DesEsp = " & PreparaStr(strDesEsp) & _
                    " ,OpePre_DesLey = " & PreparaStr(strDesLey) & _
                    " ,OpePre_FecEnt = " & PreparaStr(strFechaEntG) & _
                    " ,OpePre_HorEnt = " & PreparaStr(strHorEnt) & _
                    " ,OpePre_Ant = " & PreparaStr(decAnt) & _
                    " WHERE OpePre_Cve = " & PreparaStr(strClave)
                ' The adapter gets the command, but the statement itself runs from strDatos inside
                ' Actualiza_datos, which opens and closes cnnBDOpe on its own.
                dapCompras.UpdateCommand = New SqlCommand(strCompras, cnnBDOpe)
                strDatos = strCompras
                Actualiza_datos()
                ' A failed header update returns before the audit call and before Grabar_Cdx, so
                ' the lines are not saved either.
                If bolFalloDatos Then Exit Sub
                ' strTipo and strActividad are set before Registra_seguridad is called. "M" is
                ' used for a modification and "A" below for an addition.
                strTipo = "M"
                strActividad = "Modificacion: Presupuesto " & txtFac.Text.Trim & ", " _
                            & dtpFec.Value.ToShortDateString & ", " & txtAlm.Text & "  " _
                            & lblAlm.Text.Trim & "  " & txtCli.Text.Trim & "  " & lblCli.Text.Trim & ", " & strClavePol
                Registra_seguridad()
            Else
                ' A positional INSERT, so the values must stay in the table's column order. The
                ' fixed zeros and strfechaG2 fill the positions between staFac and strDesEsp.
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
                     PreparaStr(strfechaG2) & "," & _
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
                strTipo = "A"
                strActividad = "Alta: Presupuesto " & txtFac.Text.Trim & ", " _
                            & dtpFec.Value.ToShortDateString & ", " & txtAlm.Text & "  " _
                            & lblAlm.Text.Trim & "  " & txtCli.Text.Trim & "  " & lblCli.Text.Trim & ", " & strClavePol
                Registra_seguridad()
            End If

        Catch ex As Exception
            ' Err.Number and Err.Description are filled by the VB runtime from the caught
            ' exception.
            MessageBox.Show("Error al grabar cliente: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCompras.Dispose()
        End Try
        ' Only the update failure above returns early. An exception caught by the Try still lets
        ' the lines be saved.
        Grabar_Cdx()
    End Sub

    ''' <summary>
    ''' Writes each grid row's cost into its aCto column by setting strClaveIns and calling
    ''' Leer_Costo_PorIva once per row, which is one database round trip per row. A row whose key or
    ''' cost column cannot be handled is skipped silently by the inner Catch.
    ''' </summary>
    Private Sub Carga_Costo()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1("aIns")
                        Leer_Costo_PorIva()
                        dr1("aCto") = decCto
                    Catch ex As Exception

                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Multiplies every row's unit price by the rate in place. For example, 10.0000 at 20.0000
    ''' becomes 200.0000. Each call multiplies again, so it must run only once on a given set of
    ''' dollar prices.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        Tipo_de_Cambio()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    dr1 = davCdx(intI).Row
                    Try
                        strClaveIns = dr1("aIns")
                        dr1("aUni") = dr1("aUni") * decTca
                    Catch ex As Exception

                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sends the table's pending changes to OpeMpr. DataAdapter.Update runs the insert command for
    ''' Added rows, the update for Modified rows and the delete for Deleted rows, and reads each
    ''' parameter from its mapped source column. It uses its own connection, cnnBDOpeCdx.
    ''' </summary>
    Private Sub Grabar_Cdx()
        Try
            cnnBDOpeCdx.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx.Open()
            ' Inserta nuevos renglones
            Dim InsertCmd As New SqlCommand("Insert OpeMpr (OpeMpr_Cve,OpeMpr_Ins,OpeMpr_Can,OpeMpr_Uni,OpeMpr_Sur,OpeMpr_Iva,OpeMpr_Txt) values (@aCve,@aIns,@aCan,@aUni,@aSur,@aIva,@aTxt)")
            ' Every inserted line takes the header key strClave rather than a column value, so
            ' strClave must already hold the saved document's key.
            InsertCmd.Parameters.AddWithValue("@aCve", strClave)
            InsertCmd.Parameters.Add("@aIns", SqlDbType.Char, 6, "aIns")
            InsertCmd.Parameters.Add("@aCan", SqlDbType.Decimal, 9, "aCan")
            InsertCmd.Parameters.Add("@aUni", SqlDbType.Decimal, 9, "aUni")
            InsertCmd.Parameters.Add("@aSur", SqlDbType.Decimal, 9, "aSur")
            InsertCmd.Parameters.Add("@aIva", SqlDbType.Decimal, 9, "aIva")
            InsertCmd.Parameters.Add("@aTxt", SqlDbType.Char, 250, "aTxt")
            InsertCmd.Connection = cnnBDOpeCdx
            dapCdx.InsertCommand = InsertCmd
            'Graba cambios
            Dim UpdateCmd As New SqlCommand("Update OpeMpr Set OpeMpr_Cve = " & PreparaStr(strClave) & ", OpeMpr_Ins = @aIns, OpeMpr_Can = @aCan, OpeMpr_Uni = @aUni, OpeMpr_Sur = @aSur, OpeMpr_Iva = @aIva, OpeMpr_Txt = @aTxt Where OpeMpr_Con=@aCon")
            ' Modified and deleted rows are matched on the integer aCon column. The update also
            ' rewrites each line's key to strClave.
            UpdateCmd.Parameters.Add("@aCon", SqlDbType.Int, 4, "aCon")
            UpdateCmd.Parameters.Add("@aIns", SqlDbType.Char, 6, "aIns")
            UpdateCmd.Parameters.Add("@aCan", SqlDbType.Decimal, 9, "aCan")
            UpdateCmd.Parameters.Add("@aUni", SqlDbType.Decimal, 9, "aUni")
            UpdateCmd.Parameters.Add("@aSur", SqlDbType.Decimal, 9, "aSur")
            UpdateCmd.Parameters.Add("@aIva", SqlDbType.Decimal, 9, "aIva")
            UpdateCmd.Parameters.Add("@aTxt", SqlDbType.Char, 250, "aTxt")
            UpdateCmd.Connection = cnnBDOpeCdx
            dapCdx.UpdateCommand = UpdateCmd
            'Borra
            Dim DeleteCmd As New SqlCommand("Delete OpeMpr Where OpeMpr_Con=@aCon")
            DeleteCmd.Parameters.Add("@aCon", SqlDbType.Int, 4, "aCon")
            DeleteCmd.Connection = cnnBDOpeCdx
            dapCdx.DeleteCommand = DeleteCmd
            'Actualiza tabla
            dapCdx.Update(dasCdx, "tblCdx")
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs strDatos as a single non-query on cnnBDOpe. It opens the connection first and closes
    ''' and disposes it in Finally. Errors are shown and reported through bolFalloDatos instead of
    ''' being thrown.
    ''' </summary>
    Private Sub Actualiza_datos()
        bolFalloDatos = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            bolFalloDatos = True
        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Neither sets the connection string nor opens cnnBDOpe, so the caller must have it open. A
    ''' failure is only shown and does not set bolFalloDatos.
    ''' </summary>
    Private Sub Actualiza_datos2()
        Try
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch ex As Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the lines for strClave from vwMpr into a new DataSet and binds the table's default
    ''' view to the grid. Afterwards datCdx and davCdx both refer to that table.
    ''' </summary>
    Private Sub Exhibe_Doc()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCdx = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet()
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                ' A dollar quote's lines, saved in pesos, are shown in dollars at the quote's rate.
                If radD.Checked Then Convierte_a_Dolares(datCdx)
                grdCdx.DataSource = davCdx
                ' When the grid has a current row, the selection moves to the first row.
                If Not grdCdx.CurrentRowIndex = -1 Then
                    grdCdx.CurrentRowIndex = 0
                    grdCdx.Select(0)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Overwrites the shared strClave with 18 zeros and refills dasCdx from vwMpr for that key,
    ''' which gives the grid the view's columns. Any later save or read must set strClave again
    ''' first. Clear removes rows but keeps the table, so Fill adds to the same table.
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
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx.Dispose()
            cnnBDOpeCdx.Close()
            cnnBDOpeCdx.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Checks agent, folio, client and tax table in that order. The first failure marks its box
    ''' through ErrorProv, moves focus there and returns False. Each check that passes clears its
    ''' mark.
    ''' </summary>
    Private Function ValidaCampos() As Boolean

        ' Left-pads the agent code to 4 characters. For example, "7" becomes "0007".
        txtAge.Text = StrDup(4 - Len(txtAge.Text), "0") & txtAge.Text

        Leer_Agente()
        If Not bolExisteAge Then
            Beep()
            Me.ErrorProv.SetError(txtAge, "No existe el agente")
            Me.txtAge.Focus()
            Return False
        End If
        Me.ErrorProv.SetError(txtAge, "")

        If Len(txtFac.Text) = 0 Then
            Beep()
            Me.ErrorProv.SetError(txtFac, "Este campo requiere información")
            Me.txtFac.Focus()
            Return False
        End If
        Me.ErrorProv.SetError(txtFac, "")

        Leer_Cli()
        If Not bolExisteCli Then
            Beep()
            Me.ErrorProv.SetError(txtCli, "No existe el proveedor")
            Me.txtCli.Focus()
            Return False
        End If
        Me.ErrorProv.SetError(txtCli, "")

        ' With constant tax off, the table in txtTabIva must exist. With it on, no table is
        ' checked and decPiv is set to 0.
        If chkIva.Checked = False Then
            Leer_Iva()
            If Not bolExisteIva Then
                Beep()
                Me.ErrorProv.SetError(Me.txtIva, "No existe la tabla de iva")

                Me.txtIva.Focus()
                Return False
            End If
            Me.ErrorProv.SetError(Me.txtIva, "")
        Else
            decPiv = 0
        End If

        Return True
    End Function


    ''' <summary>
    ''' Sets the form's defaults from module values and reads single characters of modVecFac (Mid is
    ''' 1-based) as switches. These are 2 for the tax key, 3 for constant tax and its frame, 4 for
    ''' currency, 13 for the price list, 27 for frame visibility, and 5 to 8 and 14 for enabling
    ''' frames or the unit price.
    ''' </summary>
    Private Sub Exhibe_Parametros()
        txtAlm.Text = modAlmVta
        Leer_Almacen()
        txtAge.Text = modAge
        txtTca.Text = Format(modTca, "###0.0000")

        txtTabIva.Text = Mid(modVecFac, 2, 1)
        ' A blank character 2 falls back to tax table "1".
        If Len(txtTabIva.Text) = 0 Then
            txtTabIva.Text = "1"
        End If
        Leer_Iva()

        'Checa si maneja iva constante
        If Mid(modVecFac, 3, 1) = "1" Then
            Me.chkIva.Checked = True
        Else
            Me.chkIva.Checked = False
        End If

        ' Constant tax clears the key and rate labels. Otherwise the table is read again so
        ' lblPorIva shows decPiv, for example 16 as "16.0000".
        If chkIva.Checked Then
            txtTabIva.Text = ""
            lblIva.Text = ""
            Me.txtTabIva.Enabled = False
            Me.lblPorIva.Text = ""
        Else
            Me.txtTabIva.Enabled = True
            txtTabIva.Text = Mid(modVecFac, 2, 1)
            If Len(txtTabIva.Text) = 0 Then
                txtTabIva.Text = "1"
            End If
            Leer_Iva()
            lblPorIva.Text = Format(decPiv, "#0.0000")
        End If


        ' Val of a blank or non-digit character is 0, so that case selects the first price list.
        cmbPre.SelectedIndex = CInt(Val(Mid(modVecFac, 13, 1)))

        If Mid(modVecFac, 4, 1) = "0" Then
            radP.Checked = True
        Else
            radD.Checked = True
        End If

        If Mid(modVecFac, 7, 1) = "0" Then
            Me.fraMon.Enabled = False
        Else
            Me.fraMon.Enabled = True
        End If

        If Mid(modVecFac, 3, 1) = "0" Then
            Me.fraIva.Enabled = False
        Else
            Me.fraIva.Enabled = True
        End If

        If Mid(modVecFac, 5, 1) = "0" Then
            Me.fraTabIva.Enabled = False
        Else
            Me.fraTabIva.Enabled = True
        End If

        If Mid(modVecFac, 6, 1) = "0" Then
            Me.fraTipCam.Enabled = False
        Else
            Me.fraTipCam.Enabled = True
        End If

        ' Only a "0" disables txtUni here. Any other value leaves it as it was.
        If Mid(modVecFac, 8, 1) = "0" Then
            Me.txtUni.Enabled = False
        End If

        If Mid(modVecFac, 14, 1) = "0" Then
            Me.fraPre.Enabled = False
        Else
            Me.fraPre.Enabled = True
        End If


        ' Only "1" shows the six option frames. Any other value hides them all.
        If Mid(modVecFac, 27, 1) = "1" Then
            Me.fraMon.Visible = True
            Me.fraIva.Visible = True
            Me.fraTabIva.Visible = True
            Me.fraTipCam.Visible = True
            Me.fraTipo.Visible = True
            Me.fraPre.Visible = True
        Else
            Me.fraMon.Visible = False
            Me.fraIva.Visible = False
            Me.fraTabIva.Visible = False
            Me.fraTipCam.Visible = False
            Me.fraTipo.Visible = False
            Me.fraPre.Visible = False
        End If


        txtFac.Text = ""
        Me.txtFac.Enabled = False
        Me.txtFac.Focus()

    End Sub


    ''' <summary>
    ''' Unlocks the header controls, keeps the item buttons hidden and enables saving only while the
    ''' grid has rows, then reads the warehouse in txtAlm.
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
    ''' Runs the query already built in strDoc. bolExisteDoc ends True only when a row is read, and
    ''' stays False when there is no row or an error occurs.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows Then
                If darDoc.Read Then
                    'Se encontro el documento
                    bolExisteDoc = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub

End Class
