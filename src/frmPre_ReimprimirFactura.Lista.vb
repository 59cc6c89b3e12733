' Lists the F and K documents of vwDoc in grdDoc, narrows that list with a RowFilter built from
' the name, invoice, type and date controls, and recomputes each listed document's subtotal and
' total from its vwMov lines. The key held in the shared field strClave chooses the single
' document that Leer_Factura loads into the header controls and that Leer_Cdx or Carga_RegsFactura
' load lines for. Leer_Factura leaves the IVA amount in decTotIva, which Calcula_total adds to the
' line sum. Exhibe_Docs must run before Carga_Subtotal and Procesa_grid, which work on davDoc, and
' Carga_controles must run before Autoriza_Opciones.
Partial Public Class frmPre_ReimprimirFactura

    Inherits System.Windows.Forms.Form



#Region "Dataview, dataadapter y dataset"

    'Dos bloques para leer grid de detalle en Importe

    'El objetivo es llenar el combo de pedimentos

#End Region

    'Declara strings para filtros más grandes
#Region "Paso 13 Dec. de fechas global @15-09-05@"
    'Declaración de nuevas fechas
#End Region

    'Para autorización de acciones de acuerdo al perfil
    '2010-11-09 Se utiliza para determinar cúantas opciones hay en el menú

#Region "Sección leer datos del curso"
    ''' <summary>
    ''' Reads the OpeDoc header whose key is strClave and copies its columns, by ordinal position,
    ''' into the form's controls. Each column sits in its own Try, so a NULL or mistyped value only
    ''' resets that control to a default (empty text, today's date, 1 or 0) instead of ending the
    ''' whole load. The reader and the connection are released in Finally even when the query fails.
    ''' </summary>
    Private Sub Leer_Factura()

        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            ' A blank strClave makes PreparaStr return NULL, and "= NULL" matches no row, so
            ' nothing is read and the controls keep their previous values.
            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " + PreparaStr(strClave)
            cmdDoc = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
            darDoc = cmdDoc.ExecuteReader()

            If darDoc.HasRows Then
                If darDoc.Read Then


                    Try
                        strTip = darDoc.GetString(2).Trim
                        ' Only the codes F and K are mapped; any other code blanks the combo's
                        ' text.
                        Select Case strTip
                            Case "F"
                                cmbTip.Text = "Factura"
                            Case "K"
                                cmbTip.Text = "Nota venta"
                            Case Else
                                cmbTip.Text = ""
                        End Select
                    Catch ex As Exception
                        cmbTip.Text = ""
                    End Try

                    Try
                        lblPrv.Text = darDoc.GetString(5) 'SÍ FUNCIONA
                    Catch ex As Exception
                        lblPrv.Text = ""
                    End Try

                    Try
                        txtPrv.Text = darDoc.GetString(3).Trim
                        ' Leer_Prv runs only when column 3 was read; if it throws, the catch
                        ' blanks txtPrv as well.
                        Leer_Prv()
                    Catch ex As Exception
                        txtPrv.Text = ""
                    End Try

                    Try
                        txtFac.Text = darDoc.GetString(4).Trim
                    Catch ex As Exception
                        txtFac.Text = ""
                    End Try

                    Try
                        txtAlm.Text = darDoc.GetString(6).Trim
                        ' Leer_Almacen likewise runs only after column 6 was read, and an
                        ' exception from it also blanks txtAlm.
                        Leer_Almacen()
                    Catch ex As Exception
                        txtAlm.Text = ""
                    End Try

                    Try

                        dtpFec.Text = darDoc.GetDateTime(8).ToShortDateString
                    Catch ex As Exception
                        dtpFec.Text = Today.ToShortDateString
                    End Try

                    Try
                        txtTca.Text = darDoc.GetDecimal(10)
                    Catch ex As Exception
                        txtTca.Text = "1"
                    End Try

                    ' The exchange rate is floored at 1, so the dollar division below never
                    ' divides by zero or by a fraction; a stored 0 or 0.5 is shown as 1.0000.
                    decTca = txtTca.Text
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    txtTca.Text = Format(decTca, "###0.0000")

                    Try
                        lblIva.Text = darDoc.GetDecimal(12)
                    Catch ex As Exception
                        lblIva.Text = "0"
                    End Try
                    lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")

                    ' fraMon is enabled only while the radios are set from column 14 and is left
                    ' disabled afterwards. Setting a radio raises its CheckedChanged handler,
                    ' which restyles the currency labels.
                    fraMon.Enabled = True

                    Try
                        strMon = darDoc.GetString(14)
                        ' Only the exact string "0" selects pesos. Any other value, including "0"
                        ' with padding since it is not trimmed, selects dollars, and a NULL falls
                        ' to pesos in the catch.
                        If strMon = "0" Then
                            radP.Checked = True

                        Else
                            radD.Checked = True
                        End If
                    Catch ex As Exception
                        radP.Checked = True
                    End Try


                    fraMon.Enabled = False

                    Try
                        txtIva.Text = darDoc.GetDecimal(13)
                    Catch ex As Exception
                        txtIva.Text = "0"
                    End Try

                    ' decTotIva keeps the IVA for Calcula_total. The radios are already set at
                    ' this point, so a dollar document has its stored amount divided by the rate:
                    ' 1,600.00 at 16.0000 becomes 100.00.
                    decTotIva = txtIva.Text

                    If radD.Checked Then
                        decTotIva = decTotIva / decTca
                    End If
                    txtIva.Text = Format(decTotIva, "#,##0.00")

                    Try
                        txtPed.Text = darDoc.GetString(15)
                    Catch ex As Exception
                        txtPed.Text = ""
                    End Try

                    Try
                        dtpFei.Text = darDoc.GetDateTime(16).ToShortDateString
                    Catch ex As Exception
                        dtpFei.Text = Today.ToShortDateString
                    End Try

                    Try
                        txtAdu.Text = darDoc.GetString(17)
                    Catch ex As Exception
                        txtAdu.Text = ""
                    End Try

                    Try
                        txtTabIva.Text = darDoc.GetString(18)
                    Catch ex As Exception
                        txtTabIva.Text = ""
                    End Try

                    Try
                        lblPol.Text = darDoc.GetString(19)
                    Catch ex As Exception
                        lblPol.Text = ""
                    End Try
                    ' The text read for column 19 is also kept in modClavePol, and it is empty
                    ' when the column could not be read.
                    modClavePol = lblPol.Text


                    chkIva.Enabled = False
                    ' bolExisteCiu is set only when a row was found and read.
                    bolExisteCiu = True

                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString) ' cnnBDOpe
        Finally
            ' cmdDoc and darDoc are checked for Nothing because the failure may come before they
            ' are created.
            If Not cmdDoc Is Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If Not darDoc Is Nothing Then darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the vwMov lines of document strClave into table tblcdxIns of a new dasCdxIns and shows
    ''' them in grdCdx. Convierte_a_Dolares later reads rows back from this table by index.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try

            'CONVIERTE IMPORTE EN TEXTO
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            'Importa claves para "elegir" moneda
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " + PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")

            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                ' The lookup with different capitalization still finds the table, because
                ' DataTableCollection falls back to a case-insensitive match when only one table
                ' fits.
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                grdCdx.DataSource = davCdxIns
                ' The first row is selected only when the grid already has a current row and the
                ' view has rows, so an empty result leaves nothing selected.
                If grdCdx.CurrentRowIndex <> -1 AndAlso davCdxIns.Count > 0 Then
                    grdCdx.Select(0)
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString) ' cnnBDOpeCdxIns
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()

        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Loads every document of type F or K from vwDoc into davDoc, binds it to grdDoc and shows the
    ''' row count. davDoc is the view that Ejecuta_Filtro filters and Carga_Subtotal rewrites.
    ''' </summary>
    Private Sub Exhibe_Docs()
        '@INICIO DE EXHIBICION DE TODAS LAS FACTURAS@
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()

            strDoc = "SELECT * FROM vwDoc WHERE aTip = " + PreparaStr("F") + " OR aTip = " + PreparaStr("K")
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)

            dasDoc = New DataSet
            dapDoc.Fill(dasDoc, "tabDoc")

            datDoc = dasDoc.Tables("tabDoc")

            If Not dasDoc Is Nothing Then
                davDoc = New DataView
                davDoc = dasDoc.Tables("tabDoc").DefaultView
                grdDoc.DataSource = davDoc
                If grdDoc.CurrentRowIndex <> -1 AndAlso davDoc.Count > 0 Then
                    grdDoc.Select(0)
                End If
            End If
            '@FIN DE EXHIBICION DE TODAS LAS FACTURAS@

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapDoc.Dispose()
            dasDoc.Dispose()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

        ' The view is new and carries no RowFilter yet, so this count covers every F and K
        ' document that was loaded.
        lblDoc.Text = davDoc.Count.ToString

    End Sub

    ''' <summary>
    ''' For each document listed in davDoc, sums aExt over its vwMov lines, writes the sum into aSub
    ''' and writes aSub + aIva into aTot. It does nothing when the view is empty. The shared
    ''' strClave is left holding the key of the last row processed.
    ''' </summary>
    Private Sub Carga_Subtotal()
        'Carga el subtotal de cada factura

        If davDoc.Count > 0 Then

            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            ' One progress step is taken per listed document.
            intMax = davDoc.Count

            Parametros_ProgressBar()

            ' One open connection serves every per-document SUM query. It is closed only after the
            ' loop. A list sorted by an amount would reorder as its rows are rewritten, so the sort
            ' is set aside for the loop and put back after it.
            Dim strOrden As String = davDoc.Sort
            davDoc.Sort = ""
            For intI = 0 To davDoc.Count - 1

                PBar1.PerformStep()

                Try

                    ' Rows are taken from the view, so only the listed documents are recalculated. The
                    ' subtotal and total are written into the in-memory table, not into the
                    ' database.
                    dr1 = davDoc(intI).Row

                    'Sumariza partidas en moneda corriente
                    Try
                        strClave = dr1("aCve")
                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " + PreparaStr(strClave)
                        cmdSum = New SqlClient.SqlCommand(strSum, cnnBDOpeCdxIns)
                        Try
                            ' SUM over no lines returns DBNull, which does not convert to Decimal,
                            ' so a document without lines gets 0 here; with aIva 16.00, aTot then
                            ' becomes 16.00.
                            decSub = cmdSum.ExecuteScalar
                        Catch ex As Exception
                            decSub = 0
                        End Try
                        dr1("aSub") = decSub
                        dr1("aTot") = decSub + dr1("aIva")

                    Catch ex As Exception
                        'Si la tabla no existe se salta la lectura
                    End Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try

            Next
            davDoc.Sort = strOrden
            grdDoc.Invalidate()  ' Mono's grid repaints here only the rows whose values it was told of.

            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
            PBar1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Reloads the lines of strClave into table tabCdxIns of a new dasCdxIns and points datCdxIns
    ''' and davCdxIns at it, without binding any grid. The connection is not opened here, because
    ''' Fill opens a closed connection and closes it again when done.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        Try
            'CAMBIO DE TABLA DE DETALLE POR MODIFICACION DE LA TABLA CLAVE-INSUMO
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " + PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)

            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")

            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reapplies the search filter and rebinds grdDoc only when rows remain, so an empty result
    ''' leaves the grid unbound. It then selects the first row and updates the count label.
    ''' </summary>
    Private Sub Procesa_grid()

        'Procesa filtros del grid de busqueda
        grdDoc.DataSource = Nothing  ' Mono's read-only DataGrid takes no more clicks once its view goes from no rows to some.
        Ejecuta_Filtro()
        If davDoc.Count > 0 Then grdDoc.DataSource = davDoc
        If grdDoc.CurrentRowIndex <> -1 AndAlso davDoc.Count > 0 Then
            grdDoc.CurrentRowIndex = 0
            grdDoc.Select(0)
        End If

        lblDoc.Text = davDoc.Count.ToString

    End Sub


#Region "Instrucciones para ejecutar el filtro de búsqueda"
    ''' <summary>
    ''' Builds a DataView RowFilter from the search controls and joins its terms with AND. The
    ''' invoice and date terms are always present, the name term only when a name is typed, and the
    ''' type term unless index 2 is chosen. Example: no name, invoice 12 and index 1 give (aFac LIKE
    ''' '12*') AND (aTip = 'K') AND (aFec &gt;= start AND aFec &lt;= end).
    ''' </summary>
    Private Sub Ejecuta_Filtro()
        'Ejecuta filtros     
        'Extrae filtro por tipo
        Select Case cmbTipo.SelectedIndex
            Case 0 'Facturas
                strTip = "F"
                lblTit.Text = "Factura"
            Case 1 'Notas
                strTip = "K"
                lblTit.Text = "Nota"
            Case Else
                strTip = ""
                lblTit.Text = ""
        End Select

        ' The trailing * turns both LIKE terms into prefix matches. An empty invoice box gives
        ' LIKE '*', which keeps every row that has an aFac value.
        strFilNombre = "(aNom LIKE " + PreparaStr(Escapa_Comodines(txtNombre.Text) + "*") + ")"
        strFilFac = "(aFac LIKE " + PreparaStr(txtFactura.Text + "*") + ")"
        strFilTipo = "(aTip = " + PreparaStr(strTip) + ")"

#Region "Paso 13 Limitación de fechas @15-09-05@"
        'Capturar fechas y convertir fecha en string formateada
        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' Both date bounds are inclusive.
        strFilFecha = "(aFec >= " + PreparaStr(dtpFechaIni.Value.ToShortDateString) + _
        " AND aFec <= " + PreparaStr(dtpFechaFin.Value.ToShortDateString) + ")"
#End Region

        strFiltro = ""
        If txtNombre.Text <> "" Then
            strFiltro = strFilNombre
        End If

        If strFiltro = "" Then
            strFiltro = strFilFac
        Else
            strFiltro = strFiltro + " AND " + strFilFac
        End If

        ' Index 2 leaves the type term out, so F and K rows both show. Any other index, including
        ' -1, adds the term, and for -1 the empty strTip makes PreparaStr return NULL.
        If cmbTipo.SelectedIndex <> 2 Then
            If strFiltro = "" Then
                strFiltro = strFilTipo
            Else
                strFiltro = strFiltro + " AND " + strFilTipo
            End If
        End If

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro + " AND " + strFilFecha
        End If

        davDoc.RowFilter = strFiltro
        ' The finished expression is also kept in modStrFiltro.
        modStrFiltro = strFiltro
    End Sub

    ''' <summary>
    ''' Bounds both date pickers to the earliest and latest OpeDoc_Fec and sets the search range to
    ''' span all documents. When a query fails, or the table is empty so MIN or MAX returns DBNull,
    ''' that bound falls back to today. Any other error is swallowed and the pickers keep their
    ''' previous range.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDOpeFec.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFec.Open()

            strFec = "SELECT MIN(OpeDoc_Fec) FROM OpeDoc"
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDOpeFec)
            Try
                datFecha1 = cmdFec.ExecuteScalar()
            Catch ex As Exception
                datFecha1 = Today
            End Try

            strFec = "SELECT MAX(OpeDoc_Fec) FROM OpeDoc"
            cmdFec = New SqlClient.SqlCommand(strFec, cnnBDOpeFec)
            Try
                datFecha2 = cmdFec.ExecuteScalar()
            Catch ex As Exception
                datFecha2 = Today
            End Try

            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2

            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString

        Catch ex As Exception

        Finally
            cnnBDOpeFec.Close()
            cnnBDOpeFec.Dispose()
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' A change of selection raises both radio handlers, one for the radio being cleared and one
    ''' for the radio being set. Each handler picks the display from its own Checked state, so both
    ''' settle on the same currency.
    ''' </summary>
    Private Sub radP_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radP.CheckedChanged
        'Carga datos en pesos
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If
    End Sub
    Private Sub radD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radD.CheckedChanged
        'Carga datos en dólares     
        If radD.Checked Then
            Exhibe_Dolares()
        Else
            Exhibe_Pesos()
        End If
    End Sub

    ''' <summary>
    ''' Only restyles the labels and the detail grid caption; no amount is converted here.
    ''' </summary>
    Private Sub Exhibe_Dolares()
        lblMon.Text = "Dólares"
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
        grdCdx.CaptionText = "Factura  en  Dólares"
        grdCdx.CaptionBackColor = Color.Green
    End Sub

    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
        grdCdx.CaptionText = "Factura  en  Pesos"
        grdCdx.CaptionBackColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Converts each line of table tblCdxIns in place: the unit price is divided by that line's own
    ''' aTca, floored at 1, and aExt is recomputed as aUni times aCan. For example, aUni 170, aTca
    ''' 17 and aCan 3 give aUni 10 and aExt 30. Rows are taken from the table by index, in table
    ''' order rather than view order, and a second call divides again.
    ''' </summary>
    Private Sub Convierte_a_Dolares()
        If davCdxIns.Count > 0 Then
            For intI = 0 To davCdxIns.Count - 1

                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    strClaveIns = dr1("aIns")
                    DecTipCam = dr1("aTca")
                    If DecTipCam < 1 Then
                        DecTipCam = 1
                    End If
                    dr1("aUni") = dr1("aUni") / DecTipCam
                    dr1("aExt") = dr1("aUni") * dr1("aCan")

                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next

        End If
    End Sub

    Private Sub Calcula_total()

        ' The count string is converted back to an integer loop bound; with no lines the loop is
        ' skipped and the subtotal stays 0.
        intReg = davCdxIns.Count.ToString
        grdCdx.CurrentRowIndex = 0
        decTotSub = 0

        For intI = 1 To intReg
            'Razón: Consideraba aTot que dependía de moneda pre-selección 
            strClaveIns = davCdxIns(grdCdx.CurrentRowIndex)("aIns")

            decTem = CDec(davCdxIns(grdCdx.CurrentRowIndex)("aCan")) * _
            CDec(davCdxIns(grdCdx.CurrentRowIndex)("aUni"))

            decTotSub = decTotSub + decTem
            If intI < intReg Then grdCdx.CurrentRowIndex = intI
        Next
        lblReg.Text = davCdxIns.Count.ToString

        If davCdxIns.Count > 0 Then
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString

            decTotTot = decTotSub + decTotIva
            decTotTot = Math.Round(decTotTot, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
            ' Leaves the grid on the last line.
            grdCdx.CurrentRowIndex = intReg - 1
        Else
            lblSub.Text = Format(decTotSub, "#,##0.00").ToString
            decTotTot = Math.Round(decTotSub + decTotIva, 2)
            lblTot.Text = Format(decTotTot, "#,##0.00").ToString
        End If

        'IMPORTE TOTAL EN TEXTO
        'Llamada a clase_ImporteAtexto para convertir el importe en texto
        claImpTxt.Clase_DblImporte = CDbl(decTotTot)
        ' The converter receives the rounded total and the currency code P or D taken from the
        ' radios. Its text is then closed with the currency suffix, which carries the closing
        ' parenthesis.
        claImpTxt.Clase_StrImporte = ""

        If radP.Checked Then
            claImpTxt.Clase_StrMoneda = "P"
        Else
            claImpTxt.Clase_StrMoneda = "D"
        End If

        claImpTxt.Clase_ConvierteImporteAtexto()
        modImptxt = claImpTxt.Clase_StrImporte
        If radP.Checked Then
            modImptxt = modImptxt + " M.N.)"
        Else
            modImptxt = modImptxt + " DLLS)"
        End If
        lblImporteTexto.Text = modImptxt

    End Sub

    ''' <summary>
    ''' Blanks the header and total controls and restyles the currency display from whichever radio
    ''' is checked. It then bounds the date pickers through Limite_Fechas and selects the first
    ''' search type.
    ''' </summary>
    Private Sub Inicializar_Campos()
        'Inicializar valores
        txtAlm.Text = ""
        lblAlm.Text = ""
        txtTabIva.Text = ""
        lblIva.Text = ""
        txtTca.Text = ""
        txtPed.Text = ""
        txtAdu.Text = ""
        txtFac.Text = ""
        txtPrv.Text = ""
        lblPrv.Text = ""
        lblDom.Text = ""
        lblCiu.Text = ""
        lblPorIva.Text = ""
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblReg.Text = ""
        dtpFec.Text = ""
        dtpFei.Text = ""

        'Monedas
        If radP.Checked Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If

        'Fechas
        Limite_Fechas()


        'Busca
        cmbTipo.SelectedIndex = 0


    End Sub

    ''' <summary>
    ''' Fills slots 0 to 7 of MsgErr with the validation messages, so MsgErr must hold at least
    ''' eight entries.
    ''' </summary>
    Private Sub Msg_Error()
        'Asigna mensajes de error para exhibir en caso de ser necesario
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
    ''' Turns a value into a SQL or RowFilter literal. Blank or whitespace-only input becomes the
    ''' bare word NULL; any other value has each single quote doubled and is trimmed and quoted, so
    ''' "O'Neil " becomes 'O''Neil'. A Nothing argument fails at Trim.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Prepara strings para búsquedas en SQL SERVER
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" + strValor.Trim + "'"
        End If
    End Function

    ''' <summary>
    ''' intMensaje 1 asks a Yes/No question and leaves the answer in Respuesta, 2 only shows a
    ''' notice, and any other value shows nothing.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", _
                "Aviso!", _
                MessageBoxButtons.YesNo, _
                MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    ''' <summary>
    ''' Slots 1 to 3 of ctrlMenu hold the menus that Autoriza_Opciones enables, and slot 0 stays
    ''' unused; this must run before that method.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIva
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltPrv
    End Sub

    ''' <summary>
    ''' For each menu slot from 1 to intMaxOpc, sets intAut to the profile position that governs it
    ''' (IVA 7, Almacen 5, Proveedor 4) and lets Autoriza_opcion apply it. Slots above 3 are
    ''' ignored.
    ''' </summary>
    Private Sub Autoriza_Opciones()

        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1 'MNU ALTA_IVA
                    intAut = 7
                    Autoriza_opcion()
                Case 2 'MNU_Almacen
                    'autorizado = Emp/IVa/Div/Prod/Prv/Alm/Op/Rep/Aut
                    intAut = 5
                    Autoriza_opcion()
                Case 3 'MNU_Proveedor
                    intAut = 4
                    Autoriza_opcion()
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Enables ctrlMenu(intJ) only when character intAut (1-based) of modOpciones is "1". For
    ''' example, "0001000" turns on the Proveedor menu and turns off the IVA and Almacen menus. A
    ''' string shorter than intAut disables the menu. It relies on intJ and intAut being set by the
    ''' caller.
    ''' </summary>
    Private Sub Autoriza_opcion()
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

#Region "Exhibición de Progress Bar"
    'Abre barra para que el usuario espere mientras se sincroniza
    Private Sub Parametros_ProgressBar()

        ' Sizes the bar to intMax steps of 1 from 0, so Carga_Subtotal's one PerformStep per
        ' document fills it exactly before hiding it.
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region

End Class
