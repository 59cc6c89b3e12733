' Lets the user browse invoices in a grid filtered by name, invoice number, type and date range,
' and shows the selected one's header, lines and totals. The user can hand the chosen key back in
' modClave and close, or set shared module fields and open frmPre_ImpReportes to reprint it. Load
' initialises shared keys, loads davDoc, sorts it and runs the same Procesa_grid then
' Exhibe_Factura pair that every filter handler repeats once bLoad is False. Each lookup routine
' opens its own connection, builds a SELECT through PreparaStr, reads only the first row into
' labels or fields, sets a bolExiste flag and closes everything in Finally. Leer_Costo_PorIva
' chains into Leer_PorIva and Leer_Prv into Leer_Ciudad, passing keys through the strTabIva and
' strCiu fields.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Color
Imports Microsoft.Win32            ' Manipula el registro de MS-Windows.
Imports System.Management
Partial Public Class frmPre_ReimprimirFactura
    Inherits System.Windows.Forms.Form

    ' Eventos del Formulario.
    Private Sub frmPre_ReimprimirFactura_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        claExhibeLogo.clase_ExhibeLogo()                         ' Exhibe el logotipo de empresa en el Formulario.
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        ' Clears the four shared module keys before the form's own fields are filled.
        modClaveAlm = ""
        modClaveIva = ""
        modClavePrv = ""
        modClaveIns = ""
        lblNomMes.Text = modNomMes
        ' The combo always ends on index 0 and is then disabled, so the user can never change the
        ' type filter; each assignment can raise SelectedIndexChanged, which refreshes only if
        ' bLoad is already False.
        cmbTipo.SelectedIndex = modTip
        cmbTipo.SelectedIndex = 0
        cmbTipo.Enabled = False
        Msg_Error()
        ' modLoad is 0 while Inicializar_Campos runs and 1 afterwards; bLoad is set False only
        ' after initialisation, so from then on every filter change refreshes the grid.
        modLoad = 0
        Inicializar_Campos()
        bLoad = False
        modLoad = 1
        Exhibe_Docs()
        ' Rows are ordered by aFec, then aNum, then aFac; the row indexes used by Asigna_campos
        ' and Exhibe_Factura are positions in this sorted view.
        davDoc.Sort = "aFec, aNum, aFac"
        tbaPrincipal.Buttons.Item(6).Enabled = True
        Procesa_grid()
        Exhibe_Factura()
        ' With no documents loaded there is nothing to print, so the print button is disabled.
        If davDoc.Count <= 0 Then
            tbaPrincipal.Buttons.Item(4).Enabled = False
        End If

        Select Case modRep
            Case 15
                Me.Text = "Sistema de Compras - Consultar facturas"
        End Select
        ' When the 11th character of modVecCom is "0", the three labels and the txtPed, dtpFei and
        ' txtAdu fields are hidden.
        If Mid(modVecCom, 11, 1) = "0" Then
            Label10.Visible = False
            Label3.Visible = False
            Label12.Visible = False
            txtPed.Visible = False
            dtpFei.Visible = False
            txtAdu.Visible = False
        End If

        ' With modStaRep equal to 1 the toolbar can no longer return a selection, but a
        ' double-click on the grid still can.
        If modStaRep = 1 Then
            tbaPrincipal.Buttons.Item(2).Enabled = False
        End If

        ' Carga los parámetros de configuraciones del reporte.
        Carga_controles()
        ' Autoriza la captura de las opciones del Formulario.
        Autoriza_Opciones()
    End Sub
    Private Sub frmPre_ReimprimirFactura_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
    End Sub
    ' Eventos de controles del Formulario.
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' Buttons are told apart by their position in the collection, so reordering the toolbar
        ' changes which branch runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2          ' Reimprime la factura seleccionada.
                ' With no current row the index is -1 and nothing is returned.
                If grdDoc.CurrentRowIndex <> -1 Then
                    Asigna_campos()
                    Me.Close()
                End If
            Case 4          ' Imprime facturas X factura, N adj.
                Cursor.Current = Cursors.WaitCursor
                If radP.Checked Then
                    modMoneda = "PESOS"
                Else
                    modMoneda = "DOLARES"
                End If
                modDecIva = decTotIva
                ' A checked chkIva forces a zero rate; otherwise the text Leer_Iva wrote is parsed
                ' back, e.g. "16.0000" gives 16, and empty or unparseable text gives 0.
                If chkIva.Checked Then
                    modDecPorIva = CDec(0)
                Else
                    Try
                        modDecPorIva = CDec(lblIva.Text)
                    Catch exc As System.Exception
                        modDecPorIva = CDec(0)
                    End Try
                End If
                modAloDes = lblAlm.Text
                ' Every shared field read by the report form is set before ShowDialog, which
                ' blocks until that form closes.
                modStaRei = "R"
                modClavePol = ""
                modClavePol = lblPol.Text
                ' modRep becomes 37 when the customer key equals modCliPub, and 27 for any other
                ' customer.
                If txtPrv.Text = modCliPub Then
                    modRep = 37
                Else
                    modRep = 27
                End If
                modDataView = davCdxIns
                Dim objReportes As New frmPre_ImpReportes
                objReportes.ShowDialog()
                Cursor.Current = Cursors.Default
                ' Impresión.
                strTipo = "R"
                strActividad = "Reporte: Reimprime factura " & txtFac.Text & ", " & dtpFec.Text & ", " & txtPrv.Text & ", " & lblPrv.Text.Trim
                Registra_seguridad()
            ' The comparison runs once per opening: the button is disabled after Carga_Subtotal
            ' and only Load enables it again.
            Case 6          'Compara costos con facturas emitidas.
                Cursor.Current = Cursors.WaitCursor
                Carga_Subtotal()
                tbaPrincipal.Buttons.Item(6).Enabled = False
                Cursor.Current = Cursors.Default
        End Select
    End Sub
    ''' <summary>
    ''' Each filter handler rebuilds the grid and then refreshes the detail of whatever row is
    ''' current.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If bLoad = False Then
            Procesa_grid()
            Exhibe_Factura()
        End If
    End Sub
    Private Sub txtFactura_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFactura.TextChanged
        If bLoad = False Then
            Procesa_grid()
            Exhibe_Factura()
        End If
    End Sub
    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        If bLoad = False Then
            Procesa_grid()
            Exhibe_Factura()
        End If
    End Sub
    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If bLoad = False Then
            Procesa_grid()
            Exhibe_Factura()
        End If
    End Sub
    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If bLoad = False Then
            Procesa_grid()
            Exhibe_Factura()
        End If
    End Sub
    ''' <summary>
    ''' A click shows the detail of the current row and highlights it.
    ''' </summary>
    Private Sub grdDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdDoc.Click
        If grdDoc.CurrentRowIndex <> -1 Then
            Exhibe_Factura()
            grdDoc.Select(grdDoc.CurrentRowIndex)
        End If
    End Sub
    ''' <summary>
    ''' Double-click does the same as toolbar button 2, but modStaRep never disables it.
    ''' </summary>
    Private Sub grdDoc_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdDoc.DoubleClick
        If grdDoc.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub
    Private Sub grdCdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCdx.Click
        If grdCdx.CurrentRowIndex <> -1 Then
            grdCdx.Select(grdCdx.CurrentRowIndex)
        End If
    End Sub
    ' Rutinas.
    Private Sub Asigna_campos()
        ' Takes the key from davDoc at the grid's current index, so the grid rows must stay in the
        ' same order as davDoc.
        modClave = davDoc.Item(grdDoc.CurrentRowIndex).Item("aCve").ToString.Trim
    End Sub
    Private Sub Exhibe_Factura()
        Try
            ' Any failure, including a current row index of -1, jumps to the empty Catch and
            ' leaves the previous invoice's values on screen.
            strClave = davDoc.Item(grdDoc.CurrentRowIndex).Item("aCve").ToString.Trim
            Leer_Factura()
            Leer_Cdx()
            ' The dollar conversion runs before Calcula_total, so the totals are figured from the
            ' converted amounts.
            If radD.Checked = True Then
                Convierte_a_Dolares()
            End If
            Calcula_total()
        Catch exc As System.Exception    'No se encontró la clave de la tabla.
        End Try
    End Sub
    ''' <summary>
    ''' For every row in davCdx, looks up the cost of the row's aIns code and writes it into aCto.
    ''' </summary>
    Private Sub Carga_Costo()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    Me.dr1 = davCdx(intI).Row
                    ' Lee el código del insumo.
                    Try
                        strClaveIns = CType(dr1.Item("aIns"), String)
                        ' decCto is reset to 0 before each lookup, so an input code with no row
                        ' gets cost 0 instead of the previous row's cost.
                        decCto = CDec(0)
                        Leer_Costo_PorIva()
                        dr1.Item("aCto") = decCto
                    Catch exc As System.Exception ' La clave del costo no fué encontrada.
                    End Try
                Catch exc As System.Exception
                    MessageBox.Show(exc.Message.ToString())
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Multiplies each row's aUni by decTca in place, e.g. 10 × 17.5 = 175; every call multiplies
    ''' again, so it must run once per load of the rows.
    ''' </summary>
    Private Sub Convierte_a_Pesos()
        If davCdx.Count > 0 Then
            For intI = 0 To davCdx.Count - 1
                Try
                    Me.dr1 = davCdx(intI).Row
                    ' Lee el código del insumo.
                    Try
                        strClaveIns = CType(dr1.Item("aIns"), String)
                        dr1.Item("aUni") = dr1.Item("aUni") * decTca
                    Catch exc As System.Exception ' La clave del costo no fué encontrada.
                    End Try
                Catch exc As System.Exception
                    MessageBox.Show(exc.Message.ToString())
                End Try
            Next
        End If
    End Sub
    ''' <summary>
    ''' Runs whatever SQL text is held in strDatos, which the caller must set before the call.
    ''' </summary>
    Private Sub Actualiza_datos()
        ' Actualiza el archivo de  en la fecha y tipo de pólizas.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch exc As System.Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Loads the vwMov rows for strClave into a new DataSet and binds its default view to grdCdx
    ''' through davCdx.
    ''' </summary>
    Private Sub Exhibe_Doc()
        strClave = StrDup(18, "0")                ' Todas las partidas del archivo de Kardex.
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strCdx = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tblCdx")
            datCdx = dasCdx.Tables("tblCdx")
            ' Crea DataView y lo asigna al DataSource del grid de ruta.
            If dasCdx IsNot Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tblCdx").DefaultView
                grdCdx.DataSource = davCdx
                ' Only when the grid already has a current row does it move to and highlight the
                ' first row.
                If grdCdx.CurrentRowIndex <> -1 Then
                    grdCdx.CurrentRowIndex = 0
                    grdCdx.Select(0)
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Only checks existence: bolExisteDoc becomes True when a row for strClave exists, and no
    ''' columns are read.
    ''' </summary>
    Private Sub Leer_Doc()
        Try
            bolExisteDoc = False
            cnnBDOpeDoc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeDoc.Open()
            strDoc = "SELECT * FROM OpeDoc WHERE OpeDoc_Cve = " & PreparaStr(strClave)
            cmdDoc = New SqlCommand(strDoc, cnnBDOpeDoc)
            dapDoc.SelectCommand = New SqlCommand(strDoc, cnnBDOpeDoc)
            darDoc = cmdDoc.ExecuteReader()
            If darDoc.HasRows Then
                If darDoc.Read Then
                    bolExisteDoc = True
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdDoc.Dispose()
            dapDoc.Dispose()
            ' The reader is closed only when one has been assigned, since the query can fail
            ' before that.
            If darDoc IsNot Nothing Then darDoc.Close()
            cnnBDOpeDoc.Close()
            cnnBDOpeDoc.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads column 4 as the cost and column 14 as the rate-table key, then looks up that rate; a
    ''' null or non-decimal cost gives 0, and a failed key read sets decPorIva to 0.
    ''' </summary>
    Private Sub Leer_Costo_PorIva()
        Try
            cnnBDOpePorIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpePorIva.Open()
            strIns = "SELECT * FROM OpeIns WHERE OpeIns_Cve = " & PreparaStr(strClaveIns)
            cmdIns = New SqlCommand(strIns, cnnBDOpePorIva)
            dapIns.SelectCommand = New SqlCommand(strIns, cnnBDOpePorIva)
            darIns = cmdIns.ExecuteReader()
            ' With no matching row neither decCto nor decPorIva is touched, which is why
            ' Carga_Costo zeroes decCto first.
            If darIns.HasRows Then
                If darIns.Read Then
                    Try
                        decCto = darIns.GetDecimal(4)
                    Catch exc As System.Exception
                        decCto = CDec(0)
                    End Try
                    Try
                        strTabIva = darIns.GetString(14)
                        ' Leer_PorIva opens its own connection, so this runs while this method's
                        ' connection and reader are still open.
                        Leer_PorIva()
                    Catch exc As System.Exception
                        decPorIva = CDec(0)
                    End Try
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdIns.Dispose()
            dapIns.Dispose()
            If darIns IsNot Nothing Then darIns.Close()
            cnnBDOpePorIva.Close()
            cnnBDOpePorIva.Dispose()
        End Try
    End Sub
    Private Sub Leer_Almacen()
        Try
            ' The flag is reset first, so a failed or empty query leaves it False.
            bolExisteAlm = False
            cnnBDOpeAlm.ConnectionString = modstrcnnBDOpe
            cnnBDOpeAlm.Open()
            strAlm = "SELECT * FROM OpeAlm WHERE OpeAlm_Clave = " & PreparaStr(txtAlm.Text)
            cmdAlm = New SqlCommand(strAlm, cnnBDOpeAlm)
            dapAlm.SelectCommand = New SqlCommand(strAlm, cnnBDOpeAlm)
            darAlm = cmdAlm.ExecuteReader()
            If darAlm.HasRows Then
                If darAlm.Read Then
                    Try
                        ' A null name leaves the warehouse name empty, but the warehouse still counts
                        ' as found.
                        lblAlm.Text = darAlm.GetString(1).Trim
                    Catch exc As System.Exception
                        lblAlm.Text = ""
                    End Try
                    bolExisteAlm = True
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdAlm.Dispose()
            dapAlm.Dispose()
            If darAlm IsNot Nothing Then darAlm.Close()
            cnnBDOpeAlm.Close()
            cnnBDOpeAlm.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Looks up the rate for txtTabIva, keeping it in decPiv and showing it with four decimals,
    ''' e.g. 16 becomes "16.0000".
    ''' </summary>
    Private Sub Leer_Iva()
        Try
            bolExisteIva = False
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            strIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(txtTabIva.Text)
            cmdIva = New SqlCommand(strIva, cnnBDOpeIva)
            dapIva.SelectCommand = New SqlCommand(strIva, cnnBDOpeIva)
            darIva = cmdIva.ExecuteReader()
            If darIva.HasRows Then
                If darIva.Read Then
                    Try
                        decPiv = darIva.GetDecimal(1)
                        lblIva.Text = Format(decPiv, "###0.0000")
                    Catch exc As System.Exception
                        decPiv = 0
                        lblIva.Text = ""
                    End Try
                    ' The rate still counts as found when column 1 cannot be read, though decPiv
                    ' is 0 and the label is empty.
                    bolExisteIva = True
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdIva.Dispose()
            dapIva.Dispose()
            If darIva IsNot Nothing Then darIva.Close()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()
        End Try
    End Sub
    Private Sub Leer_PorIva()
        ' Lee el porcentaje de IVA del insumo.
        Dim cnnPorIva As New SqlConnection
        Try
            cnnPorIva.ConnectionString = modstrcnnBDOpe
            cnnPorIva.Open()
            strPorIva = "SELECT * FROM OpeIva WHERE OpeIva_Clave = " & PreparaStr(strTabIva)
            cmdPorIva = New SqlCommand(strPorIva, cnnPorIva)
            dapPorIva.SelectCommand = New SqlCommand(strPorIva, cnnPorIva)
            darPorIva = cmdPorIva.ExecuteReader()
            If darPorIva.HasRows Then
                If darPorIva.Read Then
                    Try
                        ' With no matching row decPorIva keeps its previous value.
                        decPorIva = darPorIva.GetDecimal(1)
                    Catch exc As System.Exception
                        decPorIva = CDec(0)
                    End Try
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdPorIva.Dispose()
            dapPorIva.Dispose()
            If darPorIva IsNot Nothing Then darPorIva.Close()
            cnnPorIva.Close()
            cnnPorIva.Dispose()
        End Try
    End Sub
    ''' <summary>
    ''' Reads name, address, city key and phone from columns 2, 3, 5 and 7; each null column becomes
    ''' an empty string without stopping the rest.
    ''' </summary>
    Private Sub Leer_Prv()
        Try
            bolExistePrv = False
            cnnBDOpePrv.ConnectionString = modstrcnnBDOpe
            cnnBDOpePrv.Open()
            strProveedores = "SELECT * FROM OpeCli WHERE OpeCli_Cve = " & PreparaStr(txtPrv.Text.ToString)
            cmdProveedores = New SqlCommand(strProveedores, cnnBDOpePrv)
            dapProveedores.SelectCommand = New SqlCommand(strProveedores, cnnBDOpePrv)
            darProveedores = cmdProveedores.ExecuteReader()
            If darProveedores.HasRows Then
                If darProveedores.Read Then
                    Try
                        lblPrv.Text = darProveedores.GetString(2).Trim
                    Catch exc As System.Exception
                        lblPrv.Text = ""
                    End Try
                    Try
                        lblDom.Text = darProveedores.GetString(3).Trim
                    Catch exc As System.Exception
                        lblDom.Text = ""
                    End Try
                    Try
                        strCiu = darProveedores.GetString(5).Trim
                    Catch exc As System.Exception
                        strCiu = ""
                    End Try
                    ' The city is looked up while this reader is still open, which works because
                    ' Leer_Ciudad uses its own connection.
                    Leer_Ciudad()
                    Try
                        mTelCli = darProveedores.GetString(7).Trim
                    Catch exc As System.Exception
                        mTelCli = ""
                    End Try
                    ' Indica que si existe el Cliente.
                    bolExistePrv = True
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdProveedores.Dispose()
            dapProveedores.Dispose()
            If darProveedores IsNot Nothing Then darProveedores.Close()
            cnnBDOpePrv.Close()
            cnnBDOpePrv.Dispose()
        End Try
    End Sub
    Private Sub Leer_Ciudad()
        Try
            bolExisteCiu = False
            ' The label is cleared first, so an empty or unknown strCiu leaves it blank.
            lblCiu.Text = ""
            cnnBDOpeCiu.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCiu.Open()
            strCiudades = "SELECT * FROM OpeCiu WHERE OpeCiu_Cve = " & PreparaStr(strCiu)
            cmdCiudades = New SqlCommand(strCiudades, cnnBDOpeCiu)
            dapCiudades.SelectCommand = New SqlCommand(strCiudades, cnnBDOpeCiu)
            darCiudades = cmdCiudades.ExecuteReader()
            If darCiudades.HasRows Then
                If darCiudades.Read Then
                    Try
                        ' A null city name, or no city row, leaves the label empty.
                        lblCiu.Text = darCiudades.GetString(1).Trim
                    Catch exc As System.Exception
                        lblCiu.Text = ""
                    End Try
                    bolExisteCiu = True
                End If
            End If
        Catch exc As System.Exception
            MessageBox.Show(exc.Message.ToString())
        Finally
            cmdCiudades.Dispose()
            dapCiudades.Dispose()
            If darCiudades IsNot Nothing Then darCiudades.Close()
            cnnBDOpeCiu.Close()
            cnnBDOpeCiu.Dispose()
        End Try
    End Sub
End Class
