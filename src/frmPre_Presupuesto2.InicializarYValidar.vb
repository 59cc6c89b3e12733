' Partial class code for a quote form that resets and enables its fields, checks the warehouse,
' client and IVA accounts before saving, and loads a stored quote with its lines.
' Proceso_CargarOrdenDeCompra loads the header with Leer_OrdenDeCompra, then the lines with
' Leer_Cdx. It converts the lines to dollars if needed, adds them to the grid and totals them. The
' methods pass data through shared form fields (strClave, davCdxIns, dasCdxIns, decTca, radD,
' txtCli), not through parameters, so the call order matters. Lookups open a form-level
' connection, read one row by key with a parameterized query, then close and dispose it in
' Finally. Each column is read in its own Try, so a null or badly typed column falls back to a
' default without stopping the rest.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the header to its blank state. Client, totals and zone labels are emptied, and the
    ''' zone controls and currency frame are hidden. Every accounting account, name, reference and
    ''' concept string is cleared, and decDeb and decHab are set back to zero. Each ErrorProvider
    ''' message is removed, so a new quote starts with no leftover warnings.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        mDescripcion = ""
        txtDescripcion.Text = ""
        txtAlm.Enabled = False
        chkFac.Checked = True
        txtFac.Text = ""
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

        ' These are the default percentages for a new quote: 10 discount, 5 installation, 50
        ' advance, 0 interest over 3 months and 15 over 12 months. They are written as text with
        ' two decimals.
        txtPorDsc.Text = "10.00"
        txtPins.Text = "5.00"
        lblPorDes.Text = ""

        txtPorAnt.Text = "50.00"
        lblPorAnt.Text = ""

        txtPorInt3.Text = "0.00"
        lblMes3.Text = ""

        txtPorInt12.Text = "15.00"
        lblMes12.Text = ""

        lblTotCdsc.Text = ""
        lblImporteTexto.Text = ""
        lblZon.Text = ""
        lblDescZon.Text = ""

        lblZn.Visible = False
        lblZon.Visible = False
        lblDescZon.Visible = False

        fraMon.Visible = False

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

        If radP.Checked = True Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If

        Exhibe_Dolares()

        ErrorProv.SetError(txtAlm, "")
        ErrorProv.SetError(txtFac, "")
        ErrorProv.SetError(txtDsc, "")
        ErrorProv.SetError(txtCli, "")
        ErrorProv.SetError(txtIva, "")
        ErrorProv.SetError(txtTca, "")
        ErrorProv.SetError(txtUni, "")
        ErrorProv.SetError(lblTot, "")
        ' The grid format is loaded before bolNuevoCdx is set, so the flag is raised on a freshly
        ' formatted grid.
        Carga_FormatoCdx()
        bolNuevoCdx = True
    End Sub
    'Inicia Totales==========================================================================
    Private Sub Inicializar_Totales()
        ' Clears only the total labels and the IVA box. It leaves the client, the percentages and
        ' the grid untouched.
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        lblImporteTexto.Text = ""
    End Sub
    'Inicia Totales==========================================================================
    'Activa / Inactiva Controles >>>>>>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)
        ' Enables or disables the header inputs together.
        txtTabIva.Enabled = bolValor
        txtTca.Enabled = bolValor
        chkIva.Enabled = bolValor
        fraMon.Enabled = bolValor

        ' Whatever bolValor is, the currency frame ends up disabled and hidden. The currency is
        ' set by Leer_OrdenDeCompra through radP and radD instead.
        fraMon.Enabled = False
        fraMon.Visible = False

        txtFac.Enabled = bolValor
        txtDsc.Enabled = bolValor
        txtCli.Enabled = bolValor
        dtpFec.Enabled = bolValor

        txtPorDsc.Enabled = bolValor
        txtPins.Enabled = bolValor

        txtPorAnt.Enabled = bolValor

        txtPorInt3.Enabled = bolValor
        txtPorInt12.Enabled = bolValor

        txtMes3.Enabled = bolValor
        txtMes12.Enabled = bolValor
    End Sub
    'Activa / Inactiva Campos
    Private Sub ActivarInactivar_Campos(ByVal bolValor As Boolean)
        chkFac.Enabled = bolValor
        ' The cash/credit frame stays disabled either way. Its choice comes from column 13 of the
        ' loaded quote.
        fraCC.Enabled = False
        fraOrd.Enabled = bolValor
        txtTipIns.Enabled = bolValor
        txtIns.Enabled = bolValor
        dtpFec.Enabled = bolValor
    End Sub

    'Activa / Inactiva Insumo
    Private Sub ActivarInactivar_Insumo(ByVal bolValor As Boolean)
        ' Only the item type and item key follow bolValor. Name, quantity, price, IVA and the
        ' percentage and month fields are always disabled here.
        txtTipIns.Enabled = bolValor
        txtIns.Enabled = bolValor

        lblIns.Enabled = False         'Contempla Nombre Insumo
        txtCan.Enabled = False         'Contempla Cantidad
        txtUni.Enabled = False
        txtIva.Enabled = False
        txtPorDsc.Enabled = False
        txtPins.Enabled = False
        txtPorAnt.Enabled = False
        txtPorInt3.Enabled = False
        txtPorInt12.Enabled = False
        txtMes3.Enabled = False
        txtMes12.Enabled = False
    End Sub
    Private Sub ActivarInactivar_BotonesInsumo(ByVal bolValor As Boolean)
        ' Hides or shows the delete and save buttons together.
        btnBorrar.Visible = bolValor
        btnGrabar.Visible = bolValor
    End Sub
    'Activa / Inactiva Insumo <<<<<<
    Private Sub Msg_Error()
        ' Fills MsgErr by index: 0 required, 1 quote not allowed, 2 digits only, 3 letters only, 4
        ' date, 5 invalid option, 6 unknown city, 7 unknown IVA table. Any code that reads MsgErr
        ' by position depends on this order.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe la clave de ciudad"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub
    'Exhibe Dolares
    Private Sub Exhibe_Dolares()
        ' Shows the currency name in green. lblImporteTexto gets the same color so the
        ' amount-in-words matches the currency.
        lblMon.Text = "Dólares"
        lblMon.ForeColor = Color.Green
        lblImporteTexto.ForeColor = Color.Green
    End Sub
    'Exhibe Pesos
    Private Sub Exhibe_Pesos()
        lblMon.Text = "Pesos"
        lblMon.ForeColor = Color.Blue
        lblImporteTexto.ForeColor = Color.Blue
    End Sub
    ''' <summary>
    ''' Builds a literal for SQL text. Blank or whitespace input gives the bare word NULL without
    ''' quotes. Other input has each single quote doubled, is trimmed and is wrapped in quotes, so
    ''' a'b becomes 'a''b'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function
    'Valor para parámetro de consulta (vacío equivale a NULL)
    Private Function PreparaParametro(ByVal strValor As String) As Object
        ' Used for every @Cve parameter in this class. Input such as "  12 " is passed as "12",
        ' and blank input becomes DBNull.Value.
        If strValor.Trim = "" Then
            Return DBNull.Value
        Else
            Return strValor.Trim
        End If
    End Function
    Private Sub Exhibe_mensaje()
        ' Case 1 asks Yes/No and leaves the answer in Respuesta for the caller. Case 2 only
        ' informs and leaves Respuesta as it was. Any other value of intMensaje shows nothing.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub
    'comunica con la base de datos
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String
        ' An empty string means success. If the connection is already open, it returns "" and
        ' leaves the connection alone. Otherwise it opens the connection to test it, returns the
        ' exception message on failure, and in both outcomes closes and disposes the connection in
        ' Finally.
        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                PruebaConexion_BDCnt = ""
            Catch exc As Exception
                PruebaConexion_BDCnt = exc.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        Else
            PruebaConexion_BDCnt = ""
        End If
    End Function
    'Valida Cta Contable
    Private Function ValidaCtaContab() As Boolean
        'validación de almacén
        Leer_Almacen()
        ' Checks run in this order: warehouse, quote number, client, then IVA account, and the
        ' first failure returns False. Each passed check clears its own ErrorProvider message, so
        ' an earlier warning is removed once the field is fixed.
        If bolExisteAlm = True Then
            ErrorProv.SetError(Me.txtAlm, "")
            ' Account checks apply only when modStaCnx is "1", the client differs from strCliX and
            ' mProCli is 0. Case 1 passes without checking the warehouse account.
            If modStaCnx = "1" Then

                If txtCli.Text <> strCliX Then

                    If txtCli.Text <> strCliX Then

                        Select Case mProCli
                            Case 1 'se filtró los bienes por la cuenta al cliente
                            Case 0 'se filtró los bienes por no tener cuenta al cliente ó a pesar de tener cuenta al cliente no está activada dicha bandera
                                If Len(strCtaAlm) <> 0 Then
                                    ErrorProv.SetError(Me.txtAlm, "")
                                Else
                                    Beep()
                                    ErrorProv.SetError(Me.txtAlm, "El almacén no tiene asignada cuenta contable")
                                    ' Focus goes back to the warehouse box so the user can correct
                                    ' it straight away.
                                    txtAlm.Focus()
                                    Return False
                                End If
                        End Select

                    End If
                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(Me.txtAlm, "No existe el almacén")
            Return False
        End If

        ''validación de Número de Factura
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(Me.txtFac, "Debe indicar un número de presupuesto.")
            Return False
        Else
            ErrorProv.SetError(Me.txtFac, "")
        End If

        ''validación de Cve de Cliente
        Leer_Cli()
        If bolExisteCli = True Then
            ErrorProv.SetError(Me.txtCli, "")
            If modStaCnx = "1" Then
                If txtCli.Text <> strCliX Then

                    Select Case mProCli
                        Case 1 'se filtró los bienes por la cuenta al cliente
                        Case 0 'se filtró los bienes por no tener cuenta al cliente ó a pesar de tener cuenta al cliente no está activada dicha bandera
                            If Len(strCtaCli) <> 0 Then
                                ErrorProv.SetError(Me.txtCli, "")
                            Else
                                Beep()
                                ErrorProv.SetError(Me.txtCli, "El cliente no tiene asignada cuenta contable")
                                txtCli.Focus()
                                Return False
                            End If
                            ' Dollar quotes also need the client's complementary account
                            ' (strCtaCli2). A pesos quote skips this check.
                            If radD.Checked Then
                                If Len(strCtaCli2) <> 0 Then
                                    ErrorProv.SetError(Me.txtCli, "")
                                Else
                                    Beep()
                                    ErrorProv.SetError(Me.txtCli, "El cliente no tiene asignada cuenta contable complementaria")
                                    txtCli.Focus()
                                    Return False
                                End If
                            End If
                    End Select

                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(Me.txtCli, "No existe el cliente")
            Return False
        End If

        If modStaCnx = "1" Then

            If txtCli.Text <> strCliX Then

                If txtCli.Text <> strCliX Then

                    Select Case mProCli
                        Case 1 'se filtró los bienes por la cuenta al cliente
                        Case 0 'se filtró los bienes por no tener cuenta al cliente ó a pesar de tener cuenta al cliente no está activada dicha bandera

                            ' Without a configured IVA account (modCtaIvaF) the quote cannot be
                            ' checked out. A message box is used here instead of the
                            ' ErrorProvider, because no single field is at fault.
                            If Len(modCtaIvaF) = 0 Then
                                MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                Return False

                            End If
                    End Select
                End If
            End If
        End If
        Return True
    End Function

    Private Sub Leer_Zona()
        Try
            ' bolExisteZon is set False first, so any failure, or a key with no row, leaves it
            ' False for the caller.
            bolExisteZon = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strZon = "SELECT * FROM OpeZon WHERE OpeZon_Cve = @Cve"
            cmdZon = New SqlClient.SqlCommand(strZon, cnnBDOpe)
            ' The zone key is taken from lblZon, so the label must already hold the key before
            ' this call.
            cmdZon.Parameters.AddWithValue("@Cve", PreparaParametro(lblZon.Text))
            dapZon.SelectCommand = New SqlClient.SqlCommand(strZon, cnnBDOpe)
            dapZon.SelectCommand.Parameters.AddWithValue("@Cve", PreparaParametro(lblZon.Text))
            darZon = cmdZon.ExecuteReader
            If darZon.HasRows Then
                If darZon.Read Then
                    Try
                        ' Columns are read by position: 1 description, 2 account, 3 account name,
                        ' 4 zone IVA. If one of the first three is null, GetString throws, and the
                        ' target keeps its previous value.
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
                    Try
                        strIvaZon = darZon.GetString(4).Trim
                    Catch ex As Exception
                        ' A missing zone IVA becomes "0", unlike the other columns, which keep
                        ' their old values.
                        strIvaZon = "0"
                    End Try

                    bolExisteZon = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            ' cmdZon and darZon are checked for Nothing because Open or the query may have failed
            ' before they were assigned. dapZon is disposed without that check.
            If cmdZon IsNot Nothing Then cmdZon.Dispose()
            dapZon.Dispose()
            If darZon IsNot Nothing Then darZon.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    Private Sub Leer_Agente()
        Try
            ' Same pattern as Leer_Zona: bolExisteAge stays False unless a row is read, and a null
            ' name becomes an empty string.
            bolExisteAge = False
            cnnBDOpeAge.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAge.Open()
            strAge = "SELECT * FROM OpeAge WHERE OpeAge_Cve = @Cve"
            cmdAge = New SqlClient.SqlCommand(strAge, cnnBDOpeAge)
            cmdAge.Parameters.AddWithValue("@Cve", PreparaParametro(txtAge.Text))
            dapAge.SelectCommand = New SqlClient.SqlCommand(strAge, cnnBDOpeAge)
            dapAge.SelectCommand.Parameters.AddWithValue("@Cve", PreparaParametro(txtAge.Text))
            darAge = cmdAge.ExecuteReader
            If darAge.HasRows Then
                If darAge.Read Then
                    Try
                        mNomAge = darAge.GetString(1).Trim
                    Catch ex As Exception
                        mNomAge = ""
                    End Try
                    bolExisteAge = True
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdAge IsNot Nothing Then cmdAge.Dispose()
            dapAge.Dispose()
            If darAge IsNot Nothing Then darAge.Close()
            cnnBDOpeAge.Close()
            cnnBDOpeAge.Dispose()
        End Try
    End Sub
    Private Function ValidaFactura() As Boolean
        ' The agent is optional. An empty box clears any earlier agent warning, and only a typed
        ' key is looked up.
        If txtAge.Text <> "" Then
            Leer_Agente()
            If bolExisteAge = False Then
                Beep()
                ErrorProv.SetError(Me.txtAge, "No existe el agente")
                Return False
            Else
                ErrorProv.SetError(Me.txtAge, "")
            End If
        Else
            ErrorProv.SetError(Me.txtAge, "")
        End If

        'validación de almacén
        Leer_Almacen()
        ' Same warehouse account rule as ValidaCtaContab. The account is required only when
        ' modStaCnx is "1", the client differs from strCliX and mProCli is 0.
        If bolExisteAlm = True Then
            ErrorProv.SetError(Me.txtAlm, "")
            If modStaCnx = "1" Then

                If txtCli.Text <> strCliX Then

                    Select Case mProCli
                        Case 1 'se filtró los bienes por la cuenta al cliente
                        Case 0 'se filtró los bienes por no tener cuenta al cliente ó a pesar de tener cuenta al cliente no está activada dicha bandera
                            If Len(strCtaAlm) <> 0 Then
                                ErrorProv.SetError(Me.txtAlm, "")
                            Else
                                Beep()
                                ErrorProv.SetError(Me.txtAlm, "El almacén no tiene asignada cuenta contable")
                                txtAlm.Focus()
                                Return False
                            End If
                    End Select

                End If
            End If
        Else
            Beep()
            ErrorProv.SetError(Me.txtAlm, "No existe el almacén")
            Return False
        End If

        ''validación de Número de Factura
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(Me.txtFac, "Debe indicar un número de factura.")
            Return False
        Else
            ErrorProv.SetError(Me.txtFac, "")
        End If

        ' Unlike ValidaCtaContab, this check needs the IVA account whatever mProCli is, and it
        ' does not check the client's accounts.
        If modStaCnx = "1" Then
            If txtCli.Text <> strCliX Then
                If txtCli.Text <> strCliX Then
                    If Len(modCtaIvaF) = 0 Then
                        MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return False
                    End If
                End If
            End If
        End If
        Return True
    End Function
    Private Sub Genera_folioOpe()
        Try
            ' Runs the SQL text in strIncFolio and takes the first column of the first row as the
            ' folio. If that fails, the error is shown and intFolio keeps its previous value.
            cnnBDCntfolio.ConnectionString = modstrcnnBDOpe
            cnnBDCntfolio.Open()
            cmdFolio = New SqlClient.SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar)
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdFolio IsNot Nothing Then cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub
    Private Sub Proceso_CargarOrdenDeCompra()
        Try
            ' strClave is the quote key that Leer_OrdenDeCompra and Leer_Cdx both filter on,
            ' copied from modClave.
            strClave = modClave

            ' The header must load first because it sets radD. Leer_Cdx must run before
            ' Convierte_a_Dolares because it fills davCdxIns and dasCdxIns; the lines go on the grid
            ' (Registra_Cdx) after they are in dollars, and the quote's rate comes back in txtTca.
            ' Calcula_total goes last so it uses the converted amounts. Any exception in this
            ' sequence is swallowed.
            Leer_OrdenDeCompra()
            Leer_Cdx()

            If radD.Checked Then
                Convierte_a_Dolares()
            End If
            Registra_Cdx()
            Calcula_total()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Leer_OrdenDeCompra()
        ' Its own connection: Leer_Cli (through Leer_Zona) and Leer_Iva use the form's cnnBDOpe while this reader is open.
        Dim cnnBDOpe As New SqlConnection
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' Reads the quote header by key. Columns are taken by position: 2 client, 4 exchange
            ' rate, 5 IVA rate, 6 IVA amount, 7 currency, 8 IVA table, 10 sheet, 11 order, 12
            ' agent, 13 cash or credit.
            strDoc = "SELECT * FROM OpePre WHERE OpePre_Cve = @Cve"
            cmdDoc = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
            cmdDoc.Parameters.AddWithValue("@Cve", PreparaParametro(strClave))
            dapDoc.SelectCommand = New SqlClient.SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand.Parameters.AddWithValue("@Cve", PreparaParametro(strClave))
            darDoc = cmdDoc.ExecuteReader
            If darDoc.HasRows Then
                If darDoc.Read Then
                    Try
                        txtCli.Text = darDoc.GetString(2).Trim
                        ' Leer_Cli runs right after the client key is set, so the client's labels
                        ' and accounts match the loaded quote.
                        Leer_Cli()
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try
                    Try
                        lblIva.Text = darDoc.GetDecimal(5)
                    Catch ex As Exception
                        lblIva.Text = "0"
                    End Try
                    ' The IVA rate is shown with four decimals, so 16 becomes "16.0000". A missing
                    ' rate becomes "0.0000".
                    lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")
                    ' The currency frame is enabled only while the radio button is set from column
                    ' 7, then disabled and hidden again. "0" means pesos, any other value means
                    ' dollars, and a missing value defaults to pesos.
                    fraMon.Enabled = True
                    Try
                        strMon = darDoc.GetString(7)
                        If strMon = "0" Then
                            radP.Checked = True
                        Else
                            radD.Checked = True
                        End If
                    Catch ex As Exception
                        radP.Checked = True
                    End Try
                    fraMon.Enabled = False
                    fraMon.Visible = False
                    Try
                        txtIva.Text = darDoc.GetDecimal(6)
                    Catch ex As Exception
                        txtIva.Text = "0"
                    End Try

                    ' The IVA amount is read back from the box as a decimal, so the dollar
                    ' conversion below starts from the stored figure.
                    decTotIva = CDec(txtIva.Text)

                    ' In dollars, the stored IVA is divided by the quote's own rate (column 4),
                    ' taken as 1 when missing or below 1. For example, 1600 / 20 = 80, shown as
                    ' "80.00"; 1234.5 is shown as "1,234.50".
                    If radD.Checked Then
                        'Valida si la factura está en dólares
                        Try : decTca = darDoc.GetDecimal(4) : Catch ex As Exception : decTca = 1 : End Try
                        If decTca < 1 Then decTca = 1
                        decTotIva = decTotIva / decTca
                    End If

                    txtIva.Text = Format(decTotIva, "#,##0.00")

                    Try
                        txtTabIva.Text = darDoc.GetString(8)
                    Catch ex As Exception
                        txtTabIva.Text = ""
                    End Try
                    txtTabIva.Text = "0"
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
                        ' Column 13 "0" selects cash and any other value selects credit. A missing
                        ' value also selects cash.
                        If strCc = "0" Then
                            radCon.Checked = True
                        Else
                            radCre.Checked = True
                        End If
                    Catch ex As Exception
                        radCon.Checked = True
                    End Try
                    fraMon.Enabled = False
                    fraMon.Visible = False
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    Private Sub Leer_Cdx()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            ' Loads every line of the quote from vwMpr into table tblcdxIns. Later code looks it
            ' up as tblCdxIns, which works because DataSet table lookup ignores case when only one
            ' name matches.
            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = @Cve"
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dapCdxIns.SelectCommand.Parameters.AddWithValue("@Cve", PreparaParametro(strClave))
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                ' davCdxIns is the view whose Count drives the loops in Registra_Cdx and
                ' Convierte_a_Dolares. Those loops then index the rows of the underlying table.
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                ' If the grid has a current row, the first row is selected.
                If Me.grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.Select(0)
                End If
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    Private Sub Registra_Cdx()
        ' Copies each line into shared form fields that Registra_EnGrid reads: strClaveIns,
        ' lblIns, decCan, lblUni, decUni, decExt and strTiv. All of them must be set before that
        ' call.
        For intJ = 0 To davCdxIns.Count - 1
            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)
            strClaveIns = dr3.Item("aIns")
            lblIns.Text = dr3.Item("aTxt")
            Try
                decCan = dr3.Item("aCan")
            Catch ex As Exception
                decCan = 0
            End Try
            Try
                decSur = dr3.Item("aSur")
            Catch ex As Exception
                decSur = 0
            End Try
            ' The quantity left is ordered minus supplied, with a floor of 0. For example, 10 - 4
            ' gives 6, and 3 - 5 gives 0. A line at 0 is not added to the grid.
            decCan = decCan - decSur
            If decCan < 0 Then
                decCan = 0
            End If
            lblUni.Text = dr3.Item("aUco")
            Try
                decUni = dr3.Item("aUni")
            Catch ex As Exception
                decUni = 0
            End Try
            ' The header discount decDsc is applied to the unit price. With decDsc 10, 250 becomes
            ' 250 × 0.9 = 225. decExt is taken as stored in aExt.
            decUni = decUni * (1 - (decDsc / 100))
            Try
                decExt = dr3.Item("aExt")
            Catch ex As Exception
                decExt = 0
            End Try
            strTiv = dr3.Item("aTiv")
            If decCan <> 0 Then
                Registra_EnGrid()
            End If

        Next
    End Sub
    Private Sub Convierte_a_Dolares()
        ' Each line's unit price is converted in the DataSet row using that line's own rate aTca,
        ' with a rate below 1 treated as 1. For example, aUni 200 at rate 20 becomes 10, and with
        ' aCan 3 the new aExt is 30.
        If Me.davCdxIns.Count > 0 Then
            For intI = 0 To Me.davCdxIns.Count - 1
                ' precios en dolares
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    strClaveIns = dr1.Item("aIns")
                    decTca = dr1.Item("aTca")
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    dr1.Item("aUni") = dr1.Item("aUni") / decTca
                    dr1.Item("aExt") = dr1.Item("aUni") * dr1.Item("aCan")
                Catch exc As Exception
                    ' If one row fails, its error is shown and the loop moves on to the next line.
                    MessageBox.Show(exc.Message.ToString)
                End Try
            Next
            ' txtTca shows the rate of the last line processed, with four decimals, so 20 becomes
            ' "20.0000".
            txtTca.Text = Format$(decTca, "###0.0000")
        End If
    End Sub

End Class
