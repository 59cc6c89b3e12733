Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form

    Private Sub Leer_decSur()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        decSur = 0
        Try
            'Conexión con la base de datos.
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            ' The connection is disposed at the end of every call, so its connection string is
            ' assigned again here each time before Open rather than relying on state left by the
            ' previous Dispose.
            cnnBDOpeDoc.Open()

            'Instrucciones de lectura de registros.
            strDoc = "SELECT * FROM OpeMpr  WHERE OpeMpr_Cve = " & PreparaStr(modClave) & " AND OpeMpr_Ins = " & PreparaStr(strClaveIns)
            cmdDoc = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            ' Only the first matching row is read; any further rows for the same key and item are
            ' ignored.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        ' Takes the column at ordinal 5 as a Decimal; a NULL or a non-decimal
                        ' column type throws, and the inner handler turns that into zero without a
                        ' message.
                        decSur = darDoc.GetDecimal(5)
                    Catch eAbo As Exception
                        decSur = 0
                    End Try
                End If
            End If

        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            ' Runs on success and on failure alike, releasing the command, adapter, reader and
            ' connection so the shared fields can be reused by the next call.
            If Not cmdDoc Is Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If Not darDoc Is Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try

    End Sub

    Private Sub Leer_Folio()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****   Lee el folio actual de las ventas (presupuestos).
        '****************************************************************
        strClave = "0001"
        Try
            'Conexión con la base de datos.
            cnnBDOpeFol.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFol.Open()

            'Instrucciones de lectura de registros.
            strFol = "SELECT * FROM OpeFol WHERE OpeFol_Cve = " & PreparaStr(strClave)
            cmdFol = New SqlClient.SqlCommand(strFol, cnnBDOpeFol)
            dapFol.SelectCommand = New SqlClient.SqlCommand(strFol, cnnBDOpeFol)
            darFol = cmdFol.ExecuteReader()
            If darFol.HasRows Then
                If darFol.Read Then
                    Try
                        ' The column at ordinal 12 holds the last used number; if it is NULL or
                        ' not an Int32 the count restarts from zero.
                        intFolio = darFol.GetInt32(12)
                    Catch eAbo As Exception
                        intFolio = 0
                    End Try
                    ' The next number is one past the stored one: a stored 41 becomes 42 and then
                    ' "000042", and a NULL becomes 1 and "000001".
                    intFolio = intFolio + 1
                    strFolio = intFolio.ToString
                    ' Pads on the left to six characters. With seven or more digits StrDup gets a
                    ' negative count and raises, the outer handler shows the message, and strFolio
                    ' keeps the unpadded digits. With no matching row, intFolio and strFolio keep
                    ' their previous values.
                    strFolio = StrDup(6 - Len(strFolio), "0") & strFolio
                End If
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            If Not cmdFol Is Nothing Then cmdFol.Dispose()
            dapFol.Dispose()
            If Not darFol Is Nothing Then darFol.Close()
            cnnBDOpeFol.Close()
            cnnBDOpeFol.Dispose()
        End Try


    End Sub

    Private Sub Conexion_a_Contabilidad()
        '**************************************************************************
        '****   Prueba la conexión a la base de contabilidad.
        '**************************************************************************
        Dim mensaje As String
        ' An empty return is treated as a working connection and any other text as a failure; only
        ' the result is used here, not the message.
        mensaje = PruebaConexion_BDCnt("", "", "")
        If mensaje <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "Sin conexión a la Base de Datos.")
            staCnx = "0"
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & vbCr & "Con conexión a la Base de Datos.")
            staCnx = "1"
        End If
        ' Checked after the connection test so that a "0" in the tenth character of modVecFac
        ' switches the interface off even when the test succeeded; the extra "m" in the label text
        ' separates this case from a failed test.
        If Mid(modVecFac, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & vbCr & "La conexión a la Base de Datos está " & vbCr & "inactivada en forma manual." & vbCr & "Opción en parámetros.")
            staCnx = "0"
        End If
        ' The final state, after the manual switch, is copied to the module-level field that other
        ' code reads.
        modStaCnx = staCnx
    End Sub

    Private Sub Leer_ParametrosCnt()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****   Parametros
        '****************************************************************
        Try
            ' Cleared first so that it ends True only when the row was found and its column at
            ' ordinal 2 was read as a string.
            bolExisteRegistro = False

            'Conexión con la base de datos de forma dinámica.
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()

            'Instrucciones de lectura de registros.
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlClient.SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader()
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        ' A NULL in this column throws, so the row exists but bolExisteRegistro
                        ' stays False and modVecAud keeps its previous value, with the error shown
                        ' under the "Status" caption.
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch eAbo As Exception
                        MessageBox.Show(eAbo.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdCnt IsNot Nothing Then cmdCnt.Dispose()
            dapCnt.Dispose()
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try

    End Sub

    Private Sub Exhibe_Existencia()
        '****************************************************************************
        '****   Calcula la existencia sumando las entradas y restando las salidas.
        '****************************************************************************
        strClaveIns = txtTipIns.Text & txtIns.Text
        ' The item key is the type text joined to the item code, for example "A" and "100" give
        ' "A100".
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"
        ' The SQL filters only by item and orders by date and number; the warehouse filter is
        ' applied later in memory by Prepara_Filtro, so datMov holds the item's movements for
        ' every warehouse.
        strMov = "SELECT * FROM vwMov WHERE " & strFilIns & "ORDER BY aFec, aNum, aFac"

        Leer_Mov()

        ' strClave must hold the item key before the two calculations below, since
        ' Calcular_InvFisicoInicial and both filter builders read it.
        strClave = strClaveIns

        'Calcula el inventario físico inicial.
        Calcular_InvFisicoInicial()

        'Calcula entradas y salidas.
        Calcular_EntradasSalidas()

        decIni = decCanInvFisicoInicial
        ' Stock is the opening count plus entries minus exits; for example 10 + 5.5 - 3 gives
        ' 12.5, shown as "12.5000", and a deficit shows with a minus sign such as "-2.0000".
        decExi = decIni + decEnt - decSal
        lblExi.Text = Format(decExi, "##0.0000")
    End Sub

    ''' <summary>
    ''' Runs whatever query is in strMov, so callers must set that field first, and fills datMov and
    ''' davMov, which Calcular_EntradasSalidas reads after this returns.
    ''' </summary>
    Private Sub Leer_Mov()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        Try
            'Conexión con la base de datos de forma dinámica.
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()

            'Instrucciones de lectura de registros.
            dapMov.SelectCommand = New SqlClient.SqlCommand(strMov, cnnBDOpeMov)
            dasMov = New DataSet
            ' The DataSet is created just before the fill, so if the fill fails datMov is not
            ' reassigned and still refers to the table from an earlier call.
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub

    Private Sub Calcular_InvFisicoInicial()
        '****************************************************************
        '**** Lectura del inventario físico inicial.
        '****************************************************************
        dasIni = New DataSet
        Try
            'Conexión con la base de datos de forma dinámica.
            cnnBDOpeIni.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIni.Open()

            'Instrucciones de lectura de registros.
            strIni = "SELECT * FROM vwIfi2 WHERE aCve = " & PreparaStr(txtAlm.Text & strClave)
            dapIni.SelectCommand = New SqlClient.SqlCommand(strIni, cnnBDOpeIni)
            dasIni = New DataSet
            dapIni.Fill(dasIni, "tblIni")
            datIni = dasIni.Tables("tblIni")
            If Not dasIni Is Nothing Then
                davIni = New DataView
                davIni = dasIni.Tables("tblIni").DefaultView
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIni.Dispose()
            dasIni.Dispose()
            cnnBDOpeIni.Close()
            cnnBDOpeIni.Dispose()

        End Try

        ' A separate block so that the fallback applies to every case: no row (Rows(0) throws), a
        ' NULL "Ini" (conversion to Decimal throws) or a failed fill all give zero.
        Try
            dr2 = dasIni.Tables("tblIni").Rows(0)
            ' Only the first row's "Ini" is used; the Object is converted to Decimal implicitly on
            ' assignment.
            decCanInvFisicoInicial = dr2.Item("Ini")
        Catch eabo As Exception
            decCanInvFisicoInicial = 0
        End Try
    End Sub

    Private Sub Calcular_EntradasSalidas()
        '********************************************************************************
        '**** Solicita la columna de cantidad de los registros seleccionados.
        '********************************************************************************
        Filtro_Entrada()
        Try
            ' SUM over no matching rows returns DBNull, which cannot be assigned to a Decimal; the
            ' handler turns that and any filter error into zero.
            decEnt = datMov.Compute("SUM(aCan)", strFiltro)
        Catch eabo As Exception
            decEnt = 0
        End Try

        Filtro_Salida()
        Try
            ' Exits are summed the same way with the exit filter; the result is subtracted in
            ' Exhibe_Existencia.
            decSal = datMov.Compute("SUM(aCan)", strFiltro)
        Catch eabo As Exception
            decSal = 0
        End Try
    End Sub

    Private Sub Filtro_Entrada()
        '*********************************************************************************
        '**** Arma la sintaxis de filtros para la obtención de Entradas
        '**** desde los Movimientos mezclados.
        '*********************************************************************************
        strFilTip = "(aTip = " & PreparaStr("C") & " OR aTip = " & PreparaStr("E") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("R") & " OR aTip = " & PreparaStr("I") & " OR aTip = " & PreparaStr("G") & ")"
        ' Built even when the warehouse box is empty, but Prepara_Filtro only adds it when
        ' txtAlm.Text has text, so an empty box sums across all warehouses.
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub

    Private Sub Filtro_Salida()
        '*********************************************************************************
        '**** Arma la sintaxis de filtros para la obtención de Salidas
        '**** desde los Movimientos mezclados.
        '*********************************************************************************
        strFilTip = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("S") & " OR aTip = " & PreparaStr("D") & " OR aTip = " & PreparaStr("T") & " OR aTip = " & PreparaStr("V") & " OR aTip = " & PreparaStr("M") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("P") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub

    Private Sub Prepara_Filtro()
        '********************************************************************************
        '**** Arma la sintaxis con los filtros.
        '********************************************************************************
        strFiltro = ""

        ' Joins the pieces with AND in the order item, type, warehouse, skipping empty ones, for
        ' example "(aIns = ...) AND (aTip = ... OR ...) AND (aAlo = ...)".
        If strFilIns <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilIns
            Else
                strFiltro = strFiltro & " AND " & strFilIns
            End If
        End If
        If strFilTip <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilTip
            Else
                strFiltro = strFiltro & " AND " & strFilTip
            End If
        End If
        ' Tests the text box, not strFilAlm, so the warehouse condition depends on what the user
        ' has typed at the moment the filter is built.
        If txtAlm.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilAlm
            Else
                strFiltro = strFiltro & " AND " & strFilAlm
            End If
        End If
    End Sub

    Private Sub Carga_controles()
        '*******************************************
        '* Carga las opciones del menú.
        '*******************************************
        ctrlMenu(1) = mnuAltIns
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltCli
        ctrlMenu(4) = mnuAltIva
        ctrlMenu(5) = mnuAltAge
        ctrlMenu(6) = mnuConPed
        ctrlMenu(7) = mnuConSer


    End Sub

    Private Sub Autoriza_Opciones()
        '***************************************************************************
        '****   Habilita cada opción del menú de acuerdo con el vector de
        '****   los permisos del usuario.  
        '***************************************************************************
        '***** Rutinas y variables estándars 
        For intJ = 1 To intMaxOpc
            Select Case intJ
                ' Slot 1 uses permission position 2, slot 2 position 5, slot 3 position 3, slot 4
                ' position 7 and slot 5 position 4.
                Case 1
                    intAut = 2
                    Autoriza_opcion()
                Case 2
                    intAut = 5
                    Autoriza_opcion()
                Case 3
                    intAut = 3
                    Autoriza_opcion()
                Case 4
                    intAut = 7
                    Autoriza_opcion()
                Case 5
                    intAut = 4
                    Autoriza_opcion()
                Case 6
                    ' Slots 6 and 7 ignore the permission string and follow modCnxPol, so
                    ' Conexion_a_Pol must run first or the previous value is used.
                    If modCnxPol = "1" Then
                        ctrlMenu(6).Enabled = True
                    Else
                        ctrlMenu(6).Enabled = False
                    End If
                Case 7
                    If modCnxPol = "1" Then
                        ctrlMenu(7).Enabled = True
                    Else
                        ctrlMenu(7).Enabled = False
                    End If
            End Select
        Next
    End Sub

    Private Sub Autoriza_opcion()
        '*******************************************************************************
        '**** Habilita opción.
        '*******************************************************************************
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    Private Sub Autoriza_botones()
        '****************************************************
        '**** Habilitación de botones.
        '****************************************************
        If Mid(modOpciones, 37, 1) = "1" Then
            tbaPrincipal.Buttons(4).Enabled = True
        Else
            tbaPrincipal.Buttons(4).Enabled = False
        End If
    End Sub

    Private Sub Leer_Grupo()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        Try
            ' True only when a row with the group key exists; no column is read from it.
            bolExisteGpo = False

            'Conexión con la base de datos.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            'Instrucciones de lectura de registros.
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = " & PreparaStr(modClaveGpo)
            cmdGpo = New SqlClient.SqlCommand(strGpo, cnnBDOpe)
            dapGpo.SelectCommand = New SqlClient.SqlCommand(strGpo, cnnBDOpe)
            darGpo = cmdGpo.ExecuteReader()
            If darGpo.HasRows Then
                If darGpo.Read Then
                    bolExisteGpo = True
                End If
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            If cmdGpo IsNot Nothing Then cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Loads the rows of vwStk for the group in modClaveGpo into datCdx3 and its default view
    ''' davCdx3; on error the message is shown and both keep their previous contents.
    ''' </summary>
    Private Sub Exhibe_Cdx3()
        Try
            'Conexión con la base de datos.
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()

            'Instrucciones de lectura de registros.
            strCdx3 = "SELECT * FROM vwStk WHERE aGpo = " & PreparaStr(modClaveGpo)
            dapCdx3.SelectCommand = New SqlClient.SqlCommand(strCdx3, cnnBDOpeCdx3)
            dasCdx3 = New DataSet
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")
            If Not dasCdx3 Is Nothing Then
                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tblCdx3").DefaultView
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try
    End Sub

    Private Sub Leer_Ins2()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        Tipo_de_Cambio()
        Try
            bolExisteIns = False

            'Conexión con la base de datos.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            'Instrucciones de lectura de registros.
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlClient.SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        ' Column ordinals 1, 2, 4 and 14 supply description, unit, price and the
                        ' value for strTiv; each has its own fallback so one NULL column does not
                        ' stop the rest from loading.
                        strDes = darIns.GetString(1).Trim
                    Catch eAbo As Exception
                        strDes = ""
                    End Try
                    Try
                        strUni = darIns.GetString(2).Trim
                    Catch eAbo As Exception
                        strUni = ""
                    End Try
                    Try
                        decUni = darIns.GetDecimal(4)
                        ' With radD checked the price is divided by decTca, for example 200 / 20
                        ' gives 10; a zero decTca throws DivideByZeroException and the handler
                        ' sets the price to zero.
                        If radD.Checked = True Then
                            decUni = decUni / decTca
                        End If
                    Catch eAbo As Exception
                        decUni = 0
                    End Try
                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch eAbo As Exception
                        ' Falls back to "1" rather than empty when the column is NULL or
                        ' unreadable.
                        strTiv = "1"
                    End Try
                    bolExisteIns = True
                Else
                    ' When no row is found, description, quantity, unit and price are cleared, but
                    ' strTiv keeps its previous value and bolExisteIns stays False.
                    strDes = ""
                    decCan = 0
                    strUni = ""
                    decUni = 0
                End If
            Else
                strDes = ""
                decCan = 0
                strUni = ""
                decUni = 0
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            If cmdIns IsNot Nothing Then cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    Private Sub Registra_EnGrid3()
        '****************************************************************
        '**** Registra encabezado en DataView.
        '****************************************************************
        Tipo_de_Cambio()

        ' Line amount is quantity times price, for example 3 * 12.50 = 37.50; with decIvaIns at 16
        ' the tax below is 37.50 * 16 / 100 = 6.00.
        decExt = decCan * decUni

        ' bolNuevoCdx selects between appending a new row and overwriting the row under the grid's
        ' cursor.
        If bolNuevoCdx = True Then
            Try
                Dim drv As DataRowView
                ' AddNew gives a pending row; EndEdit below commits it to the underlying table,
                ' and without it the row is not added.
                drv = davCdx.AddNew
                drv.BeginEdit()
                drv("aIns") = strClaveIns.Trim
                drv("aTxt") = strDes.Trim
                drv("aCan") = decCan
                drv("aUco") = strUni.Trim
                drv("aUni") = decUni
                drv("aExt") = decExt
                drv("aTiv") = strTiv
                drv("aIva") = decExt * decIvaIns / 100
                drv.EndEdit()
            Catch eXep As Exception
                MessageBox.Show(eXep.Message.ToString)
            End Try

        Else
            'Actualiza encabezado 
            Try
                ' Writes through the view at the grid's current row index, so the grid must be
                ' bound to davCdx for the index to point at the same row.
                davCdx(grdCdx.CurrentRowIndex).Item("aIns") = strClaveIns.Trim
                davCdx(grdCdx.CurrentRowIndex).Item("aTxt") = strDes.Trim
                davCdx(grdCdx.CurrentRowIndex).Item("aCan") = decCan
                davCdx(grdCdx.CurrentRowIndex).Item("aUco") = strUni.Trim
                davCdx(grdCdx.CurrentRowIndex).Item("aUni") = decUni
                davCdx(grdCdx.CurrentRowIndex).Item("aExt") = decExt
                davCdx(grdCdx.CurrentRowIndex).Item("aTiv") = strTiv
                davCdx(grdCdx.CurrentRowIndex).Item("aIva") = decExt * decIvaIns / 100
            Catch eXep As Exception
                MessageBox.Show(eXep.Message.ToString)
            End Try

        End If

        ' Both totals are recalculated after either branch so they reflect the added or changed
        ' row.
        Calcula_total()
        Calcula_TotalExt()
        ' Set back to True so the next registration appends unless the caller clears the flag
        ' first to edit an existing row.
        bolNuevoCdx = True
    End Sub
    Private Sub Tool_Tip3()
        '*********************************************************************************
        '****  RadioButton
        '*********************************************************************************
        ToolTip3.SetToolTip(radCre, "Crédito." & vbCr & "Registra la Factura en Cuentas por Cobrar," & vbCr & "Si está activada la interfase.")
    End Sub

    Private Sub Leer_Serie()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        Try
            ' Set to True only after a matching row has been read.
            bolExisteSerie = False

            'Conexión con la base de datos.
            cnnBDPolSerie.ConnectionString = modstrcnnBDPol
            cnnBDPolSerie.Open()

            'Instrucciones de lectura de registros.
            strSerie = "SELECT * FROM PolSerie WHERE PolSerie_Cve = " & PreparaStr(modClaveSerie)
            cmdSerie = New SqlClient.SqlCommand(strSerie, cnnBDPolSerie)
            dapSerie.SelectCommand = New SqlClient.SqlCommand(strSerie, cnnBDPolSerie)
            darSerie = cmdSerie.ExecuteReader()
            If darSerie.HasRows Then
                If darSerie.Read Then
                    Try
                        ' Leer_Serie and Leer_Pedimento both write strNumPed and strFecPed, so
                        ' whichever runs last decides their values.
                        strNumPed = darSerie.GetString(5).Trim
                    Catch eAbo As Exception
                        strNumPed = ""
                    End Try
                    Try
                        strFecPed = darSerie.GetDateTime(6).ToShortDateString
                    Catch eAbo As Exception
                        ' A NULL or unreadable date falls back to today's short date here, while
                        ' Leer_Pedimento falls back to an empty string.
                        strFecPed = Today.Date.ToShortDateString
                    End Try
                    bolExisteSerie = True
                End If
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            If cmdSerie IsNot Nothing Then cmdSerie.Dispose()
            dapSerie.Dispose()
            If darSerie IsNot Nothing Then darSerie.Close()
            cnnBDPolSerie.Close()
            cnnBDPolSerie.Dispose()
        End Try
    End Sub

    Private Sub Leer_Pedimento()
        '****************************************************************
        '****   Lectura de registros desde la base de datos.
        '****************************************************************
        Try
            bolExistePed = False

            'Conexión con la base de datos.
            cnnBDOpePed.ConnectionString = modstrcnnBDOpe
            cnnBDOpePed.Open()

            'Instrucciones de lectura de registros.
            strPed = "SELECT * FROM OpePed WHERE OpePed_Ped = " & PreparaStr(modClavePedimento)
            cmdPed = New SqlClient.SqlCommand(strPed, cnnBDOpePed)
            dapPed.SelectCommand = New SqlClient.SqlCommand(strPed, cnnBDOpePed)
            darPed = cmdPed.ExecuteReader()
            If darPed.HasRows Then
                If darPed.Read Then
                    Try
                        ' Column ordinals 0, 1 and 2 supply the number, date and the value for
                        ' strAduPed; each falls back to an empty string.
                        strNumPed = darPed.GetString(0).Trim
                    Catch eAbo As Exception
                        strNumPed = ""
                    End Try
                    Try
                        strFecPed = darPed.GetDateTime(1).ToShortDateString
                    Catch eAbo As Exception
                        strFecPed = ""
                    End Try
                    Try
                        strAduPed = darPed.GetString(2).Trim
                    Catch eAbo As Exception
                        strAduPed = ""
                    End Try
                    bolExistePed = True
                End If
            End If
        Catch eXep As Exception
            MessageBox.Show(eXep.Message.ToString)
        Finally
            If cmdPed IsNot Nothing Then cmdPed.Dispose()
            dapPed.Dispose()
            If darPed IsNot Nothing Then darPed.Close()
            cnnBDOpePed.Close()
            cnnBDOpePed.Dispose()
        End Try
    End Sub

    Private Sub Conexion_a_Pol()
        '****************************************************************
        '****   Pruebe base de datos de "Polizas"
        '****************************************************************
        Dim mensaje As String
        ' modCnxPol becomes "1" only when the test returns an empty string; Autoriza_Opciones
        ' reads it for menu slots 6 and 7.
        mensaje = PruebaConexion_BDPol()
        If mensaje <> "" Then
            modCnxPol = "0"
        Else
            modCnxPol = "1"
        End If

    End Sub

    Public Function PruebaConexion_BDPol(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        '**** N.B.: Esta funcion se utiliza para cada vez que una forma que llama a otras formas 
        '****    o para saber si no ha perdido la conexion con el SQL Server 
        '****    Nótese la compatibilidada hacia atrass 
        '***********************************************************************************************
        If cnnBDPol.State <> ConnectionState.Open Then
            Try
                cnnBDPol.ConnectionString = modstrcnnBDPol
                ' Finally runs before either Return takes effect, so the connection is always
                ' closed and disposed after a test, whether Open succeeded or not.
                cnnBDPol.Open()
                Return ""
            Catch ex As Exception
                ' The exception text is the result, so callers treat any non-empty string as no
                ' connection.
                Return ex.Message
            Finally
                cnnBDPol.Close()
                cnnBDPol.Dispose()
            End Try
        Else
            Return ""
        End If
    End Function

    Private Sub chkSer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSer.CheckedChanged
        ' Keeps modSer as "1" or "0" in step with the check box each time its state changes.
        If chkSer.Checked Then modSer = "1" Else modSer = "0"
    End Sub

End Class
