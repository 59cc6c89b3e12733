' Supplies the form's database lookups for item, warehouse, tax rate, customer and city, and its
' routines for totals, the amount in words, date range and field resets. Each lookup sets a
' connection string, opens, reads one row by key with a data reader, fills labels and form-level
' fields, then disposes everything in Finally, so every call starts from a fresh open. Results
' pass between routines through shared fields such as strClaveIns, decTca, decPiv, decPorIva and
' strEdo. Nested lookups use separate connection objects, because a connection with an open reader
' cannot run a second command.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Public Class frmPre_Presupuesto2
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Loads the item keyed by type plus code into the entry fields, converting its price to
    ''' dollars when radD is checked; bolExisteIns tells the caller whether a row was read.
    ''' </summary>
    Private Sub Leer_Ins()
        strNomIns = ""
        ' The key is the two text boxes joined with no separator, so type "A" and code "001" look
        ' up "A001".
        strClaveIns = txtTipIns.Text + txtIns.Text
        ' Runs before the query so that decTca already holds a usable rate (at least 1) when the
        ' price is divided below.
        Tipo_de_Cambio()
        Try
            bolExisteIns = False
            ' The connection string is set again on every call because the Finally block of the
            ' previous call disposed this connection.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader()
            ' When the key is not found, the entry fields are blanked and bolExisteIns stays
            ' False.
            If Not darIns.HasRows Then
                lblIns.Text = ""
                txtCan.Text = ""
                lblExi.Text = ""
                lblUni.Text = ""
                txtUni.Text = ""
            Else
                If darIns.Read = True Then
                    Try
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
                    ' Enabled here unconditionally; Autoriza_Unitario, called after the price is
                    ' shown, may disable it again according to the flags string.
                    txtUni.Enabled = True
                    Try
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
                    Try
                        decUni = darIns.GetDecimal(23)
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    ' Example: a stored price of 200 with decTca 20 gives 10 when the dollar
                    ' option is selected.
                    If radD.Checked = True Then
                        decUni = decUni / decTca
                    End If
                    ' Four decimals with group separators, so 1234.5 is shown as "1,234.5000".
                    txtUni.Text = Format(decUni, "#,##0.0000").ToString
                    Autoriza_Unitario()
                    Try
                        ' When the column cannot be read as a string (for example it is null),
                        ' strTiv falls back to "1".
                        strTiv = darIns.GetString(14).Trim
                    Catch ex As Exception
                        strTiv = "1"
                    End Try
                    ' Mid is 1-based, so this tests the 20th character of modVecFac; only "1"
                    ' shows stock.
                    If Mid(modVecFac, 20, 1) = "1" Then
                        Exhibe_Existencia()
                    End If
                    ' Reached only after a row was read, so any exception raised earlier,
                    ' including one from Exhibe_Existencia, leaves it False.
                    bolExisteIns = True
                Else
                    lblIns.Text = ""
                    txtCan.Text = ""
                    lblUni.Text = ""
                    lblExi.Text = ""
                    txtUni.Text = ""
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Runs on every path, so cnnBDOpe is closed again before Leer_Almacen or Leer_Iva open
            ' it.
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()

            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
   
    ''' <summary>
    ''' Reads the exchange rate from txtTca. With Option Strict Off the text converts implicitly;
    ''' text that cannot convert gives 1.
    ''' </summary>
    Private Sub Tipo_de_Cambio()
        Try
            decTca = txtTca.Text
        Catch ex As Exception
            decTca = 1
        End Try
        ' Rates below 1, including 0 and negatives, are raised to 1, so "0.5" becomes 1 while
        ' "19.5" stays 19.5; this keeps the division in Leer_Ins from ever being by zero.
        If decTca < 1 Then
            decTca = 1
        End If
    End Sub

    ''' <summary>
    ''' Reads the cost and the tax key of the item in strClaveIns. The rate itself is fetched by
    ''' Leer_PorIva. If the key column cannot be read, the rate is 0. It uses a connection of its own,
    ''' because the group load calls it while cnnBDOpe is open for Leer_Ins2.
    ''' </summary>
    Private Sub Leer_Costo_PorIva()
        ' When no item row is found, decCto and decPorIva are not reset and keep the values from
        ' the previous call.
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            ' Shares cmdIns, dapIns and darIns with Leer_Ins, and its Finally disposes them, so it
            ' must not run while Leer_Ins is using them.
            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpeCdx3)
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpeCdx3)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        ' Column 4 holds the cost; if it cannot be read as a decimal, decCto
                        ' becomes 0.
                        decCto = darIns.GetDecimal(4)
                    Catch ex As Exception
                        decCto = 0
                    End Try
                    Try
                        strTabIva = darIns.GetString(14)
                        ' Runs while darIns is still open on cnnBDOpeCdx3, which is why
                        ' Leer_PorIva uses its own connection.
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

            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' If one of the name or account columns cannot be read, it is left empty.
    ''' bolExisteAlm is True only when a row was read.
    ''' </summary>
    Private Sub Leer_Almacen()
        Try
            bolExisteAlm = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The warehouse key is taken straight from txtAlm.Text.
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)
            cmdAlm = New SqlClient.SqlCommand(strAlm, cnnBDOpe)
            dapAlm.SelectCommand = New SqlClient.SqlCommand(strAlm, cnnBDOpe)
            darAlm = cmdAlm.ExecuteReader()
            ' When no row matches, lblAlm, strCtaAlm and strNomAlm are not cleared and keep their
            ' previous values.
            If darAlm.HasRows Then
                If darAlm.Read = True Then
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
    ''' Reads the rate for the key in txtTabIva into decPiv. Calcula_total applies this single rate
    ''' to every line when chkIva is unchecked.
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(txtTabIva.Text)
            cmdIva = New SqlClient.SqlCommand(strIva, cnnBDOpe)
            dapIva.SelectCommand = New SqlClient.SqlCommand(strIva, cnnBDOpe)
            darIva = cmdIva.ExecuteReader()
            ' A missing key leaves decPiv and lblIva holding their previous values.
            If darIva.HasRows Then
                If darIva.Read = True Then
                    Try
                        decPiv = darIva.GetDecimal(1)
                        ' A rate of 16 is shown as "16.0000".
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch ex As Exception
                        decPiv = 0
                        lblIva.Text = ""
                    End Try
                    ' Set whenever a row was read, even if the rate column failed and decPiv fell
                    ' back to 0.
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
    ''' Looks up the rate for strTabIva, which the caller must set first; decPorIva is zeroed before
    ''' the query, so a missing key yields 0.
    ''' </summary>
    Private Sub Leer_PorIva()
        Try
            decPorIva = 0
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)
            cmdPorIva = New SqlClient.SqlCommand(strPorIva, cnnBDOpePorIva)
            dapPorIva.SelectCommand = New SqlClient.SqlCommand(strPorIva, cnnBDOpePorIva)
            darPorIva = cmdPorIva.ExecuteReader()
            If darPorIva.HasRows Then
                If darPorIva.Read = True Then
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
    ''' Loads the customer keyed by txtCli into labels and module fields for address, tax id,
    ''' accounts and zone; bolExisteCli is True only when a row was read.
    ''' </summary>
    Private Sub Leer_Cli()
        Try
            strNomCli = ""
            bolExisteCli = False
            cnnBDOpeCli.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCli.Open()
            strProveedores = "SELECT * FROM OpeCli WHERE OpeCli_Cve = " & PreparaStr(txtCli.Text.ToString)
            cmdProveedores = New SqlClient.SqlCommand(strProveedores, cnnBDOpeCli)
            dapProveedores.SelectCommand = New SqlClient.SqlCommand(strProveedores, cnnBDOpeCli)
            ' The reader stays open while Leer_Ciudad runs, so the city lookup uses cnnBDOpeCiu
            ' rather than cnnBDOpeCli.
            darProveedores = cmdProveedores.ExecuteReader()

            If darProveedores.HasRows Then
                If darProveedores.Read = True Then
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
                    ' strNomCli takes the column-2 name here and is replaced by column 17 further
                    ' down when that column can be read.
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
                    ' strCiu must be assigned before this call. Leer_Ciudad blanks lblCiu and
                    ' strEdo before querying.
                    Leer_Ciudad()
                    ' Joins the city and state, for example city "X" and state "Y" give "X, Y";
                    ' when no city is found the label becomes ", ".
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
                    ' The 34th flag character shows the zone controls and loads the zone; when it
                    ' is not "1" these controls are left as they were.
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
    ''' Fills lblCiu and strEdo from the city keyed by strCiu; both are blanked first, so a missing
    ''' key leaves them empty.
    ''' </summary>
    Private Sub Leer_Ciudad()
        Try
            bolExisteCiu = False
            lblCiu.Text = ""
            strEdo = ""
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = " & PreparaStr(strCiu)
            cmdCiudades = New SqlClient.SqlCommand(strCiudades, cnnBDOpeCiu)
            dapCiudades.SelectCommand = New SqlClient.SqlCommand(strCiudades, cnnBDOpeCiu)
            darCiudades = cmdCiudades.ExecuteReader()

            If darCiudades.HasRows Then
                If darCiudades.Read = True Then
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
    ''' Recomputes the subtotal, tax and total from every row of davCdx and writes them to the total
    ''' labels.
    ''' </summary>
    Private Sub Calcula_total()
        ' The count is stored as text and converted back implicitly when it is used later to
        ' restore the grid row.
        intReg = davCdx.Count.ToString
        decTotSub = 0
        decTotIva = 0
        For intI = 0 To davCdx.Count - 1
            ' Each row is read through the grid's current row, so the grid selection moves across
            ' every line during the loop.
            grdCdx.CurrentRowIndex = intI
            ' Overwrites the shared strClaveIns, so after the loop it holds the last row's key.
            strClaveIns = davCdx(grdCdx.CurrentRowIndex)("aIns")
            ' Example: aCan 3 and aUni 10 give a line amount of 30.
            decTem = CDec(davCdx(grdCdx.CurrentRowIndex)("aCan")) * CDec(davCdx(grdCdx.CurrentRowIndex)("aUni"))
            decTotSub = decTotSub + decTem
            ' Unchecked applies the header rate decPiv to every line, so 30 at 16 adds 4.80;
            ' checked looks up each line's own rate.
            If chkIva.Checked = False Then
                decTotIva = decTotIva + (decTem * decPiv) / 100
            Else
                ' One item query and one rate query per line, using cnnBDOpeCdx3 and
                ' cnnBDOpePorIva, so cnnBDOpe is not touched.
                Leer_Costo_PorIva()
                decTotIva = decTotIva + (decTem * decPorIva) / 100
            End If
        Next intI
        lblReg.Text = davCdx.Count.ToString
        ' With no rows, the total labels are reset to zero and the grid position is left alone.
        If davCdx.Count > 0 Then
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            decTotTot = decTotSub + decTotIva
            ' Only the total is rounded; subtotal and tax are rounded only in their display
            ' format.
            decTotTot = Math.Round(decTotTot, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            ErrorProv.SetError(lblTot, "")
            ' Leaves the grid on the last row after the loop has moved it.
            grdCdx.CurrentRowIndex = intReg - 1
            If chkDls.Checked = True Then
                fraDls.Visible = True
                ' Example: a subtotal of 1,000 with modTca 20 shows 50.00; the dollar figure uses
                ' the subtotal only, without tax.
                lblDls.Text = Format(decTotSub / modTca, "#,##0.00")
            Else
                lblDls.Text = ""
                fraDls.Visible = False
            End If
        Else
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            txtIva.Text = Format(decTotIva, "#,##0.00").ToString
            decTotTot = 0
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
        End If
    End Sub
    ''' <summary>
    ''' Converts mdecTotX into words through claImpTxt and shows the result in lblImporteTexto.
    ''' </summary>
    Private Sub Calcular_ImpTxt()
        claImpTxt.Clase_StrImporte = ""
        ' The currency code passed in is always "D"; only the appended suffix depends on the
        ' currency radio buttons.
        claImpTxt.Clase_StrMoneda = "D"
        claImpTxt.Clase_DblImporte = mdecTotX
        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte
        ' The suffix is chosen by radP: checked gives " M.N.)", otherwise " DLLS)".
        If radP.Checked = True Then
            modImptxt = modImptxt & " M.N.)"
        Else
            modImptxt = modImptxt & " DLLS)"
        End If
        lblImporteTexto.Text = modImptxt
    End Sub
    ''' <summary>
    ''' Resets the item entry line for a new item. Unlike Inicializar_Insumo it also blanks lblExi
    ''' and moves focus to txtTipIns.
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
        txtUni.Text = ""
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        btnLimpiar.Visible = False
        ErrorProv.SetError(txtIns, "")
        ErrorProv.SetError(txtTipIns, "")
        txtTipIns.Focus()
    End Sub
    ''' <summary>
    ''' Same reset as Limpiar_Insumo but leaves lblExi and the focus unchanged.
    ''' </summary>
    Private Sub Inicializar_Insumo()
        txtTipIns.Enabled = True
        txtIns.Enabled = True
        txtTipIns.Text = ""
        txtIns.Text = ""
        lblIns.Text = ""
        txtCan.Text = ""
        lblUni.Text = ""
        txtUni.Text = ""
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        btnLimpiar.Visible = False
        ErrorProv.SetError(txtIns, "")
        ErrorProv.SetError(txtTipIns, "")
    End Sub
    ''' <summary>
    ''' Buttons 10 and 14 and the discount, advance, interest and month fields follow bolValor,
    ''' while buttons 8 and 12 and txtIva are disabled in either case.
    ''' </summary>
    Private Sub ActivarInactivar_Grabar(ByVal bolValor As Boolean)
        tbaPrincipal.Buttons(8).Enabled = False
        tbaPrincipal.Buttons(10).Enabled = bolValor
        tbaPrincipal.Buttons(12).Enabled = False
        tbaPrincipal.Buttons(14).Enabled = bolValor
        txtIva.Enabled = False 
        txtPorDsc.Enabled = bolValor
        txtPins.Enabled = bolValor

        txtPorAnt.Enabled = bolValor

        txtPorInt3.Enabled = bolValor
        txtPorInt12.Enabled = bolValor
        txtMes3.Enabled = bolValor
        txtMes12.Enabled = bolValor
    End Sub

    ''' <summary>
    ''' Mid is 1-based, so the 8th flag character decides whether the unit price can be edited; any
    ''' value other than "1" disables it.
    ''' </summary>
    Private Sub Autoriza_Unitario()
        If Mid(modVecFac, 8, 1) = "1" Then
            txtUni.Enabled = True
        Else
            txtUni.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Limits dtpFec to the operating month of modAno. In the current month the range ends today
    ''' and today is selected; otherwise it ends on day modDia and the 1st is selected.
    ''' </summary>
    Private Sub Rango_Fecha()
        ' The range is first widened to the whole year so the narrower limits below can be set
        ' without a MinDate above the old MaxDate, which the picker rejects.
        dtpFec.MinDate = New Date(modAno, 1, 1)
        dtpFec.MaxDate = New Date(modAno, 12, 31)
        ' Val compares both sides as numbers, so text values of the module fields still match the
        ' current year and month.
        If Val(modAno) = Val(Today.Year.ToString) Then
            If Val(Today.Month.ToString) = Val(modMesOpe) Then
                dtpFec.MinDate = New Date(modAno, modMesOpe, 1)
                dtpFec.MaxDate = Today.Date
                dtpFec.Text = Today.ToShortDateString
            Else
                dtpFec.MinDate = New Date(modAno, modMesOpe, 1)
                ' Example: modMesOpe 3 and modDia 31 allow the 1st to the 31st of month 3; modDia
                ' must exist in that month or the Date constructor throws.
                dtpFec.MaxDate = New Date(modAno, modMesOpe, modDia)
                dtpFec.Text = New Date(modAno, modMesOpe, 1).ToShortDateString
            End If
        Else
            dtpFec.MinDate = New Date(modAno, modMesOpe, 1)
            dtpFec.MaxDate = New Date(modAno, modMesOpe, modDia)
            dtpFec.Text = New Date(modAno, modMesOpe, 1).ToShortDateString
        End If

    End Sub
    ''' <summary>
    ''' Returns the header and entry fields to their defaults before a new document, then sets the
    ''' date range.
    ''' </summary>
    Private Sub Inicializar_Campos()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        ActivarInactivar_Insumo(False)
        ActivarInactivar_BotonesInsumo(False)
        ' Saving stays available when the grid already has lines.
        If davCdx.Count > 0 Then
            ActivarInactivar_Grabar(True)
        Else
            ActivarInactivar_Grabar(False)
        End If
        chkFac.Checked = True
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblIva.Text = ""
        txtHoj.Text = ""
        txtOrd.Text = ""
        lblExi.Text = ""
        txtAge.Text = ""
        ' The exchange rate box starts at modTca with four decimals, which Tipo_de_Cambio later
        ' reads back as decTca.
        txtTca.Text = Format(modTca, "##0.0000")

        ' Runs last so the picker range is based on the current modAno, modMesOpe and modDia.
        Rango_Fecha()

    End Sub

End Class
