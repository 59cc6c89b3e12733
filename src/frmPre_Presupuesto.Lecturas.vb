' Reads single records from SQL Server tables (documents, items, warehouses, VAT rates, clients,
' cities) into form fields and labels, recomputes the totals of the grid rows, builds the
' amount-in-words label, resets the item entry controls and limits the date picker. Each reader
' opens a form-level connection with modstrcnnBDOpe, runs a SELECT *, reads only the first row,
' copies columns by ordinal position, and in Finally disposes the command and adapter and closes
' the reader and connection. Nested lookups (Leer_Ciudad inside Leer_Cli, Leer_PorIva inside
' Leer_Costo_PorIva) use their own connection objects, because the outer connection still has an
' open reader. Results come back through form-level fields and bolExiste* flags, not return
' values. Errors are shown in a message box and not rethrown.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Existence check only: runs the query text the caller left in strDoc, without parameters, and
    ''' sets bolExisteDoc True only when a first row can be read. No column values are copied.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False

            ' The connection string is set before every Open because the same connection object is
            ' reused on each call and is disposed in Finally.
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()

            cmdDoc = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()

            ' An empty result leaves bolExisteDoc False. Read is still checked because HasRows
            ' alone does not position the reader on a row.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' These steps run even when Open or ExecuteReader failed, so the reader and command
            ' may not exist yet on the first call.
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' The item key joins the type and code boxes, so type "A" and code "0012" look up "A0012". The
    ''' exchange rate is refreshed first because the dollar conversion below divides by decTca.
    ''' </summary>
    Private Sub Leer_Ins()
        strNomIns = ""
        strClaveIns = txtTipIns.Text + txtIns.Text
        Tipo_de_Cambio()
        Try
            bolExisteIns = False

            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @OpeIns_Cve"

            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@OpeIns_Cve", strClaveIns)
            dapIns.SelectCommand = cmdIns
            darIns = cmdIns.ExecuteReader()

            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        ' GetString throws on a null column, and the catch turns that into an
                        ' empty label. Column 1 fills lblIns and column 2 fills lblUni.
                        lblIns.Text = darIns.GetString(1).Trim
                    Catch ex As Exception
                        lblIns.Text = ""
                    End Try
                    strNomIns = lblIns.Text
                    Try
                        lblUni.Text = darIns.GetString(2).Trim
                    Catch ex As Exception
                        lblUni.Text = ""
                    End Try

                    ' The price box is enabled here. Autoriza_Unitario, called after the price is
                    ' written, may disable it again according to the flag string.
                    txtUni.Enabled = True
                    Try
                        ' The price column follows the price list index: 0, 1 and 2 read ordinals
                        ' 19, 20 and 21. Any other index, such as -1 with nothing selected, leaves
                        ' decUni at its previous value.
                        Select Case cmbPre.SelectedIndex
                            Case 0
                                decUni = darIns.GetDecimal(19)
                            Case 1
                                decUni = darIns.GetDecimal(20)
                            Case 2
                                decUni = darIns.GetDecimal(21)
                        End Select
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    ' For dollars the stored price is divided by the rate. For example, 200 with
                    ' decTca 20 gives 10.0000. Tipo_de_Cambio keeps decTca at 1 or more, so this
                    ' never divides by zero.
                    If radD.Checked = True Then
                        decUni = decUni / decTca
                    End If
                    txtUni.Text = Format(decUni, "#,##0.0000").ToString
                    Autoriza_Unitario()

                    ' A null column 14 defaults strTiv to "1".
                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch ex As Exception
                        strTiv = "1"
                    End Try

                    ' Mid is 1-based, so this tests the 20th character of modVecFac. Any other
                    ' character, or a shorter string, skips the stock display.
                    If Mid(modVecFac, 20, 1) = "1" Then Exhibe_Existencia()
                    bolExisteIns = True
                Else
                    lblIns.Text = ""
                    txtCan.Text = ""
                    lblUni.Text = ""
                    lblExi.Text = ""
                    txtUni.Text = ""
                End If
            Else
                lblIns.Text = ""
                txtCan.Text = ""
                lblExi.Text = ""
                lblUni.Text = ""
                txtUni.Text = ""
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' An empty or unparsable txtTca gives 1, and any value below 1 (0, negatives, 0.5) is raised
    ''' to 1. So "19.85" gives 19.85 and "0.5" gives 1. CDec parses with the current culture.
    ''' </summary>
    Private Sub Tipo_de_Cambio()
        Try
            decTca = CDec(txtTca.Text)
        Catch ex As Exception
            decTca = 1
        End Try

        If decTca < 1 Then
            decTca = 1
        End If
    End Sub
    ''' <summary>
    ''' Looks up the item in strClaveIns, which the caller must set first (Calcula_total sets it per
    ''' row). It reads column 4 into decCto and the VAT table key from column 14, then fetches that
    ''' rate into decPorIva. If the item is not found, decCto and decPorIva keep their previous
    ''' values.
    ''' </summary>
    Private Sub Leer_Costo_PorIva()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @OpeIns_Cve"

            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@OpeIns_Cve", strClaveIns)
            dapIns.SelectCommand = cmdIns
            darIns = cmdIns.ExecuteReader()

            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        decCto = darIns.GetDecimal(4)
                    Catch ex As Exception
                        decCto = 0
                    End Try

                    Try
                        ' A null column 14 throws before Leer_PorIva runs, so the rate becomes 0.
                        ' Leer_PorIva has its own connection because cnnBDOpe and darIns are still
                        ' open here.
                        strTabIva = darIns.GetString(14)
                        Leer_PorIva()
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the warehouse typed in txtAlm and copies columns 1 to 3. When it is not found,
    ''' bolExisteAlm stays False and the earlier label and strings are left unchanged.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            bolExisteAlm = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = @OpeAlm_Clave"
            cmdAlm = New SqlClient.SqlCommand(strAlm, cnnBDOpe)
            cmdAlm.Parameters.AddWithValue("@OpeAlm_Clave", txtAlm.Text)
            dapAlm.SelectCommand = cmdAlm
            darAlm = cmdAlm.ExecuteReader()
            If darAlm.HasRows Then
                If darAlm.Read Then
                    Try
                        ' A null column leaves that field empty.
                        lblAlm.Text = darAlm.GetString(1).Trim
                    Catch ex As Exception
                        lblAlm.Text = ""
                    End Try
                    Try
                        strCtaAlm = darAlm.GetString(2).Trim
                    Catch ex As Exception
                        strCtaAlm = ""
                    End Try
                    Try
                        strNomAlm = darAlm.GetString(3).Trim
                    Catch ex As Exception
                        strNomAlm = ""
                    End Try
                    bolExisteAlm = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdAlm IsNot Nothing Then cmdAlm.Dispose()
            dapAlm.Dispose()
            If darAlm IsNot Nothing Then darAlm.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the rate for the key in txtTabIva into decPiv and shows it with four decimals.
    ''' Calcula_total uses decPiv for every row when chkIva is unchecked. A missing key leaves
    ''' decPiv and lblIva unchanged.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @OpeIva_Clave"
            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDOpe)
            cmdIva.Parameters.AddWithValue("@OpeIva_Clave", txtTabIva.Text)
            dapIva.SelectCommand = cmdIva
            darIva = cmdIva.ExecuteReader()

            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        decPiv = darIva.GetDecimal(1)
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch ex As Exception
                        decPiv = 0
                        lblIva.Text = ""
                    End Try
                    bolExisteIva = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdIva IsNot Nothing Then cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Leer_PorIva()
        Try
            ' decPorIva is reset first, so a missing key or any failure during the lookup yields a
            ' rate of 0.
            decPorIva = 0
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @OpeIva_Clave"
            cmdPorIva = New SqlClient.SqlCommand(strPorIva, cnnBDOpePorIva)
            cmdPorIva.Parameters.AddWithValue("@OpeIva_Clave", strTabIva)
            dapPorIva.SelectCommand = cmdPorIva
            darPorIva = cmdPorIva.ExecuteReader()

            If darPorIva.HasRows Then
                If darPorIva.Read Then
                    Try
                        decPorIva = darPorIva.GetDecimal(1)
                    Catch ex As Exception
                        decPorIva = 0
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdPorIva IsNot Nothing Then cmdPorIva.Dispose()
            dapPorIva.Dispose()
            If darPorIva IsNot Nothing Then darPorIva.Close()
            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the client in txtCli and spreads its columns over labels and form-level strings by
    ''' ordinal position. Each null column becomes an empty value. bolExisteCli turns True only
    ''' after a row is read.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            strNomCli = ""
            bolExisteCli = False

            cnnBDOpeCli.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCli.Open()

            strProveedores = "SELECT * FROM OpeCli WHERE OpeCli_Cve = @OpeCli_Cve"
            cmdProveedores = New SqlClient.SqlCommand(strProveedores, cnnBDOpeCli)
            cmdProveedores.Parameters.AddWithValue("@OpeCli_Cve", txtCli.Text.ToString)
            dapProveedores.SelectCommand = cmdProveedores
            darProveedores = cmdProveedores.ExecuteReader()

            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        modRfc = darProveedores.GetString(1).Trim
                    Catch ex As Exception
                        modRfc = ""
                    End Try

                    Try
                        lblCli.Text = darProveedores.GetString(2).Trim
                    Catch ex As Exception
                        lblCli.Text = ""
                    End Try

                    strNomCli = lblCli.Text

                    Try
                        lblDom.Text = darProveedores.GetString(3).Trim
                    Catch ex As Exception
                        lblDom.Text = ""
                    End Try

                    modDom = lblDom.Text.Trim

                    Try
                        modCol = darProveedores.GetString(4).Trim
                    Catch ex As Exception
                        modCol = ""
                    End Try

                    Try
                        strCiu = darProveedores.GetString(5).Trim
                    Catch ex As Exception
                        strCiu = ""
                    End Try
                    ' These are cleared before the city lookup so that an unknown city still
                    ' produces a predictable label. City "X" in state "Y" gives "X, Y", and an
                    ' unknown city gives ", ".
                    lblCiu.Text = ""
                    strEdo = ""
                    ' Leer_Ciudad reads strCiu, set just above, and uses cnnBDOpeCiu because
                    ' darProveedores is still open on cnnBDOpeCli.
                    Leer_Ciudad()
                    lblCiu.Text = lblCiu.Text.Trim + ", " + strEdo.Trim
                    modCiu = lblCiu.Text.Trim

                    Try
                        modCp = darProveedores.GetString(6).Trim
                    Catch ex As Exception
                        modCp = ""
                    End Try

                    Try
                        mTelCli = darProveedores.GetString(7).Trim
                    Catch ex As Exception
                        mTelCli = ""
                    End Try

                    Try
                        modFol = darProveedores.GetString(10).Trim
                    Catch ex As Exception
                        modFol = ""
                    End Try

                    Try
                        modCurp = darProveedores.GetString(11).Trim
                    Catch ex As Exception
                        modCurp = ""
                    End Try

                    Try
                        strCtaCli = darProveedores.GetString(16).Trim
                    Catch ex As Exception
                        strCtaCli = ""
                    End Try

                    ' When column 17 reads, it replaces the name copied from lblCli a few lines
                    ' above.
                    Try
                        strNomCli = darProveedores.GetString(17).Trim
                    Catch ex As Exception
                        strCiu = ""
                    End Try

                    Try
                        strCtaCli2 = darProveedores.GetString(18).Trim
                    Catch ex As Exception
                        strCtaCli2 = ""
                    End Try

                    Try
                        strNomCli2 = darProveedores.GetString(19).Trim
                    Catch ex As Exception
                        strNomCli2 = ""
                    End Try


                    Try
                        lblZon.Text = darProveedores.GetString(24).Trim
                    Catch ex As Exception
                        lblZon.Text = ""
                    End Try

                    ' The 34th character of modVecFac decides whether the zone controls are shown
                    ' and the zone is read. Otherwise their visibility is left as it was.
                    If Mid(modVecFac, 34, 1) = "1" Then
                        lblZn.Visible = True
                        lblZon.Visible = True
                        lblDescZon.Visible = True
                        Leer_Zona()
                    End If

                    bolExisteCli = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdProveedores IsNot Nothing Then cmdProveedores.Dispose()
            dapProveedores.Dispose()
            If darProveedores IsNot Nothing Then darProveedores.Close()
            cnnBDOpeCli.Close()
            cnnBDOpeCli.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills lblCiu and strEdo from the city key in strCiu. Leer_Cli then joins the two into one
    ''' label.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            bolExisteCiu = False
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = @OpeCiu_Cve"
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDOpeCiu)
            cmdCiudades.Parameters.AddWithValue("@OpeCiu_Cve", strCiu)
            dapCiudades.SelectCommand = cmdCiudades
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        lblCiu.Text = darCiudades.GetString(1).Trim
                    Catch ex As Exception
                        lblCiu.Text = ""
                    End Try
                    Try
                        strEdo = darCiudades.GetString(2).Trim
                    Catch ex As Exception
                        strEdo = ""
                    End Try
                    bolExisteCiu = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdCiudades IsNot Nothing Then cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try

    End Sub
    ''' <summary>
    ''' Walks every row of davCdx by moving grdCdx.CurrentRowIndex, because each row is read through
    ''' that index. The subtotal is the sum of aCan times aUni. With chkIva unchecked, VAT uses the
    ''' single rate decPiv. With it checked, each row's own item rate is read from the database, one
    ''' lookup per row. For example, quantity 3 at 10.50 gives 31.50, and at 16 percent adds 5.04 of
    ''' VAT.
    ''' </summary>
    Private Sub Calcula_total()
        intReg = CInt(davCdx.Count.ToString)
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0
        decTotIva = 0
        For intI = 1 To intReg
            ' Set so that Leer_Costo_PorIva looks up this row's item.
            strClaveIns = davCdx(grdCdx.CurrentRowIndex)("aIns")
            decTem = CDec(davCdx(grdCdx.CurrentRowIndex)("aCan")) * CDec(davCdx(grdCdx.CurrentRowIndex)("aUni"))
            decTotSub = decTotSub + decTem
            If chkIva.Checked = False Then
                decTotIva = decTotIva + ((decTem * decPiv) / 100)
            Else
                Leer_Costo_PorIva()
                decTotIva = decTotIva + ((decTem * decPorIva) / 100)
            End If
            ' Moves to the next row. On the last pass it does not move, so the index never goes
            ' past the end.
            If intI < intReg Then grdCdx.CurrentRowIndex = intI
        Next
        lblReg.Text = davCdx.Count.ToString
        ' With no rows, the totals labels are reset to zero and the grid position is left alone.
        If davCdx.Count > 0 Then
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            ' Only the grand total is rounded to two decimals. The subtotal and VAT are rounded
            ' only when they are displayed.
            decTotTot = decTotSub + decTotIva
            decTotTot = Math.Round(decTotTot, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            ' The balance is the total minus decAnt. For example, 116.00 minus 50.00 shows 66.00.
            decSal = decTotTot - decAnt
            lblSal.Text = Format(decSal, "#,##0.00").ToString
            ErrorProv.SetError(lblTot, "")
            grdCdx.CurrentRowIndex = intReg - 1
            If chkDls.Checked Then
                lblDls.Visible = True
                ' The dollar figure divides the subtotal, not the total, by modTca rather than by
                ' decTca from the rate box.
                lblDls.Text = Format(decTotSub / modTca, "#,##0.00")
            Else
                lblDls.Text = ""
                lblDls.Visible = False
            End If
        Else
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            decTotTot = 0
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            decSal = decTotTot - decAnt
            lblSal.Text = Format(decSal, "#,##0.00").ToString
        End If
    End Sub
    ''' <summary>
    ''' Turns decTotTot into words through claImpTxt, with currency "P" or "D" taken from radP, and
    ''' appends the matching closing suffix. Calcula_total must run first so that decTotTot is
    ''' current.
    ''' </summary>
    Private Sub Calcula_TotalExt()

        claImpTxt.Clase_DblImporte = decTotTot
        ' Cleared so that text from an earlier call is not read back if the conversion leaves the
        ' property unset.
        claImpTxt.Clase_StrImporte = ""
        If radP.Checked = True Then
            claImpTxt.Clase_StrMoneda = "P"
        Else
            claImpTxt.Clase_StrMoneda = "D"
        End If
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte
        If radP.Checked = True Then
            modImptxt = modImptxt + " M.N.)"
        Else
            modImptxt = modImptxt + " DLLS)"
        End If
        lblImporteTexto.Text = modImptxt
    End Sub
    ''' <summary>
    ''' Clears the item entry and puts focus on the type box. txtUni is enabled only so
    ''' Autoriza_Unitario can run, and the line after disables it anyway, so the price, quantity and
    ''' description start disabled until an item is read.
    ''' </summary>
    Private Sub Limpiar_Insumo()
        txtTipIns.Enabled = True
        txtIns.Enabled = True
        txtTipIns.Text = ""
        txtIns.Text = ""
        lblIns.Text = ""
        lblExi.Text = ""
        txtCan.Text = ""
        lblUni.Text = ""
        txtUni.Enabled = True
        txtUni.Text = ""
        Autoriza_Unitario()
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        btnLimpiar.Visible = False
        txtTipIns.Focus()
    End Sub
    ''' <summary>
    ''' Does the same reset as Limpiar_Insumo, except it does not clear lblExi and does not move the
    ''' focus.
    ''' </summary>
    Private Sub Inicializar_Insumo()
        txtTipIns.Enabled = True
        txtIns.Enabled = True
        txtTipIns.Text = ""
        txtIns.Text = ""
        lblIns.Text = ""
        txtCan.Text = ""
        lblUni.Text = ""
        txtUni.Enabled = True
        txtUni.Text = ""
        Autoriza_Unitario()
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        btnLimpiar.Visible = False
    End Sub
    ''' <summary>
    ''' Enables or disables, as one group, toolbar buttons 8, 10, 12 and 14 together with the inputs
    ''' that affect totals and delivery.
    ''' </summary>
    Private Sub ActivarInactivar_Grabar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(8).Enabled = bolValor
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor
        tbaPrincipal.Buttons(14).Enabled = bolValor
        txtIva.Enabled = bolValor
        txtAnt.Enabled = bolValor
        txtDesEsp.Enabled = bolValor
        txtDesLey.Enabled = bolValor
        dtpFecEnt.Enabled = bolValor
        cmbHorEnt.Enabled = bolValor
    End Sub
    ''' <summary>
    ''' The 8th character of modVecFac being "0" locks the price box. Any other character, including
    ''' the empty result when the string is shorter, unlocks it.
    ''' </summary>
    Private Sub Autoriza_Unitario()
        If Mid(modVecFac, 8, 1) = "0" Then
            txtUni.Enabled = False
        Else
            txtUni.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' First allows the whole working year modAno, then narrows the range to the operating month
    ''' modMesOpe. Widening first keeps each later MinDate and MaxDate assignment inside the current
    ''' bounds, which the DateTimePicker requires.
    ''' </summary>
    Private Sub Rango_Fecha()
        dtpFec.MinDate = New Date(CInt(modAno), 1, 1)
        dtpFec.MaxDate = New Date(CInt(modAno), 12, 31)
        ' Val compares the strings numerically. In the current year and month, the range runs from
        ' day 1 to today and today is preselected.
        If Val(modAno) = Val(Today.Year.ToString()) Then
            If Val(Today.Month.ToString()) = Val(modMesOpe) Then

                dtpFec.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
                dtpFec.MaxDate = Today.Date

                Dim dtaFec As Date
                dtaFec = Today
                dtpFec.Text = dtaFec.ToShortDateString

            Else
                ' Otherwise the range runs from day 1 to day modDia of the month, and day 1 is
                ' preselected. For example, month 3 with modDia 15 allows days 1 to 15. A modDia
                ' beyond the month's length makes New Date throw, and nothing here catches it.
                dtpFec.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
                dtpFec.MaxDate = New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))

                Dim dtaFec As Date
                dtaFec = New Date(CInt(modAno), CInt(modMesOpe), 1)
                dtpFec.Text = dtaFec.ToShortDateString
            End If
        Else
            ' A working year other than the current one uses the same month-bounded range as the
            ' branch above.
            dtpFec.MinDate = New Date(CInt(modAno), CInt(modMesOpe), 1)
            dtpFec.MaxDate = New Date(CInt(modAno), CInt(modMesOpe), CInt(modDia))

            Dim dtaFec As Date
            dtaFec = New Date(CInt(modAno), CInt(modMesOpe), 1)
            dtpFec.Text = dtaFec.ToShortDateString
        End If
    End Sub
End Class
