' Loads, validates and partly saves a quote (presupuesto) on this form, using module-level
' connections, readers and fields that the methods share rather than pass as arguments. Loading
' reads the header row from OpePre into the controls and then the line rows from vwMpr into a
' DataSet. For a dollar quote the lines are converted before they reach the grid. The validators
' check warehouse, quote number, client or agent and the tax account in a fixed order, flag the
' first failure on ErrorProv and stop there. Actualizar_Presupuesto writes each line's accumulated
' supplied quantity back to OpeMpr one UPDATE at a time.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Text

Partial Public Class frmPre_ManModPresupuesto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Case 1 stores the Yes/No answer in Respuesta for the caller to test afterwards. Case 2 only
    ''' informs the user. Any other value of intMensaje shows nothing and leaves Respuesta as it
    ''' was.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    ''' <summary>
    ''' Returns an empty string when the connection opens or was already open, and the exception
    ''' text otherwise.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        If cnnBDCnt.State <> ConnectionState.Open Then ' Revisa el estado de la conexión
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open() 'Abre la conexión.
                PruebaConexion_BDCnt = ""
            Catch ex As Exception
                PruebaConexion_BDCnt = ex.Message 'Ex.Message es la propiedad que nos dice el error.
            Finally 'Haya o no error, siempre se ejecuta.
                ' The Finally block closes and disposes the connection even after a successful
                ' open, so a test never leaves it open; the result only reports whether opening
                ' worked.
                cnnBDCnt.Close() 'Se cierra la conexión, es buena programación para liberar recursos.
                cnnBDCnt.Dispose()
            End Try
        Else
            Return ""
        End If 'fin de prueba de intento de conexión
    End Function
    ''' <summary>
    ''' Checks run in a fixed order: warehouse, quote number, client, then tax account. Each failure
    ''' sets its own ErrorProv message and returns False at once, so later fields are not checked
    ''' until earlier ones pass.
    ''' </summary>
    Private Function ValidaCtaContab() As Boolean
        Leer_Almacen()
        If bolExisteAlm = True Then
            ErrorProv.SetError(txtAlm, "")
            ' Account checks apply only when modStaCnx is "1"; with any other value, an existing
            ' warehouse or client is enough.
            If modStaCnx = "1" Then
                If Len(strCtaAlm) <> 0 Then

                    ErrorProv.SetError(txtAlm, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtAlm, "El almacén no tiene asignada cuenta contable")
                    txtAlm.Focus()
                    Return False
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtAlm, "No existe el almacén")
            Return False
        End If
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de Presupuesto.")
            Return False
        Else
            ErrorProv.SetError(txtFac, "")
        End If
        Leer_Cli()
        If bolExisteCli = True Then
            ErrorProv.SetError(txtCli, "")
            If modStaCnx = "1" Then
                If Len(strCtaCli) <> 0 Then
                    ErrorProv.SetError(txtCli, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtCli, "El proveedor no tiene asignada cuenta contable")
                    txtCli.Focus()
                    Return False
                End If
                ' Dollar quotes (radD) also need the client's complementary account, strCtaCli2.
                If radD.Checked Then
                    If Len(strCtaCli2) <> 0 Then
                        ErrorProv.SetError(txtCli, "")
                    Else
                        Beep()
                        ErrorProv.SetError(txtCli, "El proveedor no tiene asignada cuenta contable complementaria")
                        txtCli.Focus()
                        Return False
                    End If
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtCli, "No existe el proveedor")
            Return False
        End If
        ' The tax-account check needs no control, so it reports through a message box instead of
        ' ErrorProv.
        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                MessageBox.Show("No hay asignada cuenta de iva", "Status",
        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Else

        End If
        Return True
    End Function
    Private Sub Leer_Agente()
        Try
            ' The flag is cleared before the query, so a failed connection or an empty result both
            ' read as "agent not found" to ValidaFactura.
            bolExisteAge = False
            cnnBDOpeAge.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAge.Open()
            strAge = "SELECT * FROM OpeAge WHERE OpeAge_Cve = " & PreparaStr(txtAge.Text)
            cmdAge = New SqlCommand(strAge, cnnBDOpeAge)
            dapAge.SelectCommand = New SqlCommand(strAge, cnnBDOpeAge)
            darAge = cmdAge.ExecuteReader()
            If darAge.HasRows Then
                If darAge.Read Then
                    bolExisteAge = True
                End If
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdAge IsNot Nothing Then cmdAge.Dispose()
            dapAge.Dispose()
            If darAge IsNot Nothing Then darAge.Close()
            cnnBDOpeAge.Close()
            cnnBDOpeAge.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Uses the same warehouse, number and tax checks as ValidaCtaContab, but checks no client. The
    ''' agent is optional: a blank txtAge clears its error and skips the lookup.
    ''' </summary>
    Private Function ValidaFactura() As Boolean
        If txtAge.Text <> "" Then
            Leer_Agente()
            If bolExisteAge = True Then
                ErrorProv.SetError(txtAge, "")
            Else
                Beep()
                ErrorProv.SetError(txtAge, "No existe el agente")
                Return False
            End If
        Else
            ErrorProv.SetError(txtAge, "")
        End If
        Leer_Almacen()
        If bolExisteAlm = True Then
            ErrorProv.SetError(txtAlm, "")
            If modStaCnx = "1" Then
                If Len(strCtaAlm) <> 0 Then

                    ErrorProv.SetError(txtAlm, "")
                Else
                    Beep()
                    ErrorProv.SetError(txtAlm, "El almacén no tiene asignada cuenta contable")
                    txtAlm.Focus()
                    Return False
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(txtAlm, "No existe el almacén")
            Return False
        End If
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de Presupuesto.")
            Return False
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                MessageBox.Show("No hay asignada cuenta de iva", "Status",
        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Else
        End If
        Return True
    End Function
    'METODOS
    Private Sub Genera_folioOpe()
        ' Runs the statement already held in strIncFolio and keeps its scalar result as intFolio.
        ' On any error, including a null result that CInt cannot convert, the message is shown and
        ' intFolio keeps its previous value.
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDOpe
            cnnBDCntfolio.Open()
            cmdFolio = New SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdFolio IsNot Nothing Then cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the quote under the whole key that the lookup left in modClave. The header is
    ''' read first because it sets radD, which decides whether the lines are converted. The lines
    ''' go on the grid after any conversion, and a dollar quote's rate comes back in txtTca. Totals are
    ''' computed last, after any conversion. Any exception here is swallowed without a message.
    ''' </summary>
    Private Sub Proceso_CargarPresupuesto()
        Try
            ' strClave is set from modClave first because Leer_Presupuesto and Leer_Cdx both build
            ' their queries from it.
            strClave = modClave
            Leer_Presupuesto()
            Leer_Cdx()
            If radD.Checked = True Then
                Convierte_a_Dolares(dasCdxIns.Tables("tblCdxIns"))
            End If
            Registra_Cdx()
            Calcula_total()
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Reads columns by ordinal position. Each field sits in its own Try, so a null or mistyped
    ''' column falls back to a default and the remaining fields still load.
    ''' </summary>
    Private Sub Leer_Presupuesto()
        Try
            ' bolExistePre turns True only after every field below has been read; a failed query
            ' or missing row leaves it False.
            bolExistePre = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strDoc = "SELECT * FROM OpePre WHERE OpePre_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpe)
            darDoc = cmdDoc.ExecuteReader()
            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        dtpFec.Text = darDoc.GetDateTime(3).ToShortDateString()
                    Catch ex As Exception
                        dtpFec.Text = Today.ToShortDateString
                    End Try
                    Try
                        txtCli.Text = darDoc.GetString(2).Trim
                        Leer_Cli()
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try
                    Try
                        lblIva.Text = CStr(darDoc.GetDecimal(5))
                    Catch ex As Exception
                        lblIva.Text = "0"
                    End Try
                    ' The tax rate is normalised to four decimals before it is stored in
                    ' decPorIva; for example 16 is shown as "16.0000".
                    lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")
                    decPorIva = CDec(lblIva.Text)
                    fraMon.Enabled = True
                    Try
                        strMon = darDoc.GetString(7)
                        ' A currency code of "0" means pesos (radP); any other value selects
                        ' dollars. This must run before the tax conversion below, which tests
                        ' radD.
                        If strMon = "0" Then
                            radP.Checked = True
                        Else
                            radD.Checked = True
                        End If
                    Catch ex As Exception
                        radP.Checked = True
                    End Try
                    Try
                        txtIva.Text = CStr(darDoc.GetDecimal(6))
                    Catch ex As Exception
                        txtIva.Text = "0"
                    End Try
                    decTotIva = CDec(txtIva.Text)
                    If radD.Checked Then
                        ' The stored tax is divided by the quote's own rate (column 4), taken as 1
                        ' when missing or below 1.
                        Try : decTca = darDoc.GetDecimal(4) : Catch ex As Exception : decTca = 1 : End Try
                        If decTca < 1 Then decTca = 1
                        decTotIva = decTotIva / decTca
                    End If
                    ' For example, a stored tax total of 160 at a rate of 20 is shown as 8.00.
                    txtIva.Text = Format(decTotIva, "#,##0.00")
                    Try
                        txtTabIva.Text = darDoc.GetString(8)
                    Catch ex As Exception
                        txtTabIva.Text = ""
                    End Try

                    Try
                        txtHoj.Text = darDoc.GetString(10).Trim
                    Catch ex As Exception
                        txtHoj.Text = ""
                    End Try
                    Try
                        txtOrd.Text = darDoc.GetString(11).Trim
                    Catch ex As Exception
                        txtOrd.Text = ""
                    End Try
                    Try
                        txtAge.Text = darDoc.GetString(12).Trim
                    Catch ex As Exception
                        txtAge.Text = ""
                    End Try
                    Try
                        strCc = darDoc.GetString(13)
                        If strCc = "0" Then
                            radCon.Checked = True
                        Else
                            radCre.Checked = True
                        End If
                    Catch ex As Exception
                        radCon.Checked = True
                    End Try
                    Try
                        ' If column 14 cannot be read, chkFac keeps whatever state it already had;
                        ' only strSfa is reset.
                        strSfa = darDoc.GetString(14)
                        If strSfa = "0" Then
                            chkFac.Checked = False
                        Else
                            chkFac.Checked = True
                        End If
                    Catch ex As Exception
                        strSfa = ""
                    End Try
                    Try
                        mDesEsp = darDoc.GetString(19).Trim
                    Catch ex As Exception
                        mDesEsp = ""
                    End Try
                    txtDesEsp.Text = mDesEsp
                    Try
                        mDesLey = darDoc.GetString(20).Trim
                    Catch ex As Exception
                        mDesLey = ""
                    End Try
                    txtDesLey.Text = mDesLey
                    Try
                        mFecEnt = darDoc.GetDateTime(21)
                    Catch ex As Exception
                        mFecEnt = Today.Date
                    End Try
                    dtpFecEnt.Value = mFecEnt
                    Try
                        mHorEnt = darDoc.GetString(22).Trim
                    Catch ex As Exception
                        mHorEnt = "08:00 a.m."
                    End Try
                    ' Entry time defaults to "08:00 a.m." when the column is null, and that text
                    ' is then selected in cmbHorEnt.
                    cmbHorEnt.SelectedItem = mHorEnt
                    Try
                        mdecAnt = darDoc.GetDecimal(23)
                    Catch ex As Exception
                        mdecAnt = 0
                    End Try
                    txtAnt.Text = Format(mdecAnt, "#,##0.00")
                    bolExistePre = True
                End If
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Runs the same query as Leer_Cdx but also binds the view to grdCdx; Leer_Cdx leaves the grid
    ''' unbound so that Registra_Cdx can add the lines itself.
    ''' </summary>
    Private Sub Exhibe_Cdx()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            ' The table is filled as "tblcdxIns" and read back as "tblCdxIns". DataSet table
            ' lookup falls back to a case-insensitive match, so both names refer to the same
            ' table.
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            If Not (dasCdxIns Is Nothing) Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                grdCdx.DataSource = davCdxIns
                ' The first row is selected only when the grid already has a current row;
                ' CurrentRowIndex is -1 when it has none.
                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.Select(0)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the zone held in lblZon. Each field has its own empty Catch, so an unreadable
    ''' column leaves that label or account field holding its previous value.
    ''' </summary>
    Private Sub Leer_Zona()
        Try
            bolExisteZon = False
            cnnBDOpeZon.ConnectionString = modstrcnnBDOpe
            cnnBDOpeZon.Open()
            strZon = "SELECT * FROM OpeZon WHERE OpeZon_Cve = " & PreparaStr(lblZon.Text)
            cmdZon = New SqlCommand(strZon, cnnBDOpeZon)
            dapZon.SelectCommand = New SqlCommand(strZon, cnnBDOpeZon)
            darZon = cmdZon.ExecuteReader()
            If darZon.HasRows Then
                If darZon.Read Then
                    Try
                        lblDescZon.Text = darZon.GetString(1).Trim
                    Catch ex As Exception
                    End Try
                    Try
                        strCta2 = darZon.GetString(2).Trim
                    Catch ex As Exception
                    End Try
                    Try
                        strDesCta2 = darZon.GetString(3).Trim
                    Catch ex As Exception
                    End Try
                    bolExisteZon = True
                End If
            Else
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            If cmdZon IsNot Nothing Then cmdZon.Dispose()
            dapZon.Dispose()
            If darZon IsNot Nothing Then darZon.Close()
            cnnBDOpeZon.Close()
            cnnBDOpeZon.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Fills dasCdxIns and davCdxIns with the quote's lines. Proceso_CargarPresupuesto then hands
    ''' the table to Convierte_a_Dolares and Registra_Cdx after this method returns.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            If Not (dasCdxIns Is Nothing) Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.Select(0)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString())
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub
    Private Sub Registra_Cdx()
        ' The loop bound comes from the view, but rows are taken from the table by index; the
        ' default view is neither filtered nor sorted, so both give the same rows in the same
        ' order.
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            ' aIns, aTxt, aUco and aTiv are read without a fallback. A null in any of them raises
            ' out of the loop, and Proceso_CargarPresupuesto swallows the error, so later lines
            ' and the totals are not loaded.
            strClaveIns = CStr(dr3("aIns"))
            lblIns.Text = CStr(dr3("aTxt"))
            Try
                decCan = CDec(dr3("aCan"))
            Catch ex As Exception
                decCan = 0
            End Try
            Try
                decSur = CDec(dr3("aSur"))
            Catch ex As Exception
                decSur = 0
            End Try
            ' Net quantity is ordered minus already supplied, floored at zero. For example, aCan
            ' 10 and aSur 4 give 6, while aSur 12 gives 0 and the line is skipped.
            decCan = CDec(decCan - decSur)
            If decCan < 0 Then
                decCan = 0
            End If
            lblUni.Text = CStr(dr3("aUco"))
            Try
                decUni = CDec(dr3("aUni"))
            Catch ex As Exception
                decUni = 0
            End Try
            ' decDsc is a percentage discount; a unit price of 200 with decDsc 10 becomes 200 ×
            ' 0.9 = 180.
            decUni = CDec(decUni * (1 - (decDsc / 100)))
            Try
                decExt = CDec(dr3("aExt"))
            Catch ex As Exception
                decExt = 0
            End Try
            strTiv = CStr(dr3("aTiv"))
            ' Registra_EnGrid is called with the module fields set in this pass, and only for
            ' lines that still have a quantity pending.
            If decCan <> 0 Then
                Registra_EnGrid()
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites the loaded line rows in place, dividing each unit price by that row's aTca. For
    ''' example, aUni 200 with aTca 20 gives 10, and with aCan 3 gives aExt 30. After the loop,
    ''' decTca holds the rate of the last row, the quote's, and Tipo cambio shows it.
    ''' </summary>
    Private Sub Convierte_a_Dolares(ByVal datLineas As DataTable)
        If datLineas.Rows.Count > 0 Then
            For intI = 0 To datLineas.Rows.Count - 1
                Try
                    dr1 = datLineas.Rows(intI)
                    strClaveIns = CStr(dr1("aIns"))
                    decTca = CDec(dr1("aTca"))
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    ' The division changes the row in place, so Registra_Cdx later reads the
                    ' dollar price.
                    dr1("aUni") = dr1("aUni") / decTca
                    ' aExt is recomputed from the converted price and the full aCan. The supplied
                    ' quantity is not subtracted here; Registra_Cdx subtracts it later.
                    dr1("aExt") = dr1("aUni") * dr1("aCan")
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString())
                End Try
            Next intI
            ' With no rows this line is skipped and txtTca keeps its previous text.
            txtTca.Text = Format(decTca, "###0.0000")
        Else
        End If
    End Sub
    'ACTUALIZA PRESUPUESTO APROBADO CANTIDADES
    Private Sub Actualizar_Presupuesto()
        ' Iterates davCdx, not the davCdxIns used while loading, and issues one UPDATE per line of
        ' that view.
        For intJ = 0 To davCdx.Count - 1
            dr3 = davCdx(intJ).Row
            strClaveIns = CStr(dr3("aIns"))
            Try
                decCan = CDec(dr3("aCan"))
            Catch ex As Exception
                decCan = 0
            End Try
            ' decSur holds the quantity already supplied for strClaveIns, as Leer_decSur leaves
            ' it. Adding this line's quantity gives the new cumulative total; for example, 4
            ' supplied plus 6 now writes 10 to OpeMpr_Sur.
            Leer_decSur()
            decCan = CDec(decSur + decCan)
            Actualiza_OC()
        Next
    End Sub
    Private Sub Actualiza_OC()
        Try
            ' The row is matched by modClave, not by strClave, together with the item key. The
            ' statement text reaches Actualiza_datos through strDatos.
            strOc = "UPDATE OpeMpr SET OpeMpr_Sur = " & PreparaStr(CStr(decCan)) & " WHERE OpeMpr_Cve = " & PreparaStr(modClave) & " AND OpeMpr_Ins = " & PreparaStr(strClaveIns)
            dapOc.UpdateCommand = New SqlCommand(strOc, cnnBDOpe)
            strDatos = strOc
            Actualiza_datos()
            ' Exit Sub inside the Try still runs the Finally block, so dapOc is disposed on
            ' success as well as on error.
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString(), "Error",
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOc.Dispose()
        End Try
    End Sub

End Class
