Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

#Region " Leer parametros de decimales para el sur "
    ''' <summary>
    ''' Resets decSur to 0, then reads it from the sixth column (ordinal 5) of the first OpeMpr row
    ''' matching modClave and strClaveIns. A missing row or a null in that column leaves decSur at
    ''' 0. A failed query also leaves it at 0 and only shows the error text in a message box.
    ''' </summary>
    Private Sub Leer_decSur()
        decSur = 0.0#
        Try
            '--- Conexion con el archivo de parámetros ---------------------------------
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeMpr " & _
            " WHERE OpeMpr_Cve = " & PreparaStr(modClave) & _
            " AND OpeMpr_Ins = " & PreparaStr(strClaveIns)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            If darDoc.HasRows Then
                If darDoc.Read() Then
                    Try
                        decSur = darDoc.GetDecimal(5)
                    Catch ex As Exception
                        decSur = 0.0#
                    End Try
                End If

            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            ' The Finally block runs even when Open fails. The command and adapter are disposed
            ' and the reader is closed before the connection is closed and disposed.
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
#End Region

#Region " Leer folio "
    ''' <summary>
    ''' Computes the next folio number from the OpeFol row keyed "0001". It reads the Int32 at
    ''' ordinal 12, adds one and left-pads with zeros to six characters, so a stored 41 becomes
    ''' intFolio 42 and strFolio "000042". It overwrites the shared strClave, which
    ''' Calcular_InvFisicoInicial and the movement filters also read.
    ''' </summary>
    Private Sub Leer_Folio()
        strClave = "0001"
        Try
            cnnBDOpeFol.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFol.Open()
            strFol = "SELECT * FROM OpeFol WHERE OpeFol_Cve = " & PreparaStr(strClave)
            cmdFol = New SqlCommand(strFol, cnnBDOpeFol)
            dapFol.SelectCommand = New SqlCommand(strFol, cnnBDOpeFol)
            darFol = cmdFol.ExecuteReader()

            If darFol.HasRows Then
                If darFol.Read() Then
                    Try
                        intFolio = darFol.GetInt32(12)
                    Catch ex As Exception
                        ' A null in the counter column restarts numbering, so intFolio becomes 1
                        ' and strFolio "000001". When no row exists, intFolio and strFolio keep
                        ' their previous values.
                        intFolio = 0
                    End Try
                    intFolio += 1
                    strFolio = intFolio.ToString
                    ' With seven or more digits the repeat count is negative and StrDup throws.
                    ' The outer handler then shows the message, and strFolio stays as the unpadded
                    ' number set on the previous line.
                    strFolio = StrDup(6 - Len(strFolio), "0") & strFolio
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdFol IsNot Nothing Then cmdFol.Dispose()
            dapFol.Dispose()
            If darFol IsNot Nothing Then darFol.Close()
            cnnBDOpeFol.Close()
            cnnBDOpeFol.Dispose()
        End Try
    End Sub
#End Region

#Region " Verifica conexión a contabilidad "
    ''' <summary>
    ''' Sets staCnx to "1" or "0" and updates the status label and tooltip. Any non-empty string
    ''' returned by PruebaConexion_BDCnt counts as no connection.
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

        ' This second check runs after the connection test and can override it. A "0" at position
        ' 10 of modVecFac forces the interface off even when the test succeeded. Mid is 1-based
        ' and returns an empty string when modVecFac is shorter than 10 characters, so a short
        ' string never triggers the override.
        If Mid(modVecFac, 10, 1) = "0" Then
            lblMsgBD.ForeColor = Color.Red
            lblMsgBD.Text = "Interfase a Contabilidad Inactivada. m " & modstrBDCnt & " sin conexión."
            ToolTip1.SetToolTip(lblMsgBD, "Interfase a Contabilidad Inactivada." & Chr(13) & "La conexión a la Base de Datos está " & Chr(13) & "inactivada en forma manual." & Chr(13) & "Opción en parámetros.")
            staCnx = "0"
        End If

        ' The final state is copied to modStaCnx, so code outside this form sees the combined
        ' result of both checks.
        modStaCnx = staCnx

    End Sub
#End Region

#Region " Leer Parámetros de Usuario "
    ''' <summary>
    ''' Loads modVecAud from the third column (ordinal 2) of the CntPrm row keyed by strClaveCnt.
    ''' bolExisteRegistro becomes True only when that string is read. A null there shows an error
    ''' and leaves the flag False even though a row exists.
    ''' </summary>
    Private Sub Leer_ParametrosCnt()
        Try
            bolExisteRegistro = False
            '--- Conexion con el archivo de parámetros ---------------------------------
            cnnBDCnt.ConnectionString = modstrcnnBDCnt
            cnnBDCnt.Open()
            strPrm = "SELECT * FROM CntPrm WHERE CntPrm_Cve = " & PreparaStr(strClaveCnt)
            cmdCnt = New SqlCommand(strPrm, cnnBDCnt)
            dapCnt.SelectCommand = New SqlCommand(strPrm, cnnBDCnt)
            darCnt = cmdCnt.ExecuteReader()
            If darCnt.HasRows Then
                If darCnt.Read() Then
                    Try
                        modVecAud = darCnt.GetString(2)
                        bolExisteRegistro = True
                    Catch ex As Exception
                        MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Status", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdCnt IsNot Nothing Then cmdCnt.Dispose()
            dapCnt.Dispose()
            If darCnt IsNot Nothing Then darCnt.Close()
            cnnBDCnt.Close()
            cnnBDCnt.Dispose()
        End Try
    End Sub
#End Region

#Region " Leer Serie "
    ''' <summary>
    ''' Reads strNumPed (ordinal 5) and strFecPed (ordinal 6) from the PolSerie row for
    ''' modClaveSerie. These are the same fields Leer_Pedimento fills, so whichever routine runs
    ''' last decides their values. bolExisteSerie is True whenever a row was read, even if both
    ''' columns fell back. Without a row, both fields keep their earlier values.
    ''' </summary>
    Private Sub Leer_Serie()
        Try
            bolExisteSerie = False
            '--- Conexion con el archivo de parámetros ---------------------------------
            cnnBDPolSerie.ConnectionString = modstrcnnBDPol
            cnnBDPolSerie.Open()
            strSerie = "SELECT * FROM PolSerie WHERE PolSerie_Cve = " & PreparaStr(modClaveSerie)
            cmdSerie = New SqlCommand(strSerie, cnnBDPolSerie)
            dapSerie.SelectCommand = New SqlCommand(strSerie, cnnBDPolSerie)
            darSerie = cmdSerie.ExecuteReader()
            If darSerie.HasRows Then
                If darSerie.Read() Then
                    Try
                        strNumPed = darSerie.GetString(5).Trim
                    Catch ex As Exception
                        strNumPed = ""
                    End Try
                    Try
                        strFecPed = darSerie.GetDateTime(6).ToShortDateString
                    Catch ex As Exception
                        ' A missing or null date falls back to today's short date here, whereas
                        ' Leer_Pedimento falls back to an empty string.
                        strFecPed = Today.Date.ToShortDateString
                    End Try
                    bolExisteSerie = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdSerie IsNot Nothing Then cmdSerie.Dispose()
            dapSerie.Dispose()
            If darSerie IsNot Nothing Then darSerie.Close()
            cnnBDPolSerie.Close()
            cnnBDPolSerie.Dispose()
        End Try
    End Sub
#End Region

#Region " Leer pedimentos "
    ''' <summary>
    ''' Fills strNumPed, strFecPed and strAduPed from the first three columns of the OpePed row for
    ''' modClavePedimento. Each value falls back to an empty string on its own. bolExistePed is True
    ''' whenever a row was read.
    ''' </summary>
    Private Sub Leer_Pedimento()
        Try
            bolExistePed = False
            '--- Conexion con el archivo de parámetros ---------------------------------
            cnnBDOpePed.ConnectionString = modstrcnnBDOpe
            cnnBDOpePed.Open()
            strPed = "SELECT * FROM OpePed WHERE OpePed_Ped = " & PreparaStr(modClavePedimento)
            cmdPed = New SqlCommand(strPed, cnnBDOpePed)
            dapPed.SelectCommand = New SqlCommand(strPed, cnnBDOpePed)
            darPed = cmdPed.ExecuteReader()
            If darPed.HasRows Then
                If darPed.Read() Then
                    Try
                        strNumPed = darPed.GetString(0).Trim
                    Catch ex As Exception
                        strNumPed = ""
                    End Try
                    Try
                        strFecPed = darPed.GetDateTime(1).ToShortDateString
                    Catch ex As Exception
                        strFecPed = ""
                    End Try
                    Try
                        strAduPed = darPed.GetString(2).Trim
                    Catch ex As Exception
                        strAduPed = ""
                    End Try
                    bolExistePed = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdPed IsNot Nothing Then cmdPed.Dispose()
            dapPed.Dispose()
            If darPed IsNot Nothing Then darPed.Close()
            cnnBDOpePed.Close()
            cnnBDOpePed.Dispose()
        End Try
    End Sub
#End Region

#Region " Exhibe Existencia "
    ''' <summary>
    ''' Shows the on-hand quantity of the entered item as initial physical count plus entries minus
    ''' exits. For example, Ini 10, entries 5 and exits 3 give 12, shown as "12.0000". The item key
    ''' is the type code followed by the item code.
    ''' </summary>
    Private Sub Exhibe_Existencia()
        strClaveIns = txtTipIns.Text & txtIns.Text
        strFilIns = "(aIns = " & PreparaStr(strClaveIns) & ")"
        ' The query selects movements for the item in every warehouse, ordered by date, number and
        ' invoice. The warehouse restriction is applied later, in memory, by the filters used with
        ' Compute. The closing parenthesis of strFilIns lets ORDER BY follow it without a space.
        strMov = "SELECT * FROM vwMov " & _
                "WHERE " & strFilIns & "ORDER BY aFec, aNum, aFac"
        Leer_Mov()
        ' strClave must be set before the next two calls, because the inventory lookup and both
        ' movement filters read strClave rather than strClaveIns.
        strClave = strClaveIns
        Calcular_InvFisicoInicial()
        Calcular_EntradasSalidas()
        decIni = decCanInvFisicoInicial
        decExi = decIni + decEnt - decSal
        lblExi.Text = Format(decExi, "##0.0000")
    End Sub
#End Region

#Region " Leer el archivo de movimientos "   'Mismo renglon
    ''' <summary>
    ''' Runs whatever query is in strMov, so the caller must set strMov first. The result is loaded
    ''' into a DataSet table named tblMov, and datMov points to that table so
    ''' Calcular_EntradasSalidas can sum it. If Fill fails, datMov is not reassigned and keeps the
    ''' table from the previous call.
    ''' </summary>
    Private Sub Leer_Mov()
        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dasMov = New DataSet()
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub
#End Region

#Region " Calcular Inventario físico Inicial "
    ''' <summary>
    ''' Looks up the initial physical count in vwIfi2, where aCve is the warehouse code concatenated
    ''' with strClave. Warehouse "01" and item "A100", for example, give the key "01A100". The value
    ''' comes from the Ini column of the first returned row.
    ''' </summary>
    Private Sub Calcular_InvFisicoInicial()
        ' Creating the DataSet before the Try means the Finally block has an object to dispose
        ' even when Open fails.
        dasIni = New DataSet
        Try
            cnnBDOpeIni.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIni.Open()
            strIni = "SELECT * FROM vwIfi2 " & _
            "WHERE aCve = " & PreparaStr(txtAlm.Text & strClave)
            dapIni.SelectCommand = New SqlCommand(strIni, cnnBDOpeIni)
            dasIni = New DataSet()
            dapIni.Fill(dasIni, "tblIni")
            datIni = dasIni.Tables("tblIni")
            If Not dasIni Is Nothing Then
                davIni = New DataView
                davIni = dasIni.Tables("tblIni").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIni.Dispose()
            dasIni.Dispose()
            cnnBDOpeIni.Close()
            cnnBDOpeIni.Dispose()
        End Try
        ' With no rows, Rows(0) throws. A null Ini fails the conversion to Decimal. An empty
        ' DataSet left by a failed query has no tblIni table, so the lookup fails. In all three
        ' cases the initial quantity becomes 0.
        Try
            dr2 = dasIni.Tables("tblIni").Rows(0)
            decCanInvFisicoInicial = dr2("Ini")    ' parámetro de Cantidad inicial
        Catch ex As Exception
            decCanInvFisicoInicial = 0
        End Try
    End Sub
#End Region

#Region " Calcular entradas y salidas "   'Mismo renglon
    ''' <summary>
    ''' Sums aCan in datMov twice, once under the entry filter and once under the exit filter. Each
    ''' filter call rebuilds the shared strFiltro, so each filter must be built immediately before
    ''' its own Compute. When no row matches, SUM yields DBNull and the assignment throws, which
    ''' sets the total to 0.
    ''' </summary>
    Private Sub Calcular_EntradasSalidas()
        Filtro_Entrada()
        Try
            decEnt = datMov.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decEnt = 0.0#
        End Try
        Filtro_Salida()
        Try
            decSal = datMov.Compute("SUM(aCan)", strFiltro)
        Catch ex As Exception
            decSal = 0.0#
        End Try
    End Sub
#End Region

#Region " Filtro para entradas "   'Mismo renglon
    Private Sub Filtro_Entrada()
        strFilTip = "(aTip = " & PreparaStr("C") & " OR aTip = " & PreparaStr("E") & " OR aTip = " & PreparaStr("N") & " OR aTip = " & PreparaStr("R") & " OR aTip = " & PreparaStr("I") & " OR aTip = " & PreparaStr("G") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub
#End Region

#Region " Filtro para salidas "     'Mismo renglon
    Private Sub Filtro_Salida()
        ' Movement types F, S, D, T, V, M, K and P count as exits.
        strFilTip = "(aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("S") & " OR aTip = " & PreparaStr("D") & " OR aTip = " & PreparaStr("T") & " OR aTip = " & PreparaStr("V") & " OR aTip = " & PreparaStr("M") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("P") & ")"
        strFilAlm = "(aAlo = " & PreparaStr(txtAlm.Text) & ")"
        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
        Prepara_Filtro()
    End Sub
#End Region

#Region " Preparando filtro "     'Mismo renglon 
    ''' <summary>
    ''' Joins the item, type and warehouse conditions with AND in that order, skipping any part that
    ''' is empty. The result has the form "(aIns = …) AND (aTip = … OR …) AND (aAlo = …)". The
    ''' warehouse part is added only when txtAlm has text, so an empty warehouse box sums movements
    ''' across all warehouses.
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
#End Region

#Region "Manejo de permisos y carga de arreglo "     'Mismo renglon
    ''' <summary>
    ''' Fills slots 1 to 4 of ctrlMenu; slot 0 is not set. This must run before Autoriza_Opciones,
    ''' which indexes these slots.
    ''' </summary>
    Private Sub Carga_controles()
        '--- Carga el arreglo con las opciones ----------  
        ctrlMenu(1) = mnuAltIns
        ctrlMenu(2) = mnuAltAlm
        ctrlMenu(3) = mnuAltIva
        ctrlMenu(4) = mnuAltCli
    End Sub

    ''' <summary>
    ''' Maps each menu slot to a character position in modOpciones: slot 1 to 3, slot 2 to 5, slot 3
    ''' to 7 and slot 4 to 4. intJ and intAut are fields, and Autoriza_opcion reads them instead of
    ''' taking parameters. Values of intMaxOpc above 4 loop without matching any Case.
    ''' </summary>
    Private Sub Autoriza_Opciones()
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1 : intAut = 3
                    Autoriza_opcion()
                Case 2 : intAut = 5
                    Autoriza_opcion()
                Case 3 : intAut = 7
                    Autoriza_opcion()
                Case 4 : intAut = 4
                    Autoriza_opcion()
            End Select
        Next
    End Sub

    Private Sub Autoriza_opcion()     'Mismo renglon
        ' Only a "1" enables the option. Any other character, or a string too short to reach
        ' position intAut, disables it.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    Private Sub Autoriza_botones()
        ' Position 37 of modOpciones controls toolbar button index 4. The Buttons collection is
        ' zero-based, so this is the fifth button.
        If Mid(modOpciones, 37, 1) = "1" Then
            tbaPrincipal.Buttons.Item(4).Enabled = True
        Else
            tbaPrincipal.Buttons.Item(4).Enabled = False
        End If
    End Sub
#End Region

#Region " Leer Grupo "
    ''' <summary>
    ''' Sets bolExisteGpo to True only when OpeGpo has a row for modClaveGpo. No column values are
    ''' read.
    ''' </summary>
    Private Sub Leer_Grupo()
        Try
            bolExisteGpo = False
            '--- Conexion con el archivo de parámetros ---------------------------------
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = " & PreparaStr(modClaveGpo)
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpe)
            darGpo = cmdGpo.ExecuteReader()
            If darGpo.HasRows Then
                If darGpo.Read() Then
                    bolExisteGpo = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdGpo IsNot Nothing Then cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
#End Region

#Region " Exhibir Stock "
    ''' <summary>
    ''' Loads the vwStk rows for group modClaveGpo into datCdx3 and its default view davCdx3.
    ''' Nothing in this routine binds them to a control.
    ''' </summary>
    Private Sub Exhibe_Cdx3()
        Try
            cnnBDOpeCdx3.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdx3.Open()
            strCdx3 = "SELECT * FROM vwStk WHERE aGpo = " & PreparaStr(modClaveGpo)
            dapCdx3.SelectCommand = New SqlCommand(strCdx3, cnnBDOpeCdx3)
            dasCdx3 = New DataSet()
            dapCdx3.Fill(dasCdx3, "tblCdx3")
            datCdx3 = dasCdx3.Tables("tblCdx3")
            If Not dasCdx3 Is Nothing Then
                davCdx3 = New DataView
                davCdx3 = dasCdx3.Tables("tblCdx3").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            dapCdx3.Dispose()
            dasCdx3.Dispose()
            cnnBDOpeCdx3.Close()
            cnnBDOpeCdx3.Dispose()
        End Try

    End Sub
#End Region

#Region "Leer Insumo"
    ''' <summary>
    ''' Calls Tipo_de_Cambio first so that decTca is current before the unit price is read.
    ''' </summary>
    Private Sub Leer_Ins2()
        Tipo_de_Cambio()
        Try
            bolExisteIns = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpe)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpe)
            darIns = cmdIns.ExecuteReader()
            If darIns.HasRows Then
                If darIns.Read() Then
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
                        ' When radD is checked, the price at ordinal 4 is divided by the exchange
                        ' rate, so 200 at a decTca of 20 gives 10. A zero rate makes the decimal
                        ' division throw, and the handler sets the price to 0.
                        decUni = darIns.GetDecimal(4)
                        If radD.Checked = True Then
                            decUni = decUni / decTca
                        End If
                    Catch ex As Exception
                        decUni = 0
                    End Try
                    Try
                        strTiv = darIns.GetString(14).Trim
                    Catch ex As Exception
                        ' A null in the tax-type column defaults strTiv to "1".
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
#End Region

#Region " Registra en el grid3 "
    ''' <summary>
    ''' Writes the current item into davCdx. A new row is added when bolNuevoCdx is True; otherwise
    ''' the row at grdCdx.CurrentRowIndex is overwritten. The extension is quantity times price, and
    ''' the tax is that extension times decIvaIns over 100. For example, 3 × 10 = 30, and at 16 the
    ''' tax is 4.8.
    ''' </summary>
    Private Sub Registra_EnGrid3()
        Tipo_de_Cambio()
        decExt = decCan * decUni
        If bolNuevoCdx = True Then
            Try
                Dim drvCdx As DataRowView
                ' AddNew creates a pending row in the view, and EndEdit commits it to the
                ' underlying table.
                drvCdx = davCdx.AddNew
                drvCdx.BeginEdit()
                drvCdx("aIns") = strClaveIns.Trim
                drvCdx("aTxt") = strDes.Trim
                drvCdx("aCan") = decCan
                drvCdx("aUco") = strUni.Trim
                drvCdx("aUni") = decUni
                drvCdx("aExt") = decExt
                drvCdx("aTiv") = strTiv
                drvCdx("aIva") = decExt * decIvaIns / 100
                drvCdx.EndEdit()
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString())
            End Try
        Else
            Try
                davCdx.Item(grdCdx.CurrentRowIndex)("aIns") = strClaveIns.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aTxt") = strDes.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aCan") = decCan
                davCdx.Item(grdCdx.CurrentRowIndex)("aUco") = strUni.Trim
                davCdx.Item(grdCdx.CurrentRowIndex)("aUni") = decUni
                davCdx.Item(grdCdx.CurrentRowIndex)("aExt") = decExt
                davCdx.Item(grdCdx.CurrentRowIndex)("aTiv") = strTiv
                davCdx.Item(grdCdx.CurrentRowIndex)("aIva") = decExt * decIvaIns / 100
            Catch ex As Exception
                MessageBox.Show(ex.Message.ToString())
            End Try
        End If
        ' Totals are recalculated after either path. bolNuevoCdx is then reset to True, so the
        ' next registration adds a row unless the caller sets the flag to False first.
        Calcula_total()
        Calcula_TotalExt()
        bolNuevoCdx = True
    End Sub
#End Region

#Region "Parametros ProgressBar"
    ''' <summary>
    ''' Sets the progress bar to run from 0 to intMax in steps of 1, so intMax must be assigned
    ''' before this call.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region

End Class
