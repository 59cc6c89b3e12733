Imports System.Data.SqlClient

Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks every row of the detail view davCdx and adds the row's quantity to the OpeMpr_Sur
    ''' value already stored for that item under modClave, then writes the sum back. For example, a
    ''' stored value of 3 and a row quantity of 2 write 5. A quantity that cannot be converted
    ''' counts as 0, so the stored value is written back unchanged.
    ''' </summary>
    Private Sub Actualizar_OrdenDeCompra()
        For intJ = 0 To davCdx.Count - 1
            ' strClaveIns and decCan are shared fields, not parameters; Leer_decSur and
            ' Actualiza_OC both read them, so they must be set before those calls.
            dr3 = davCdx(intJ).Row
            strClaveIns = CStr(dr3("aIns"))
            Try
                decCan = CDec(dr3("aCan"))
            Catch ex As Exception
                decCan = 0
            End Try
            ' Must run before the sum, because it resets decSur and loads the current stored value
            ' for this row's item.
            Leer_decSur()
            decCan = decSur + decCan
            Actualiza_OC()
        Next
    End Sub

    ''' <summary>
    ''' Builds an UPDATE from the shared fields decCan, modClave and strClaveIns and runs it through
    ''' Actualiza_datos. The statement is passed to Actualiza_datos in strDatos, which opens
    ''' cnnBDOpe itself.
    ''' </summary>
    Private Sub Actualiza_OC()
        Try
            strOc = "UPDATE OpeMpr SET " _
            & "OpeMpr_Sur = " & PreparaStr(CStr(decCan)) _
            & " WHERE " _
            & "OpeMpr_Cve = " & PreparaStr(modClave) _
            & " AND OpeMpr_Ins = " & PreparaStr(strClaveIns)
            ' The command placed on dapOc is never executed here; the statement actually runs
            ' through Actualiza_datos below.
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)
            strDatos = strOc
            Actualiza_datos()
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' dapOc is disposed whether the update succeeds or fails.
            dapOc.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Opens cnnBDOpeDoc, reads the first OpeMpr row for modClave and strClaveIns, and closes the
    ''' connection again. Because of this, the loop in Actualizar_OrdenDeCompra opens and closes one
    ''' connection per detail row.
    ''' </summary>
    Private Sub Leer_decSur()
        ' Resetting first means a missing row or a failed query yields 0 rather than the previous
        ' row's value.
        decSur = 0
        Try
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeMpr " _
            & " WHERE " _
            & "OpeMpr_Cve = " & PreparaStr(modClave) _
            & " AND OpeMpr_Ins = " & PreparaStr(strClaveIns)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            ' dapDoc only receives a select command; the value is read through the cmdDoc reader.
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader
            ' Only the first matching row is used; any duplicates are ignored.
            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        ' The column at ordinal 5 is read as a decimal. If it is NULL or of
                        ' another type, GetDecimal throws, and the catch turns that into 0.
                        decSur = darDoc.GetDecimal(5)
                    Catch ex As Exception
                        decSur = 0
                    End Try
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

    ''' <summary>
    ''' Reads the OpeFol row with key "0001", takes the integer at ordinal 12, adds 1 and left-pads
    ''' it to six digits. For example, a stored 41 becomes "000042". A NULL value gives "000001".
    ''' The incremented number is only read here; this method never writes it back. If no row is
    ''' found, strFolio keeps whatever it held before. A number of seven or more digits gives StrDup
    ''' a negative count, which raises and lands in the catch.
    ''' </summary>
    Private Sub Leer_Folio()
        ' strClave is shared with Exhibe_Existencia and Grabar_Doc, so this assignment changes
        ' what they see afterwards.
        strClave = "0001"
        Try
            cnnBDOpeFol.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFol.Open()
            strFol = "SELECT * FROM OpeFol" _
            & " WHERE OpeFol_Cve = " & PreparaStr(strClave)
            cmdFol = New SqlCommand(strFol, cnnBDOpeFol)
            dapFol.SelectCommand = New SqlCommand(strFol, cnnBDOpeFol)
            darFol = cmdFol.ExecuteReader
            If darFol.HasRows Then
                If darFol.Read Then
                    Try
                        intFolio = darFol.GetInt32(12)
                    Catch ex As Exception
                        intFolio = 0
                    End Try
                    intFolio = intFolio + 1
                    strFolio = intFolio.ToString
                    strFolio = StrDup(6 - Len(strFolio), "0") & strFolio
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdFol IsNot Nothing Then cmdFol.Dispose()
            dapFol.Dispose()
            If darFol IsNot Nothing Then darFol.Close()
            cnnBDOpeFol.Close()
            cnnBDOpeFol.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' A non-empty result from PruebaConexion_BDCnt means the test failed. The label, tooltip and
    ''' staCnx are set from that result, and the outcome is copied to modStaCnx.
    ''' </summary>
    Private Sub Conexion_a_Contabilidad()
        If PruebaConexion_BDCnt("", "", "") <> "" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada.  " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "Sin conexión a la Base de Datos.")
            staCnx = "0"
        Else
            lblMsgBD.ForeColor = Color.Blue
            lblMsgBD.Text = "Interfase a Contabilidad Activada.  " & modstrBDCnt & " con conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Activada." & Chr(13) & "Con conexión a la Base de Datos.")
            staCnx = "1"
        End If
        ' Runs after the connection test, so a "0" in the tenth character of modVecFac switches
        ' the interface off even when the test succeeded. The " m " in the label text marks this
        ' manual case.
        If Mid(modVecFac, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            staCnx = "0"
        End If
        modStaCnx = staCnx
    End Sub

    ''' <summary>
    ''' Reads the CntPrm row keyed by strClaveCnt and stores its string at ordinal 2 in modVecAud.
    ''' bolExisteRegistro becomes True only when that read succeeds. A NULL value makes GetString
    ''' throw, which shows a message and leaves modVecAud unchanged.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        Try
            bolExisteRegistro = False
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm " _
            & " WHERE " _
            & "CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader
            If darCnt.HasRows Then
                If darCnt.Read Then
                    Try
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch exc As Exception
                        MessageBox.Show(exc.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdCnt IsNot Nothing Then cmdCnt.Dispose()
            dapCnt.Dispose()
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Computes stock as the initial physical count plus entries minus exits, for the item built
    ''' from txtTipIns and txtIns in warehouse txtAlm. For example, 10 + 5 − 3 shows "12.0000".
    ''' Leer_Mov must fill datMov before Calcular_EntradasSalidas sums over it. strClave must be set
    ''' before the count and the filters are built.
    ''' </summary>
    Private Sub Exhibe_Existencia()
        strClaveIns = txtTipIns.Text & txtIns.Text
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"
        ' No space is needed before ORDER BY, because the filter ends with a closing parenthesis
        ' that separates the two in SQL.
        strMov = "SELECT * FROM vwMov" _
        & " WHERE " & strFilIns _
        & "ORDER BY aFec, aNum, aFac"
        Leer_Mov()
        strClave = strClaveIns
        Calcular_InvFisicoInicial()
        Calcular_EntradasSalidas()
        decIni = decCanInvFisicoInicial
        decExi = decIni + decEnt - decSal
        lblExi.Text = Format(decExi, "##0.0000")
    End Sub

    ''' <summary>
    ''' Runs the query the caller left in strMov into a new DataSet. It keeps the table in datMov
    ''' and davMov for later Compute calls. If Fill throws, datMov is not reassigned and still holds
    ''' the previous call's table.
    ''' </summary>
    Private Sub Leer_Mov()
        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dasMov = New DataSet()
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If dasMov IsNot Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Looks up vwIfi2 with the key formed by joining the warehouse code and strClave, and takes
    ''' column Ini from the first row.
    ''' </summary>
    Private Sub Calcular_InvFisicoInicial()
        dasIni = New DataSet
        Try
            cnnBDOpeIni.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIni.Open()
            strIni = "SELECT * FROM vwIfi2" _
            & " WHERE " _
            & "aCve = " & PreparaStr(txtAlm.Text & strClave)
            dapIni.SelectCommand = New SqlCommand(strIni, cnnBDOpeIni)
            dasIni = New DataSet()
            dapIni.Fill(dasIni, "tblIni")
            datIni = dasIni.Tables("tblIni")
            If dasIni IsNot Nothing Then
                davIni = New DataView
                davIni = dasIni.Tables("tblIni").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIni.Dispose()
            dasIni.Dispose()
            cnnBDOpeIni.Close()
            cnnBDOpeIni.Dispose()
        End Try
        ' This block runs even when the query failed. With no row, Rows(0) throws; with a NULL
        ' Ini, CDec throws. A missing table also throws. In each case the initial count becomes 0.
        Try
            dr2 = dasIni.Tables("tblIni").Rows(0)
            decCanInvFisicoInicial = CDec(dr2("Ini"))
        Catch exc As Exception
            decCanInvFisicoInicial = 0
        End Try
    End Sub


    ''' <summary>
    ''' Sums aCan over datMov, once with the entry filter and once with the exit filter. When no row
    ''' matches, Compute returns DBNull, assigning it throws, and the total becomes 0.
    ''' </summary>
    Private Sub Calcular_EntradasSalidas()
        Filtro_Entrada()
        Try
            decEnt = datMov.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decEnt = 0
        End Try
        Filtro_Salida()
        Try
            decSal = datMov.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decSal = 0
        End Try
    End Sub

    Private Sub Filtro_Entrada()
        strFilTip = "(aTip = " & PreparaStr("C") & " OR aTip = " & PreparaStr("E") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("R") & " OR aTip = " & PreparaStr("I") & " OR aTip = " & PreparaStr("G") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub

    ''' <summary>
    ''' Exit movement types are F, S, D, T, V, M, K and P; everything else about the filter matches
    ''' Filtro_Entrada.
    ''' </summary>
    Private Sub Filtro_Salida()
        strFilTip = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("S") & " OR aTip = " & PreparaStr("D") & " OR aTip = " & PreparaStr("T") & " OR aTip = " & PreparaStr("V") & " OR aTip = " & PreparaStr("M") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("P") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub

    ''' <summary>
    ''' Joins the non-empty parts with AND, in the order item, type, warehouse. The warehouse clause
    ''' is tested through txtAlm.Text rather than strFilAlm, because strFilAlm is never empty. An
    ''' empty warehouse box therefore drops the warehouse condition and sums across all warehouses.
    ''' </summary>
    Private Sub Prepara_Filtro()
        strFiltro = ""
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
        If txtAlm.Text <> "" Then
            If strFiltro = "" Then
                strFiltro = strFilAlm
            Else
                strFiltro = strFiltro & " AND " & strFilAlm
            End If
        End If
    End Sub

    ''' <summary>
    ''' Slots 1 to 7 of ctrlMenu line up with the intJ values in Autoriza_Opciones, so this must run
    ''' first.
    ''' </summary>
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIns
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltCli
        ctrlMenu(4) = mnuAltIva
        ctrlMenu(5) = mnuAltAge
        ctrlMenu(6) = mnuConPed
        ctrlMenu(7) = mnuConSer
    End Sub

    ''' <summary>
    ''' Positions 1 to 5 check characters 2, 5, 3, 7 and 4 of modOpciones through intAut. Positions
    ''' 6 and 7 are enabled only when modCnxPol is "1". Values of intJ above 7 match no case and
    ''' change nothing.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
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
                    If modCnxPol = "1" Then
                        ctrlMenu(intJ).Enabled = True
                    Else
                        ctrlMenu(intJ).Enabled = False
                    End If
                Case 7
                    If modCnxPol = "1" Then
                        ctrlMenu(intJ).Enabled = True
                    Else
                        ctrlMenu(intJ).Enabled = False
                    End If
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Reads the shared intAut and intJ, so it only makes sense when called from inside the
    ''' Autoriza_Opciones loop.
    ''' </summary>
    Private Sub Autoriza_opcion()
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    Private Sub Autoriza_botones()
        ' Character 37 of modOpciones controls toolbar button index 4, which is the fifth button.
        If Mid(modOpciones, 37, 1) = "1" Then
            tbaPrincipal.Buttons(4).Enabled = True
        Else
            tbaPrincipal.Buttons(4).Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Sets bolExisteGpo when an OpeGpo row exists for modClaveGpo. It closes and disposes
    ''' cnnBDOpe, the same connection that Actualiza_datos and Leer_Ins2 use.
    ''' </summary>
    Private Sub Leer_Grupo()
        Try
            bolExisteGpo = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strGpo = "SELECT * FROM OpeGpo" _
            & " WHERE " _
            & "OpeGpo_Clave = " & PreparaStr(modClaveGpo)
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpe)
            darGpo = cmdGpo.ExecuteReader
            If darGpo.HasRows Then
                If darGpo.Read Then
                    bolExisteGpo = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdGpo IsNot Nothing Then cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub


    ''' <summary>
    ''' Loads the vwStk rows for modClaveGpo into datCdx3 and davCdx3.
    ''' </summary>
    Private Sub Exhibe_Cdx3()
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            strCdx3 = "SELECT * FROM vwStk " _
            & "WHERE aGpo = " & PreparaStr(modClaveGpo)
            dapCdx3.SelectCommand = New SqlCommand(strCdx3, cnnBDOpeCdx3)
            dasCdx3 = New DataSet()
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")
            If dasCdx3 IsNot Nothing Then
                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tblCdx3").DefaultView
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads OpeIns through cnnBDOpe, which this method neither opens nor closes, so the caller
    ''' must supply an open connection. Column ordinals used are 1 (description), 2 (unit), 23
    ''' (price), 14 (VAT type) and 12 (group).
    ''' </summary>
    Private Sub Leer_Ins2()
        Tipo_de_Cambio()
        Try
            bolExisteIns = False
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        strDes = darIns.GetString(1).Trim
                    Catch ex As Exception
                        strDes = ""
                    End Try
                    Try
                        strUni = darIns.GetString(2).Trim
                    Catch ex As Exception
                        strUni = ""
                    End Try
                    Try
                        decUni = darIns.GetDecimal(23)
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch exc As Exception
                        ' A missing or NULL VAT type defaults to "1", not to an empty string like
                        ' the other fields.
                        strTiv = "1"
                    End Try
                    Try
                        strGpoIns = darIns.GetString(12).Trim
                    Catch exc As Exception
                        strGpoIns = ""
                    End Try
                    bolExisteIns = True
                Else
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
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            darIns.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Computes the extension as quantity times unit price, and VAT as extension times decIvaIns /
    ''' 100. For example, 3 × 12.50 = 37.50, and at 16 that gives 6.00 VAT. It then either adds a
    ''' row or overwrites the grid's current row, and recomputes totals and payments.
    ''' </summary>
    Private Sub Registra_EnGrid3()
        Tipo_de_Cambio()
        decExt = decCan * decUni
        If bolNuevoCdx = True Then
            Try
                Dim drvw As DataRowView = davCdx.AddNew
                drvw.BeginEdit()
                drvw("aIns") = strClaveIns.Trim
                drvw("aTxt") = strDes.Trim
                drvw("aCan") = decCan
                drvw("aUco") = strUni.Trim
                drvw("aUni") = decUni
                drvw("aExt") = decExt
                drvw("aTiv") = strTiv
                drvw("aIva") = decExt * decIvaIns / 100
                drvw.EndEdit()
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        Else
            Try
                ' Indexing davCdx by the grid's current row works because grdCdx is bound to
                ' davCdx.
                davCdx(grdCdx.CurrentRowIndex)("aIns") = strClaveIns.Trim
                davCdx(grdCdx.CurrentRowIndex)("aTxt") = strDes.Trim
                davCdx(grdCdx.CurrentRowIndex)("aCan") = decCan
                davCdx(grdCdx.CurrentRowIndex)("aUco") = strUni.Trim
                davCdx(grdCdx.CurrentRowIndex)("aUni") = decUni
                davCdx(grdCdx.CurrentRowIndex)("aExt") = decExt
                davCdx(grdCdx.CurrentRowIndex)("aTiv") = strTiv
                davCdx(grdCdx.CurrentRowIndex)("aIva") = decExt * decIvaIns / 100
            Catch exc As Exception
                MessageBox.Show(exc.Message.ToString)
            End Try
        End If
        Calcula_total()
        Calcular_Pagos()
        ' Resetting to True makes the next call add a new row unless a caller sets it False again
        ' before editing.
        bolNuevoCdx = True
    End Sub

    Private Sub Tool_Tip3()
        ToolTip3.SetToolTip(radCre, "Crédito." & Chr(13) & "Registra la Factura en Cuentas por Cobrar," & Chr(13) & "Si está activada la interfase.")
    End Sub

    ''' <summary>
    ''' Reads the PolSerie row for modClaveSerie from the separate modstrcnnBDPol database. The
    ''' string at ordinal 5 goes to strNumPed and the date at ordinal 6 to strFecPed, which defaults
    ''' to today.
    ''' </summary>
    Private Sub Leer_Serie()
        Try
            bolExisteSerie = False
            cnnBDPolSerie.ConnectionString = modstrcnnBDPol
            cnnBDPolSerie.Open()
            strSerie = "SELECT * FROM PolSerie" _
            & " WHERE " _
            & "PolSerie_Cve = " & PreparaStr(modClaveSerie)
            cmdSerie = New SqlCommand(strSerie, cnnBDPolSerie)
            dapSerie.SelectCommand = New SqlCommand(strSerie, cnnBDPolSerie)
            darSerie = cmdSerie.ExecuteReader
            If darSerie.HasRows Then
                If darSerie.Read Then
                    Try
                        strNumPed = darSerie.GetString(5).Trim
                    Catch exc As Exception
                        strNumPed = ""
                    End Try
                    Try
                        strFecPed = darSerie.GetDateTime(6).ToShortDateString
                    Catch exc As Exception
                        strFecPed = Today.Date.ToShortDateString
                    End Try
                    bolExisteSerie = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdSerie IsNot Nothing Then cmdSerie.Dispose()
            dapSerie.Dispose()
            If darSerie IsNot Nothing Then darSerie.Close()
            cnnBDPolSerie.Close()
            cnnBDPolSerie.Dispose()
        End Try
    End Sub

End Class
