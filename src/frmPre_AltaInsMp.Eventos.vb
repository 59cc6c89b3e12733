' Handles the events of a form that registers and maintains insumos: loading sets up paths, logos,
' fields and the controls shown, and the toolbar handler picks an action by the index of the
' button clicked. Several actions open a dialog and then read a shared variable it fills, such as
' modClaveIns or mClave, once ShowDialog returns. The file import runs in steps: case 24 picks the
' file, has Calcular_registros set intKont and asks for confirmation, then Registrar_UPcSKu reads
' each comma-separated line and saves it through Proceso_grabarUPC. The run is logged with
' Registra_seguridad and the file is then deleted.
Imports System.data.sqlclient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the MessageBox result compared with vbYes; DialogResult.Yes and vbYes share the value
    ''' 6, so the comparison holds.
    ''' </summary>
    Dim Respuesta As Object

    Private Sub frmPre_AltaInsMp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' strPF becomes a Program Files folder, chosen by the process architecture variable, and
        ' case 22 later builds the path of the external program from it.
        strPF = Environment.GetEnvironmentVariable("processor_architecture")
        If strPF = "AMD64" Then
            strPF = Environment.GetEnvironmentVariable("programfiles(x86)")
        Else
            strPF = Environment.GetEnvironmentVariable("programfiles")
        End If
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        modClaveIns = ""

        strIns = ""
        Msg_Error()
        Cargar_CmbTip()

        Asignar_Sel()

        Inicializar_camposTxt()
        Proceso_CargarLogos()
        Tool_tips()
        ActivarInactivar_campos(False)
        modTip = Val(txtTip.Text)

        strTablaIva = ""
        strTablaIesp = ""

        ' The first character of modVecCom selects the starting mode: "0" checks rad1, anything
        ' else checks rad2.
        If Mid(modVecCom, 1, 1) = "0" Then rad1.Checked = True Else rad2.Checked = True

        Carga_controles()

        Autoriza_Opciones()
        Autoriza_botones()

        lblTca.Text = Format(modTca, "#,##0.0000")
        Conexion_a_Contabilidad()

        ' Characters 111 and 128 of modVecCom each switch a part of the form on only when they are
        ' "1".
        If Mid(modVecCom, 111, 1) = "1" Then
            fraInsBas.Visible = True
        Else
            fraInsBas.Visible = False
        End If

        Definir_FocusClave()

        If Mid(modVecCom, 128, 1) = "1" Then
            lblCtaPred.Visible = True
            txtCtaPredial.Visible = True
        Else
            lblCtaPred.Visible = False
            txtCtaPredial.Visible = False
        End If

        strCveProdSat = ""

    End Sub
    Private Sub frmPre_AltaInsMp_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed
        ' Frees the images the form loaded when it closes.
        Dispose_Imagen()
    End Sub
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' The case numbers are positions in tbaPrincipal.Buttons, so adding or moving a toolbar
        ' button shifts which action runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                Try
                    modTip = txtTip.Text
                Catch ex As Exception
                    modTip = "4"
                End Try
                Dim forma As New frmPre_ConsultaInsumos
                forma.ShowDialog()
                ' The search dialog leaves modClaveIns empty when nothing was chosen; otherwise
                ' its first character is the type and the rest is the code.
                If modClaveIns = "" Then
                    txtIns.Focus()
                Else
                    txtTip.Text = Mid(modClaveIns, 1, 1)
                    txtIns.Text = Mid(modClaveIns, 2)
                    ' In rad2 mode the chosen record is first read as in rad1 mode, then the mode
                    ' is restored and Proceso_claveIns runs, with the key fields locked so only
                    ' the description onward can be edited.
                    If rad2.Checked Then
                        rad1.Checked = True
                        Leer_Ins()
                        rad2.Checked = True
                        Proceso_claveIns()
                        txtTip.Enabled = False
                        txtIns.Enabled = False
                        txtUpc.Enabled = False
                        fraForCve.Enabled = False
                        txtDes.Focus()
                    Else
                        Leer_Ins()
                        txtDes.Focus()
                    End If
                End If
            Case 8
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Try
                    ' Errors from saving, cancelling and deleting are caught here and show no
                    ' message.
                    Proceso_grabar()
                Catch ex As Exception
                End Try
                Windows.Forms.Cursor.Current = Cursors.Default
            Case 10
                Try
                    Proceso_cancelar()
                Catch ex As Exception
                End Try
            Case 12
                ' When ValidaInsumo fails and bolExisteIns is set, the warning is shown and the
                ' fields are left as they are. When it fails without bolExisteIns, nothing is
                ' deleted but the fields are still cleared below.
                If Not ValidaInsumo() Then
                    If bolExisteIns Then
                        Beep()
                        MessageBox.Show("No se permite la baja de este insumo " & Chr(13) & strClave & "  " & txtDes.Text.Trim & Chr(13) & "Ya que forma parte de una receta, documento, o grupo. ", "Baja no permitida...", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                Else
                    Try
                        Proceso_borrar()
                    Catch ex As Exception
                    End Try
                End If
                Inicializar_camposTxt()
                ActivarInactivar_campos(False)
                Definir_FocusClave()
            Case 18
                ' modIns and modDes pass the current key and description to the selection dialog,
                ' and the grid and the selections are redrawn after it closes.
                modIns = txtTip.Text + txtIns.Text
                modDes = txtDes.Text
                Dim forma As New frmPre_AsignarSel
                forma.ShowDialog()
                Exhibe_grid()
                Exhibir_VecSel()
                txtDes.Focus()
            Case 20
                cmbIns.Text = Nothing
                picIns.Image = Nothing
            Case 22
                ' Grabar_IntSel runs before the external program starts, and the form waits for
                ' that program to exit before reloading the logo list.
                Grabar_IntSel()
                Try
                    proProc = New Process()
                    proProc.StartInfo.FileName = strPF & modPathDirUti & "\SieWcm"
                    proProc.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                    proProc.Start()
                    proProc.WaitForExit()
                    proProc.Close()
                    ' The logo shown is kept around the reload so the same logo can be reselected
                    ' afterwards.
                    strInsA = cmbIns.Text
                    Proceso_CargarLogos()
                    strIns = strInsA
                    cmbIns.SelectedItem = strIns
                Catch ex As Exception
                    ' Any failure to start or run the program, including a missing file, ends here
                    ' with the message that the application is not installed.
                    MessageBox.Show(ex.Message.ToString + vbCr + "Aplicación no instalada ", "Status", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End Try
            Case 24
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                opfExplorador.Reset()
                ' Only the chosen file name is kept: the stream is opened to check the choice and
                ' closed at once, and Registrar_UPcSKu reopens the file by name.
                opfExplorador.InitialDirectory = strPathDocs & "\Inventarios"
                opfExplorador.Filter = "key files (*.*)|*.*"
                opfExplorador.FilterIndex = 2
                opfExplorador.RestoreDirectory = True
                If opfExplorador.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    stmRuta = opfExplorador.OpenFile()
                    If stmRuta IsNot Nothing Then
                        strTxt = (opfExplorador.FileName.Trim())
                        stmRuta.Close()
                        Windows.Forms.Cursor.Current = Cursors.WaitCursor
                        Calcular_registros()
                        Windows.Forms.Cursor.Current = Cursors.Default
                        ' The total shown is intKont minus one, which matches the first line that
                        ' Registrar_UPcSKu skips.
                        Respuesta = (MessageBox.Show("Desea dar de alta los UPCs / SKUs que contiene el archivo " & Chr(13) & strTxt & " ?" & Chr(13) & "Total: " & (intKont - 1).ToString & " UPCs / SKUs" & Chr(13) & Chr(13) & "Este proceso:" & Chr(13) & "1. Registra el UPC / SKU si no existe" & Chr(13) & "2. Actualiza el UPC / SKU si existe" & Chr(13) & "3. Borra el archivo importado" & Chr(13) & Chr(13) & "Confirmar...", "Importación de archivo...", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
                        If Respuesta = vbYes Then
                            Registrar_UPcSKu()
                        End If
                    End If
                End If
            Case 28
                Try
                    Dim forma As New frmPre_ConsultarCatProdSat
                    forma.ShowDialog()
                    ' An empty mClave after the catalog dialog clears the stored SAT key and its
                    ' description; otherwise mClave and mClaveDes are copied to the text box and
                    ' the shared strings.
                    If mClave = "" Then
                        strCveProdSat = ""
                        strCveSatDes = ""
                        txtCveSat.Focus()
                    Else
                        txtCveSat.Text = mClave
                        strCveProdSat = mClave
                        strCveSatDes = mClaveDes
                    End If
                Catch ex As Exception
                End Try
            Case 30
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Abre_Documento(modPathUrl)
                Windows.Forms.Cursor.Current = Cursors.Default
            Case 32
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
                Abre_Documento("https://www.youtube.com/watch?v=fKTMmWWvD0A&feature=youtu.be")
                Windows.Forms.Cursor.Current = Cursors.Default
                Windows.Forms.Cursor.Current = Cursors.WaitCursor
            Case 34
                Try
                    Dim forma As New frmPre_ConsultarCatUnidSat
                    forma.ShowDialog()
                    If mClave = "" Then
                        strCveUnidSat = ""
                        strUniSatDes = ""
                        strUniSat = ""
                        txtUniSat.Focus()
                    Else
                        txtUniSat.Text = mClave
                        strCveUnidSat = mClave
                        strUniSatDes = mClaveDes
                    End If
                Catch ex As Exception
                End Try
                Windows.Forms.Cursor.Current = Cursors.Default
            Case 36
                ' Every OpeIns row whose group equals txtGpo receives the SAT key and SAT unit now
                ' in the text boxes, whatever insumo is on screen.
                Respuesta = (MessageBox.Show("Desea sustituir clave SAT " & txtCveSat.Text & " y Unidad Sat " & txtUniSat.Text & Chr(13) & "en todos los los insumos que pertenezcan al grupo " & txtGpo.Text & " ?" & Chr(13) & Chr(13) & "Confirmar...", "Actualizar clave SAT...", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk))
                If Respuesta = vbYes Then
                    Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    Beep()
                    strIns = "UPDATE OpeIns SET OpeIns_CatSat = " & PreparaStr(txtCveSat.Text) & " ," & "OpeIns_UniSat = " & PreparaStr(txtUniSat.Text) & " WHERE OpeIns_Gpo = " & PreparaStr(txtGpo.Text)
                    ' The statement is handed over as dapIns.UpdateCommand and in strDatos, and
                    ' Actualiza_datos runs it.
                    dapIns.UpdateCommand = New SqlCommand(strIns, cnnBDOpe)
                    strDatos = strIns
                    Actualiza_datos()
                    strTipo = "P"
                    strActividad = "Proceso automático: Se sustituyó clave sat " & txtCveSat.Text & " y unidad sat " & txtUniSat.Text & " en insumos de grupo " & txtGpo.Text
                    ' Mid keeps only the first 200 characters of the activity text before it is
                    ' logged.
                    strActividad = Mid(strActividad, 1, 200)
                    Registra_seguridad()
                    Beep()
                    MessageBox.Show("Claves SAT actualizadas...", "Fin de proceso...", MessageBoxButtons.OK)
                End If
                Windows.Forms.Cursor.Current = Cursors.Default
        End Select
    End Sub
    Private Sub Registrar_UPcSKu()

        ' intMax takes the count from Calcular_registros before Parametros_ProgressBar runs. PBar1
        ' then moves one step per line read, the skipped first line included.
        intMax = intKont
        Parametros_ProgressBar()
        ' The file is read through file number 1, which the Finally block closes.
        FileOpen(1, strTxt, OpenMode.Input, OpenAccess.Default, OpenShare.Default)
        Try
            intK = 0
            ' Four connections share one connection string and stay open for the whole file. They,
            ' and the file, are closed once the loop ends or fails.
            cnnBDOpeUpc.ConnectionString = modstrcnnBDOpe
            cnnBDOpeUpc.Open()
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cnnBDOpeIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIns.Open()
            cnnBDOpeIva.ConnectionString = modstrcnnBDOpe
            cnnBDOpeIva.Open()
            bolPri = True
            intKA = 0
            intKM = 0

            While Not EOF(1)
                PBar1.PerformStep()
                strLinea = LineInput(1)
                ' bolPri starts True, so the first line is consumed without being saved and each
                ' later line is handled as a record.
                If bolPri = False Then
                    ' Fields are code, short name, name, price and tax table. A line with fewer
                    ' fields raises an index error that each Try turns into a default value.
                    Dim Palabras() As String = Split(strLinea, ",")
                    Try
                        strCveUpc = Palabras(0).Trim
                    Catch ex As Exception
                        strCveUpc = ""
                    End Try
                    Try
                        strNomcUpc = Palabras(1).Trim
                    Catch ex As Exception
                        strNomcUpc = ""
                    End Try
                    Try
                        strNomUpc = Palabras(2).Trim
                    Catch ex As Exception
                        strNomUpc = ""
                    End Try
                    ' A missing name falls back to the short name.
                    If strNomUpc = "" Then strNomUpc = strNomcUpc
                    Try
                        decPreUpc = Palabras(3)
                    Catch ex As Exception
                        decPreUpc = 0
                    End Try
                    ' The price in the file is in thousandths: "12500" becomes 12.5. A price that
                    ' fails to convert counts as 0, and results above 99999.999 are also set to 0.
                    decPreUpc = decPreUpc / 1000
                    If decPreUpc > 99999.999 Then decPreUpc = 0
                    Try
                        strTabIvaUpc = Palabras(4).Trim
                    Catch ex As Exception
                        strTabIvaUpc = "0"
                    End Try
                    ' This is a string comparison, so a single-character table above "7", such as
                    ' "8", is reset to "0".
                    If strTabIvaUpc > "7" Then strTabIvaUpc = "0"

                    ' When character 109 of modVecCom is "1", the file price is treated as
                    ' including tax and is divided by 1 plus decPorIva percent, as set by
                    ' Leer_Iva2. For example, 116 with decPorIva 16 gives 100.0000.
                    If Mid(modVecCom, 109, 1) = "1" Then
                        Leer_Iva2()
                        decPreUpc = decPreUpc / (1 + (decPorIva / 100))
                        decPreUpc = Math.Round(decPreUpc, 4)
                    End If
                    ' Proceso_grabarUPC saves each record using the values set above and the four
                    ' connections opened before the loop.
                    Proceso_grabarUPC()
                Else
                    bolPri = False
                End If
            End While
        Finally
            ' The Finally block closes and disposes all four connections and closes the file, even
            ' when a line fails. The error still leaves the method, so the summary and the
            ' deletion below are skipped.
            cnnBDOpeUpc.Close()
            cnnBDOpeUpc.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
            cnnBDOpeIns.Close()
            cnnBDOpeIns.Dispose()
            cnnBDOpeIva.Close()
            cnnBDOpeIva.Dispose()

            FileClose(1)
        End Try
        PBar1.Visible = False
        strTipo = "P"
        ' intKA and intKM start at zero before the loop. They are reported here as additions and
        ' modifications and written to the security log, cut to 200 characters.
        strActividad = "Proceso automático: Se registraron " & intKA.ToString & " altas y " & intKM.ToString & " modificaciones"
        strActividad = Mid(strActividad, 1, 200)
        Registra_seguridad()
        Beep()
        MessageBox.Show("Este proceso automático realizó:" & Chr(13) & intKA.ToString & "  altas  y  " & intKM.ToString & "  modificaciones", "Fin de proceso...", MessageBoxButtons.OK)
        Try
            ' The imported file is deleted after the summary, as the confirmation message said it
            ' would be. If the deletion fails, no message is shown.
            Kill(strTxt)
        Catch ex As Exception
        End Try
        Inicializar_camposTxt()
        ActivarInactivar_campos(False)
        Definir_FocusClave()
    End Sub
End Class
