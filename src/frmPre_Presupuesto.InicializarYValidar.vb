' Resets, enables and validates the quote (presupuesto) entry form, and loads a stored quote into
' it. Inicializar_Campos clears the document fields and locks the inputs. ValidaFactura and
' ValidaCtaContab check the entered keys and, when modStaCnx is "1", the accounting accounts,
' marking failures through ErrorProv. Proceso_CargarOrdenDeCompra reads the header from OpePre and
' the detail rows from vwMpr, converts prices when the document is in dollars, then puts lines
' with a pending quantity on the grid. The steps pass data through form-level fields (strClave,
' decTca, dasCdxIns, davCdxIns, decCan, strClaveIns, decSur), so each reader must run before the
' step that consumes its fields.
Option Strict Off
Option Explicit On
Imports ControlTextBoxEntero.ctlTextEnter
Imports ControlTextBoxString.ctlTextString
Imports ControlTextBoxStringNup.ctlTextSNup
Imports ControlTextBoxDecimal.ctlTextDec
Imports System.Data.SqlClient
Imports System.Data

Partial Public Class frmPre_Presupuesto
    Inherits System.Windows.Forms.Form

    Private Sub Inicializar_Campos()
        Inicializar_camposTxt()
        ActivarInactivar_controles(False)
        ActivarInactivar_Insumo(False)
        ActivarInactivar_BotonesInsumo(False)
        ' Grabar stays enabled when the grid view davCdx already holds rows; otherwise it is
        ' disabled, so clearing the header does not block saving lines already captured.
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

        ' The current rate modTca is shown with four decimals, e.g. 18.5 becomes "18.5000"; lines
        ' loaded later in dollar mode overwrite it with the quote's rate.
        txtTca.Text = Format(modTca, "##0.0000")
        Rango_Fecha()
    End Sub
    ''' <summary>
    ''' Clears the visible fields, the account codes and names, and the posting work fields (strCta,
    ''' strRef, decDeb, decHab). It then reapplies the currency captions, removes error marks,
    ''' reloads the grid format and flags the next grid entry as new.
    ''' </summary>
    Private Sub Inicializar_camposTxt()
        'Para inicializar los campos antes del uso del proceso de Entrada o Salida de Almacén
        txtDesEsp.Text = ""
        txtDesLey.Text = ""
        dtpFecEnt.Value = Today.Date
        cmbHorEnt.SelectedIndex = 16
        strHorEnt = ""

        decAnt = 0 'para movimientos de entrada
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
        txtAnt.Text = ""
        decAnt = 0

        lblSal.Text = ""
        lblReg.Text = ""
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

        ' The currency captions follow radP: any state other than radP checked shows the dollar
        ' captions.
        If radP.Checked = True Then
            Exhibe_Pesos()
        Else
            Exhibe_Dolares()
        End If

        ' Error icons from an earlier validation are cleared so a fresh document starts without
        ' stale marks.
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
    ''' <summary>
    ''' Clears only the totals area and the advance; client, warehouse and grid are untouched.
    ''' decAnt is zeroed together with txtAnt so a recomputed balance agrees with the empty box.
    ''' </summary>
    Private Sub Inicializar_Totales()
        lblSub.Text = ""
        txtIva.Text = ""
        lblTot.Text = ""
        txtAnt.Text = ""
        decAnt = 0
        lblSal.Text = ""
        lblImporteTexto.Text = ""
    End Sub
    ''' <summary>
    ''' Toggles the header inputs together. The currency frame fraMon ends disabled and hidden
    ''' whatever bolValor is, so the currency shown comes from radP/radD as set by
    ''' Leer_OrdenDeCompra.
    ''' </summary>
    Private Sub ActivarInactivar_controles(ByVal bolValor As Boolean)

        txtTabIva.Enabled = bolValor
        txtTca.Enabled = bolValor
        chkIva.Enabled = bolValor

        fraMon.Enabled = bolValor
        fraMon.Enabled = False
        fraMon.Visible = False

        txtFac.Enabled = bolValor
        txtDsc.Enabled = bolValor
        txtCli.Enabled = bolValor
        dtpFec.Enabled = bolValor

    End Sub
    ''' <summary>
    ''' Only the item type and item key boxes follow bolValor; the description, quantity, unit price
    ''' and tax boxes are disabled in both cases.
    ''' </summary>
    Private Sub ActivarInactivar_Insumo(ByVal bolValor As Boolean)
        txtTipIns.Enabled = bolValor
        txtIns.Enabled = bolValor
        lblIns.Enabled = False
        txtCan.Enabled = False
        txtUni.Enabled = False
        txtIva.Enabled = False
    End Sub
    ''' <summary>
    ''' Delete and save buttons for a single item line are shown or hidden together.
    ''' </summary>
    Private Sub ActivarInactivar_BotonesInsumo(ByVal bolValor As Boolean)

        btnBorrar.Visible = bolValor
        btnGrabar.Visible = bolValor

    End Sub
    ''' <summary>
    ''' Callers pick a message by index 0 to 7 of MsgErr, so this must run before any validation
    ''' that reads MsgErr.
    ''' </summary>
    Private Sub Msg_Error()
        'Para los mensajes de error en la validación de datos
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
    ''' The currency is color coded across the currency label, the amount-in-words label and the
    ''' grid caption: green for dollars here, blue for pesos in Exhibe_Pesos.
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
    ''' Blank or whitespace-only input becomes the unquoted keyword NULL; anything else has each
    ''' single quote doubled, is trimmed and is wrapped in quotes, e.g. " ab'c " becomes 'ab''c'.
    ''' Numbers passed through it are sent as quoted text.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        'Para preparar una cadena de caracteres como texto antes de ser guardado
        'en la base de datos (SELECT , INSERT, UPDATE,  DELETE)
        If strValor.Trim = "" Then
            Return "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            Return "'" & strValor.Trim & "'"
        End If
    End Function
    ''' <summary>
    ''' intMensaje 1 asks yes/no and leaves the answer in Respuesta; 2 only informs; any other value
    ''' shows nothing and leaves Respuesta as it was.
    ''' </summary>
    Private Sub Exhibe_mensaje()
        'Para mostrar los mensajes de las preguntas antes de borrar,
        'cancelar o grabar los datos
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Aviso!", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Select
    End Sub
    ''' <summary>
    ''' Returns an empty string when cnnBDCnt is already open or opens without error, or the
    ''' exception message otherwise. A connection opened here is closed and disposed again in
    ''' Finally, so the call works only as a probe.
    ''' </summary>
    Public Function PruebaConexion_BDCnt(Optional ByVal UserName As String = "",
                                         Optional ByVal Password As String = "",
                                         Optional ByVal DataSource As String = "") As String

        Dim resp As String

        If cnnBDCnt.State <> ConnectionState.Open Then
            Try
                cnnBDCnt.ConnectionString = modstrcnnBDCnt
                cnnBDCnt.Open()
                resp = ""
            Catch ex As Exception
                resp = ex.Message
            Finally
                cnnBDCnt.Close()
                cnnBDCnt.Dispose()
            End Try
        Else
            resp = ""
        End If
        Return resp

    End Function

    ''' <summary>
    ''' Checks, in order, the warehouse, the invoice number, the client or supplier and the IVA
    ''' account. The first failure marks its field and returns False, so later fields keep whatever
    ''' error mark they already had. The account checks run only when modStaCnx is "1".
    ''' </summary>
    Private Function ValidaCtaContab() As Boolean
        'Para validar la cuenta analítica de almacén
        Leer_Almacen()
        ' bolExisteAlm and strCtaAlm are the fields filled by Leer_Almacen just above, so they
        ' must be read right after that call.
        If bolExisteAlm Then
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

        ' Only an empty invoice box fails; any non-empty text, including spaces, passes.
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            Return False
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        Leer_Cli()
        If bolExisteCli Then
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
                ' In dollar documents the client must also have the complementary account
                ' strCtaCli2, besides the main account.
                If radD.Checked = True Then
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

        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Looks up the zone whose key is in lblZon. Each column is read in its own Try, so a NULL
    ''' column makes GetString throw and leaves that field with its previous value, except
    ''' strIvaZon, which falls back to "0". bolExisteZon is reset first and becomes True only when a
    ''' row was read.
    ''' </summary>
    Private Sub Leer_Zona()
        'Para desplegar los datos de la zona referidos a la tienda

        Try
            bolExisteZon = False
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strZon = "SELECT * FROM OpeZon WHERE OpeZon_Cve = " & PreparaStr(lblZon.Text)
            cmdZon = New SqlCommand(strZon, cnnBDOpe)
            dapZon.SelectCommand = New SqlCommand(strZon, cnnBDOpe)
            darZon = cmdZon.ExecuteReader

            If darZon.HasRows Then
                If darZon.Read() Then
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
                    Try
                        strIvaZon = darZon.GetString(4).Trim
                    Catch ex As Exception
                        strIvaZon = "0"
                    End Try
                    bolExisteZon = True
                End If
            End If

        Catch Excepcion As Exception
            MessageBox.Show(Excepcion.Message.ToString())
        Finally
            If cmdZon IsNot Nothing Then cmdZon.Dispose()
            dapZon.Dispose()
            If darZon IsNot Nothing Then darZon.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Only existence matters here: bolExisteAge is reset to False first, so a failed query or a
    ''' missing key both read as "not found". It uses its own connection, cnnBDOpeAge.
    ''' </summary>
    Private Sub Leer_Agente()
        'Para validar un agente

        Try
            bolExisteAge = False
            cnnBDOpeAge.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAge.Open()

            strAge = "SELECT * FROM OpeAge WHERE OpeAge_Cve = " & PreparaStr(txtAge.Text)
            cmdAge = New SqlCommand(strAge, cnnBDOpeAge)
            dapAge.SelectCommand = New SqlCommand(strAge, cnnBDOpeAge)
            darAge = cmdAge.ExecuteReader

            If darAge.HasRows Then
                If darAge.Read() Then
                    bolExisteAge = True
                End If
            End If

        Catch Excepcion As Exception
            MessageBox.Show(Excepcion.Message.ToString())
        Finally
            If cmdAge IsNot Nothing Then cmdAge.Dispose()
            dapAge.Dispose()
            If darAge IsNot Nothing Then darAge.Close()
            cnnBDOpeAge.Close()
            cnnBDOpeAge.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Same chain as ValidaCtaContab, but it checks the agent instead of the client. A blank agent
    ''' box is accepted without a lookup; a filled one must exist in OpeAge.
    ''' </summary>
    Private Function ValidaFactura() As Boolean
        'Para validar al agente, almacén, no. de factura y cuenta de iva

        'agente
        If txtAge.Text <> "" Then
            Leer_Agente()
            ' The empty branch lets an existing agent fall through to clearing its error mark
            ' below.
            If bolExisteAge Then
            Else
                Beep()
                ErrorProv.SetError(txtAge, "No existe el agente")
                Return False
            End If
            ErrorProv.SetError(txtAge, "")
        Else
            ErrorProv.SetError(txtAge, "")
        End If

        'almacén
        Leer_Almacen()
        If bolExisteAlm Then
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

        'No. de factura
        If Len(txtFac.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtFac, "Debe indicar un número de factura.")
            Return False
        Else
            ErrorProv.SetError(txtFac, "")
        End If

        'Cuenta de iva
        If modStaCnx = "1" Then
            If Len(modCtaIvaF) = 0 Then
                MessageBox.Show("No hay asignada cuenta de iva", "Status", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        End If

        Return True
    End Function

    ''' <summary>
    ''' Runs the statement held in strIncFolio and takes the first column of the first row as
    ''' intFolio. On an error the message is shown and intFolio keeps its earlier value, so callers
    ''' should set strIncFolio first and check the result.
    ''' </summary>
    Private Sub Genera_folioOpe()
        'Para generar el nuevo folio del agente
        Try
            cnnBDCntfolio.ConnectionString = modstrcnnBDOpe
            cnnBDCntfolio.Open()
            cmdFolio = New SqlCommand(strIncFolio, cnnBDCntfolio)
            intFolio = CInt(cmdFolio.ExecuteScalar)

        Catch Excepcion As Exception
            MessageBox.Show(Excepcion.Message.ToString())
        Finally
            If cmdFolio IsNot Nothing Then cmdFolio.Dispose()
            cnnBDCntfolio.Close()
            cnnBDCntfolio.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The order is required: the header read sets radD before the conversion decision, Leer_Cdx
    ''' fills dasCdxIns and davCdxIns for both later steps, and totals are computed only after the
    ''' lines are on the grid.
    ''' </summary>
    Private Sub Proceso_CargarOrdenDeCompra()
        'Para cargar la orden de compra
        Try
            strClave = modClave

            Leer_OrdenDeCompra()
            Leer_Cdx()

            ' A dollar quote's lines turn into dollars, at the quote's own rate, before they go on the grid.
            If radD.Checked = True Then
                Convierte_a_Dolares()
            End If
            Registra_Cdx()
            Calcula_total()
        Catch Excepcion As Exception

        End Try
    End Sub

    Private Sub Leer_OrdenDeCompra()
        'Para desplegar los datos del proveedor referidos a la facturas
        ' Its own connection: Leer_Cli (through Leer_Zona) and Leer_Iva use the form's cnnBDOpe while this reader is open.
        Dim cnnBDOpe As New SqlConnection

        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()

            strDoc = "SELECT * FROM OpePre WHERE OpePre_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpe)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpe)
            darDoc = cmdDoc.ExecuteReader

            If darDoc.HasRows Then
                If darDoc.Read() Then

                    Try
                        ' Setting the client key and then calling Leer_Cli loads the client data;
                        ' a NULL column clears the box instead.
                        txtCli.Text = darDoc.GetString(2).Trim
                        Leer_Cli()
                    Catch ex As Exception
                        txtCli.Text = ""
                    End Try

                    Try
                        ' Column 5 is shown with four decimals, e.g. 16 gives "16.0000"; a NULL
                        ' column gives "0.0000".
                        lblIva.Text = darDoc.GetDecimal(5)
                    Catch ex As Exception
                        lblIva.Text = "0"
                    End Try
                    lblIva.Text = Format(CDec(lblIva.Text), "###0.0000")

                    ' The frame is enabled only while radP/radD are set. Column 7 equal to "0"
                    ' selects pesos, any other value selects dollars, and NULL selects pesos.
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
                    ' decTotIva starts from the stored tax amount as saved, before any dollar
                    ' conversion.
                    decTotIva = CDec(txtIva.Text)
                    If radD.Checked = True Then
                        ' In dollar mode the stored tax is divided by the quote's own rate (column
                        ' 4), taken as 1 when missing or below 1. For example, 1,800 at 18.0000
                        ' shows 100.00.
                        Try : decTca = darDoc.GetDecimal(4) : Catch ex As Exception : decTca = 1 : End Try
                        If decTca < 1 Then decTca = 1
                        decTotIva = CDec(decTotIva / decTca)
                    End If
                    txtIva.Text = Format(CDec(decTotIva), "#,##0.00")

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
                        ' Column 13 equal to "0" selects radCon, any other value selects radCre,
                        ' and NULL selects radCon.
                        strCc = darDoc.GetString(13)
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

        Catch Excepcion As Exception
            MessageBox.Show(Excepcion.Message.ToString())
        Finally
            If cmdDoc IsNot Nothing Then cmdDoc.Dispose()
            dapDoc.Dispose()
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try

    End Sub

    ''' <summary>
    ''' Loads the quote's detail rows from vwMpr into dasCdxIns and exposes its DefaultView as
    ''' davCdxIns. The table is filled as "tblcdxIns" but read as "tblCdxIns"; DataSet table lookup
    ''' ignores case when only one name matches.
    ''' </summary>
    Private Sub Leer_Cdx()
        'Para desplegar el detalle de los insumos del presupuesto
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()

            strCdxIns = "SELECT * FROM vwMpr WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlClient.SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblcdxIns")

            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.Select(0)
                End If
            End If

        Catch exc As Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' For each detail row this computes the pending quantity aCan minus aSur (floored at 0) and
    ''' applies the header discount decDsc to the unit price. Only rows with something pending are
    ''' sent to Registra_EnGrid. Rows are taken from the table by position, which matches the
    ''' unsorted, unfiltered DefaultView count.
    ''' </summary>
    Private Sub Registra_Cdx()
        For intJ = 0 To davCdxIns.Count - 1

            dr3 = dasCdxIns.Tables("tblCdxIns").Rows(intJ)

            strClaveIns = dr3.Item("aIns")
            lblIns.Text = dr3.Item("aTxt")
            Try
                decCan = dr3.Item("aCan")
            Catch exc As Exception
                decCan = 0
            End Try

            Try
                decSur = dr3.Item("aSur")
            Catch exc As Exception
                decSur = 0
            End Try

            ' Example: aCan 10 and aSur 4 give decCan 6; aSur 12 would give -2, floored to 0, and
            ' the row is skipped.
            decCan = decCan - decSur
            If decCan < 0 Then
                decCan = 0
            End If

            lblUni.Text = dr3.Item("aUco")
            Try
                decUni = dr3.Item("aUni")
            Catch exc As Exception
                decUni = 0
            End Try
            ' decDsc is a percentage: aUni 50 with decDsc 10 gives 50 × 0.9 = 45.
            decUni = decUni * (1 - (decDsc / 100))
            Try
                ' decExt is taken as stored and is not recomputed from the pending quantity or the
                ' discount.
                decExt = dr3.Item("aExt")
            Catch exc As Exception
                decExt = 0
            End Try

            strTiv = dr3.Item("aTiv")

            If decCan <> 0 Then
                Registra_EnGrid()
            End If

        Next

    End Sub

    Private Sub Convierte_a_Dolares()
        'Para convertir los precios a dólares
        If davCdxIns.Count > 0 Then
            ' This runs before Registra_Cdx puts these rows on the grid. decTca is left holding
            ' the rate of the last row, the quote's, and Tipo cambio shows it.
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    strClaveIns = dr1.Item("aIns")
                    decTca = dr1.Item("aTca")
                    If decTca < 1 Then
                        decTca = 1
                    End If
                    ' Each row uses its own rate. Example: aUni 90 and aTca 18 give aUni 5, then
                    ' aCan 3 gives aExt 15. A rate below 1 is treated as 1, so the price is left
                    ' unchanged. A failing row shows its message and the loop continues.
                    dr1.Item("aUni") = (dr1.Item("aUni") / decTca)
                    dr1.Item("aExt") = dr1.Item("aUni") * dr1.Item("aCan")
                Catch Excepcion As Exception
                    MessageBox.Show(Excepcion.Message.ToString())
                End Try
            Next
            txtTca.Text = Format(decTca, "###0.0000")
        End If
    End Sub
    Private Sub Actualizar_OrdenDeCompra()
        'Para actualizar las cantidades surtidas de la orden de compra

        For intJ = 0 To davCdx.Count - 1

            dr3 = davCdx(intJ).Row
            strClaveIns = dr3.Item("aIns")

            Try
                decCan = dr3.Item("aCan")
            Catch exc As Exception
                decCan = 0
            End Try

            ' Leer_decSur must run after strClaveIns is set for this line, because decSur is the
            ' value the update builds on.
            Leer_decSur()

            decCan = decSur + decCan
            Actualiza_OC()

        Next

    End Sub

    ''' <summary>
    ''' Builds an UPDATE that sets the supplied quantity for one item of the order keyed by modClave
    ''' and strClaveIns, using the shared decCan. The quantity goes through PreparaStr, so it is
    ''' sent as quoted text.
    ''' </summary>
    Private Sub Actualiza_OC()
        'Para actualizar las cantidades surtidas en la tabla de la orden de compra OpeMpr (detalle de inventarios)

        Try

            strOc = "UPDATE OpeMpr " &
               "SET OpeMpr_Sur = " & PreparaStr(CStr(decCan)) & " " &
               "WHERE OpeMpr_Cve = " & PreparaStr(modClave) & " AND OpeMpr_Ins = " &
               PreparaStr(strClaveIns)

            dapOc.UpdateCommand = New SqlClient.SqlCommand(strOc, cnnBDOpe)
            ' strDatos carries the statement to Actualiza_datos, which performs the write.
            strDatos = strOc
            Actualiza_datos()

        Catch Excepcion As System.Exception
            MessageBox.Show(Excepcion.Message.ToString(), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapOc.Dispose()
        End Try

    End Sub

End Class
