' Looks up catalog rows (items, warehouses, VAT tables, clients, cities) in the operations
' database, fills form labels and shared fields from them, and computes the quote totals from the
' rows behind the grid. Each lookup sets a connection string, opens its connection, runs a
' parameterized SELECT *, reads the first row by column position with a separate Try and a blank
' or zero fallback for each column, then closes and disposes everything in Finally. Leer_Cli calls
' Leer_Ciudad on another connection. Leer_Costo_PorIva calls Leer_PorIva while its own reader is
' still open. Calcula_TotalExt spells out decTotTot, so it must run after Calcula_total.
Imports System.Data.SqlClient
Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

    Private Sub Leer_Ins()
        ' The item key is the type box followed by the code box, e.g. "A" + "001" gives "A001". It
        ' is kept in strClaveIns, which Leer_Costo_PorIva reads later.
        strClaveIns = txtTipIns.Text + txtIns.Text
        ' Refreshes decTca before the dollar conversion further down, so the division uses the
        ' rate now typed in txtTca.
        Tipo_de_Cambio()
        Try
            bolExisteIns = False
            ' The connection string is set again before every Open because the Finally block
            ' disposes this same connection object.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            ' ValorParametro turns a blank key into DBNull. Under default ANSI null handling, "=
            ' NULL" matches no row, so a blank key ends in the no-rows branch and clears the
            ' fields.
            cmdIns.Parameters.AddWithValue("@Cve", ValorParametro(strClaveIns))
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", ValorParametro(strClaveIns))
            ' The reader is read by column ordinal, so the column order of OpeIns matters: 1 is
            ' the description, 2 the unit, 14 the VAT table, and 19 to 21 the price lists.
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        ' A NULL or non-string column makes GetString throw. The catch blanks the
                        ' label so the other columns still load.
                        lblIns.Text = darIns.GetString(1).Trim
                    Catch ex As Exception
                        lblIns.Text = ""
                    End Try

                    Try
                        lblUni.Text = darIns.GetString(2).Trim
                    Catch ex As Exception
                        lblUni.Text = ""
                    End Try

                    txtUni.Enabled = True

                    Try
                        ' Price list positions 0, 1 and 2 map to columns 19, 20 and 21. Any other
                        ' index, such as -1 with nothing selected, matches no Case and leaves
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

                    ' Prices are stored in pesos. For a dollar quote they are divided by the rate,
                    ' e.g. 200 / 20 = 10.0000. Tipo_de_Cambio keeps decTca at 1 or more, so this
                    ' never divides by zero.
                    If radD.Checked Then
                        decUni = decUni / decTca
                    End If
                    txtUni.Text = Format(decUni, "#,##0.0000").ToString
                    ' Runs after txtUni was enabled above, so flag position 8 of modVecFac decides
                    ' whether the user may edit the unit price.
                    Autoriza_Unitario()

                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch ex As Exception
                        ' Falls back to VAT table "1" when column 14 is NULL or unreadable.
                        strTiv = "1"
                    End Try

                    ' Position 20 of the modVecFac flag string switches the stock display on.
                    ' Exhibe_Existencia runs while darIns is still open on cnnBDOpe.
                    If Mid(modVecFac, 20, 1) = "1" Then
                        Exhibe_Existencia()
                    End If
                    ' Set only after every field is filled. An exception anywhere above jumps to
                    ' the outer Catch and leaves bolExisteIns False.
                    bolExisteIns = True
                Else
                    ' A row that reports rows but fails to Read is treated like a missing item:
                    ' description, quantity, unit, stock and price are cleared.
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
            ' Cleanup runs whether or not the lookup succeeded. The reader is closed before the
            ' connection, and null checks cover a failure before the command or reader was
            ' created.
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Parses the rate typed in txtTca. Text that is not numeric gives 1. Any value below 1,
    ''' including 0 and negatives, is raised to 1, e.g. "0.5" becomes 1. This keeps the rate a valid
    ''' divisor for Leer_Ins.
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
    ''' Re-reads the item named by strClaveIns to get its cost (column 4) and its VAT table key
    ''' (column 14). It then has Leer_PorIva put that table's percentage into decPorIva, which
    ''' Calcula_total uses row by row.
    ''' </summary>
    Private Sub Leer_Costo_PorIva()
        Try
            ' Reset first, so a missing item, a failed read or an unreadable table key leaves a
            ' VAT rate of zero.
            decPorIva = 0
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            cmdIns.Parameters.AddWithValue("@Cve", ValorParametro(strClaveIns))
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand.Parameters.AddWithValue("@Cve", ValorParametro(strClaveIns))
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows = True Then
                If darIns.Read Then
                    Try
                        decCto = darIns.GetDecimal(4)
                    Catch ex As Exception
                        decCto = 0
                    End Try

                    Try
                        ' Not trimmed here as it is in Leer_Ins. ValorParametro trims the value
                        ' before it is sent.
                        strTabIva = darIns.GetString(14)
                        ' Leer_PorIva uses its own connection because darIns still holds cnnBDOpe
                        ' open at this point.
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
    ''' Finds the warehouse keyed in txtAlm and stores its description, account and name (columns 1
    ''' to 3) in lblAlm, strCtaAlm and strNomAlm.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            ' Cleared first, so any path that does not reach the end of a successful read reports
            ' the warehouse as missing.
            bolExisteAlm = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = @Clave"
            cmdAlm = New SqlCommand(strAlm, cnnBDOpe)
            cmdAlm.Parameters.AddWithValue("@Clave", ValorParametro(txtAlm.Text))
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpe)
            dapAlm.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(txtAlm.Text))
            darAlm = cmdAlm.ExecuteReader()
            If darAlm.HasRows = True Then
                If darAlm.Read Then
                    Try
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
    ''' Reads the VAT table keyed in txtTabIva. The percentage in column 1 goes into decPiv and
    ''' lblIva. Calcula_total applies decPiv to every row when chkIva is unchecked.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @Clave"
            cmdIva = New SqlCommand(strIva, cnnBDOpe)
            cmdIva.Parameters.AddWithValue("@Clave", ValorParametro(txtTabIva.Text))
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpe)
            dapIva.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(txtTabIva.Text))
            darIva = cmdIva.ExecuteReader()
            If darIva.HasRows = True Then
                If darIva.Read Then
                    Try
                        decPiv = darIva.GetDecimal(1)
                        ' Shown with four decimals, e.g. 16 becomes "16.0000".
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch ex As Exception
                        decPiv = 0
                        lblIva.Text = ""
                    End Try

                    ' Set even when the percentage could not be read. In that case decPiv is 0 and
                    ' the label is blank.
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
    ''' <summary>
    ''' Same query as Leer_Iva, but keyed by strTabIva and writing only decPorIva. It does not reset
    ''' decPorIva itself, so a missing table keeps whatever the caller set beforehand (zero from
    ''' Leer_Costo_PorIva).
    ''' </summary>
    Private Sub Leer_PorIva()
        Try
            ' A separate connection object, so this can run while the caller's reader keeps
            ' cnnBDOpe busy.
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()

            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = @Clave"
            cmdPorIva = New SqlCommand(strPorIva, cnnBDOpePorIva)
            cmdPorIva.Parameters.AddWithValue("@Clave", ValorParametro(strTabIva))
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnBDOpePorIva)
            dapPorIva.SelectCommand.Parameters.AddWithValue("@Clave", ValorParametro(strTabIva))
            darPorIva = cmdPorIva.ExecuteReader()
            If darPorIva.HasRows = True Then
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
    ''' Loads the client keyed in txtCli into labels and shared mod* and str* fields: tax ID, name,
    ''' address, city and state, postal code, phone, folio, CURP, two account and name pairs, and
    ''' zone. Columns are read by position.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            ' Cleared first, so only a fully read row marks the client as found.
            bolExisteCli = False
            cnnBDOpeCli.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCli.Open()

            strProveedores = "SELECT * FROM OpeCli WHERE OpeCli_Cve = @Cve"
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpeCli)
            cmdProveedores.Parameters.AddWithValue("@Cve", ValorParametro(txtCli.Text.ToString))
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpeCli)
            dapProveedores.SelectCommand.Parameters.AddWithValue("@Cve", ValorParametro(txtCli.Text.ToString))
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows = True Then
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
                    Try
                        lblDom.Text = darProveedores.GetString(3).Trim
                    Catch ex As Exception
                        lblDom.Text = ""
                    End Try
                    ' Copied from the label after its own Try, so a failed read gives an empty
                    ' modDom as well.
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
                    ' Must follow the assignment of strCiu, which is the key Leer_Ciudad reads. It
                    ' overwrites lblCiu with the city name and sets strEdo.
                    Leer_Ciudad()
                    ' City "X" and state "Y" give "X, Y". When the city is not found, both are
                    ' blank and the label becomes ", ", which modCiu copies.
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
                    Try
                        strNomCli = darProveedores.GetString(17).Trim
                    Catch ex As Exception
                        strNomCli = ""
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
                    ' Position 34 of modVecFac turns on the zone labels and the zone lookup. When
                    ' it is off, the zone code is still loaded into lblZon but stays hidden.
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
    ''' Looks up the city keyed by strCiu and returns its name in lblCiu and its state in strEdo. It
    ''' uses its own connection because Leer_Cli's reader is still open on cnnBDOpeCli.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            bolExisteCiu = False
            ' Blanked before the query, so a missing city, or one that fails, never leaves the
            ' previous client's city and state behind.
            lblCiu.Text = ""
            strEdo = ""
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = @Cve"
            cmdCiudades = New SqlCommand(strCiudades, cnnBDOpeCiu)
            cmdCiudades.Parameters.AddWithValue("@Cve", ValorParametro(strCiu))
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDOpeCiu)
            dapCiudades.SelectCommand.Parameters.AddWithValue("@Cve", ValorParametro(strCiu))
            darCiudades = cmdCiudades.ExecuteReader()
            If darCiudades.HasRows = True Then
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
    ''' Adds up subtotal and VAT over every row of davCdx. It moves the grid's current row to walk
    ''' the rows, then writes subtotal, VAT, total, balance and an optional dollar figure.
    ''' </summary>
    Private Sub Calcula_total()
        intReg = CInt(davCdx.Count.ToString)
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0
        decTotIva = 0
        ' The loop reads the current row and then moves to row intI (zero based). With 3 rows it
        ' reads row 0, moves to 1, reads 1, moves to 2, reads 2, and does not move past the end.
        ' With no rows the body never runs.
        For intI = 1 To intReg
            ' Overwrites the shared item key with each row's item so Leer_Costo_PorIva reads that
            ' row. After the loop, strClaveIns holds the last row's key.
            strClaveIns = CStr(davCdx(grdCdx.CurrentRowIndex).Item("aIns"))
            ' Line amount is quantity times unit price, e.g. 2 × 150.50 = 301.00.
            decTem = CDec(davCdx(grdCdx.CurrentRowIndex).Item("aCan")) * CDec(davCdx(grdCdx.CurrentRowIndex).Item("aUni"))
            decTotSub = decTotSub + decTem
            If chkIva.Checked = False Then
                ' When chkIva is unchecked, one table rate applies to all rows, e.g. 301.00 × 16 /
                ' 100 = 48.16.
                decTotIva = decTotIva + ((decTem * decPiv) / 100)
            Else
                'Leemos el % si utiliza otro iva
                Leer_Costo_PorIva()
                ' When chkIva is checked, each row uses its own item's VAT table. That costs two
                ' database lookups per row.
                decTotIva = decTotIva + ((decTem * decPorIva) / 100)
            End If
            If intI < intReg Then grdCdx.CurrentRowIndex = intI
        Next
        lblReg.Text = davCdx.Count.ToString
        ' With no rows, the total labels are reset to zero and the grid position is left alone.
        If davCdx.Count > 0 Then
            ' Subtotal and VAT are only formatted, not rounded. Only the total is rounded to
            ' cents, e.g. 301.00 + 48.16 = 349.16.
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            decTotTot = decTotSub + decTotIva
            decTotTot = Math.Round(decTotTot, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            ' The balance is the total less the quote's advance (read by Leer_Presupuesto).
            mDecSal = decTotTot - mdecAnt
            lblSal.Text = Format(mDecSal, "#,##0.00")
            ErrorProv.SetError(lblTot, "")
            ' Leaves the grid positioned on the last row.
            grdCdx.CurrentRowIndex = intReg - 1
            If chkDls.Checked = True Then
                lblDls.Visible = True
                ' Shown in dollars using the shared modTca, not the rate typed in txtTca.
                lblDls.Text = Format((decTotSub / modTca), "#,##0.00")
            Else
                lblDls.Text = ""
                lblDls.Visible = False
            End If
        Else
            ' With an empty grid the accumulators are still 0, so the labels show zeros and the
            ' balance is the negative of the advance.
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            decTotTot = 0
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            mDecSal = decTotTot - mdecAnt
            lblSal.Text = Format(mDecSal, "#,##0.00")
        End If
    End Sub
    ''' <summary>
    ''' Spells out decTotTot through claImpTxt, marking the currency as "P" or "D" from the pesos
    ''' radio button. It appends a currency suffix ending in a closing parenthesis and stores the
    ''' text in modImptxt and lblImporteTexto.
    ''' </summary>
    Private Sub Calcula_TotalExt()
        claImpTxt.Clase_DblImporte = CDbl(decTotTot)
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
    ''' Clears the item entry line and puts focus back on the item type box. Unlike
    ''' Inicializar_Insumo, it also blanks the stock label and sets focus.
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
        ' Whatever Autoriza_Unitario decided, the unit price box ends disabled here. Leer_Ins
        ' enables it again once an item is found.
        txtUni.Enabled = False
        btnLimpiar.Visible = False
        txtTipIns.Focus()
    End Sub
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
    ''' Toolbar buttons 8, 10 and 12 and the VAT box are switched together.
    ''' </summary>
    Private Sub ActivarInactivar_Grabar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(8).Enabled = bolValor
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = bolValor
        txtIva.Enabled = bolValor
    End Sub
    Private Sub ActivarInactivar_Campos(ByVal bolValor As Boolean)
        chkFac.Enabled = bolValor
        fraCC.Enabled = bolValor
        fraOrd.Enabled = bolValor
        txtTipIns.Enabled = bolValor
        txtIns.Enabled = bolValor
        dtpFec.Enabled = bolValor
    End Sub
    Private Sub Autoriza_Unitario()
        ' Only a "0" at position 8 locks the unit price. Any other character enables it, including
        ' the empty result Mid gives when the flag string is shorter than 8 characters.
        If Mid(modVecFac, 8, 1) = "0" Then
            txtUni.Enabled = False
        Else
            txtUni.Enabled = True
        End If
    End Sub
    Private Sub Rango_Fecha()

    End Sub
    ''' <summary>
    ''' Resets the form for a new quote. It clears the texts and disables controls, item entry and
    ''' item buttons. The save buttons are enabled only if davCdx still has rows once the text
    ''' reset, which also calls Carga_FormatoCdx, has run.
    ''' </summary>
    Private Sub Inicializar_Campos()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        ActivarInactivar_Campos(False)
        ActivarInactivar_Insumo(False)
        ActivarInactivar_BotonesInsumo(False)
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        chkFac.Checked = False
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblIva.Text = ""
        txtHoj.Text = ""
        txtOrd.Text = ""
        lblExi.Text = ""
        txtAge.Text = ""
        ' The rate box starts from the shared modTca with four decimals.
        txtTca.Text = Format(modTca, "##0.0000")
        Rango_Fecha()
    End Sub
    ''' <summary>
    ''' Blanks every header, client, total and accounting field and clears the error icons. It sets
    ''' the currency display from the radio buttons, reloads the grid format and flags the quote as
    ''' new through bolNuevoCdx.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        txtDesEsp.Text = ""
        txtDesLey.Text = ""
        dtpFecEnt.Value = Today.Date
        cmbHorEnt.SelectedIndex = 16
        strHorEnt = ""
        decAnt = 0
        chkFac.Checked = False
        lblAno.Text = ""
        txtFac.Text = ""
        txtFac.Enabled = False
        txtDsc.Text = ""
        decDsc = 0
        txtCli.Text = ""
        lblCli.Text = ""
        lblDom.Text = ""
        lblCiu.Text = ""
        lblPorIva.Text = ""
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblReg.Text = ""
        lblImporteTexto.Text = ""
        lblZon.Text = ""
        lblDescZon.Text = ""
        lblZn.Visible = False
        lblZon.Visible = False
        lblDescZon.Visible = False
        strCtaAlm = ""
        strCtaIva = ""
        strCtaCli = ""
        strNomAlm = ""
        strNomIva = ""
        strNomCli = ""
        strCtaCli2 = ""
        strNomCli2 = ""
        strCta = ""
        strNom = ""
        strRef = ""
        strCon = ""
        decDeb = 0
        decHab = 0
        ' The grid caption and colors follow whichever currency radio button is checked.
        If radP.Checked = True Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
        ErrorProv.SetError(txtAlm, "")
        ErrorProv.SetError(txtFac, "")
        ErrorProv.SetError(txtDsc, "")
        ErrorProv.SetError(txtCli, "")
        ErrorProv.SetError(txtIva, "")
        ErrorProv.SetError(txtTca, "")
        ErrorProv.SetError(txtUni, "")
        ErrorProv.SetError(lblTot, "")
        Carga_FormatoCdx()
        bolNuevoCdx = True
    End Sub

    Private Sub Inicializar_Totales()
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblImporteTexto.Text = ""
    End Sub
    ''' <summary>
    ''' Enables or disables the header controls together. txtFac is always disabled here, whatever
    ''' the flag; it stays off until other code enables it.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        txtTabIva.Enabled = bolValor
        txtTca.Enabled = bolValor
        chkIva.Enabled = bolValor
        fraMon.Enabled = bolValor
        txtFac.Enabled = False
        txtDsc.Enabled = bolValor
        txtCli.Enabled = bolValor
        dtpFec.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Only the two item key boxes follow the flag. Description, quantity, unit price and VAT are
    ''' always disabled until an item is read.
    ''' </summary>
    Private Sub ActivarInactivar_Insumo(ByVal bolValor As Boolean)
        txtTipIns.Enabled = bolValor
        txtIns.Enabled = bolValor
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        txtIva.Enabled = False
    End Sub
    Private Sub ActivarInactivar_BotonesInsumo(ByVal bolValor As Boolean)
        btnBorrar.Visible = bolValor
        btnGrabar.Visible = bolValor
    End Sub
    ''' <summary>
    ''' Loads the validation messages by index: 0 required, 1 quote mark, 2 digits only, 3 letters
    ''' only, 4 date, 5 bad option, 6 unknown city, 7 unknown VAT table.
    ''' </summary>
    Private Sub Msg_Error()
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub

    ''' <summary>
    ''' Dollar quotes are shown in green, in the currency label, the amount-in-words label and the
    ''' grid caption.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = System.Drawing.Color.Green
        lblImporteTexto.ForeColor = System.Drawing.Color.Green
        grdCdx.CaptionText = "Presupuesto  en  Dólares"
        grdCdx.CaptionBackColor = System.Drawing.Color.Green
    End Sub

    ''' <summary>
    ''' Peso quotes are shown in blue, in the same three places as the dollar display.
    ''' </summary>
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = System.Drawing.Color.Blue
        lblImporteTexto.ForeColor = System.Drawing.Color.Blue
        grdCdx.CaptionText = "Presupuesto  en  Pesos"
        grdCdx.CaptionBackColor = System.Drawing.Color.Blue
    End Sub
    ''' <summary>
    ''' Builds an SQL literal. Blank or whitespace input gives an unquoted NULL. Other input has
    ''' single quotes doubled and is wrapped, e.g. O'Neil becomes 'O''Neil'. Outer spaces are
    ''' trimmed after the quotes are doubled.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" + strValor.Trim + "'"
        End If
    End Function
    ''' <summary>
    ''' Value for an SqlParameter. Blank or whitespace input becomes DBNull.Value, and anything else
    ''' is trimmed, e.g. "  A001 " becomes "A001".
    ''' </summary>
    Private Function ValorParametro(ByVal strValor As String) As Object
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function

End Class
