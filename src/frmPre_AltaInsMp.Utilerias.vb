' Helper routines for the form that run SQL against the operations database, fill the selection
' grid and the type combo, validate the header fields, show insumo images and save blank OpeIfi
' and OpeCif rows. The routines share form-level fields rather than parameters: strDatos, strSel
' and strUpc carry SQL text, bolExisteUpc and strCtaM123 carry lookup results, and intJ and intAut
' carry the menu being authorized. Order matters: Asignar_Sel must fill ctrlSel before any
' checkbox loop, Msg_Error must fill MsgErr before ValidaDesc, and Carga_controles must fill
' ctrlMenu before Autoriza_Opciones. The account text boxes form a chain where a completed,
' verified txtCc1 moves focus to txtCc2 and then to txtCc3.
Option Strict Off
Option Explicit On
Imports System.Data
Imports System.Data.SqlClient
Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form


    Private Sub Actualiza_datos()
        Try
            ' The caller sets strDatos before calling. The connection string is assigned on every
            ' call because the Finally block disposes cnnBDOpe, and a disposed SqlConnection loses
            ' its connection string. Errors are only shown in a message box, so the caller cannot
            ' tell whether the statement ran.
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' cmdDatos is Nothing only when no command has been created yet, for example when Open
            ' fails on the first call.
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    Private Sub Actualiza_datos2()
        Try
            ' Unlike Actualiza_datos, this neither opens nor closes cnnBDOpe, so the caller must
            ' open it first. This lets Grabar_Ifi and Grabar_Cif run several statements on one
            ' open connection.
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cmdDatos.Dispose()
        End Try
    End Sub

    Private Sub Exhibe_grid()
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            ' PreparaStr quotes strMax, so a blank strMax becomes NULL and the condition matches
            ' no rows.
            strSel = "SELECT * FROM vwSel WHERE aCve <= " & PreparaStr(strMax)
            dapSel.SelectCommand = New SqlClient.SqlCommand(strSel, cnnBDOpeSel)
            dasSel = New DataSet
            dapSel.Fill(dasSel, "grdSel")
            datSel = dasSel.Tables("grdSel")
            If Not dasSel Is Nothing Then
                davSel = New DataView()
                davSel = dasSel.Tables("grdSel").DefaultView
                grdSel.DataSource = davSel
                ' The first row is selected only when the grid already has a current row and the
                ' view has at least one row.
                If grdSel.CurrentRowIndex <> -1 AndAlso davSel.Count > 0 Then
                    grdSel.Select(0)
                End If
            End If
        Catch Excep As Exception
            ' In VB.NET the Err object is filled from the caught exception, so Err.Description
            ' matches Excep.Message.
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapSel.Dispose()
            dasSel.Dispose()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    Private Sub Exhibe_grid2()
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            ' Same flow as Exhibe_grid, but it loads only the rows whose aCve equals '0000'.
            strSel = "SELECT * FROM vwSel WHERE aCve = " & PreparaStr("0000")
            dapSel.SelectCommand = New SqlClient.SqlCommand(strSel, cnnBDOpeSel)
            dasSel = New DataSet
            dapSel.Fill(dasSel, "grdSel")
            datSel = dasSel.Tables("grdSel")
            If Not dasSel Is Nothing Then
                davSel = New DataView()
                davSel = dasSel.Tables("grdSel").DefaultView
                grdSel.DataSource = davSel
                If grdSel.CurrentRowIndex <> -1 AndAlso davSel.Count > 0 Then
                    grdSel.Select(0)
                End If
            End If
        Catch Excep As Exception
            MessageBox.Show("Error al exhibir grid: " & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapSel.Dispose()
            dasSel.Dispose()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    Private Sub Proceso_CargarLogos()
        cmbIns.Items.Clear()
        Try
            ' Dir with a pattern returns the first matching .jpg name in modPathInsumos, and each
            ' later Dir() with no argument returns the next match. It returns "" once the matches
            ' run out, which ends the loop.
            strImg = modPathInsumos & "\*.jpg"
            strImg = Dir(strImg)
            ' With Option Strict Off, the length is treated as a Boolean, so any non-empty first
            ' match counts as true.
            If Len(strImg) Then
                cmbIns.Items.Add(strImg)
                Do
                    strImg = Dir()
                    If strImg = "" Then
                        Exit Do
                    End If
                    cmbIns.Items.Add(strImg)
                Loop Until strImg = ""
            End If
            ' Clearing the text leaves no file preselected. Any exception is swallowed, so the
            ' list may be only partly filled.
            cmbIns.Text = ""
        Catch Excep As Exception
        End Try
    End Sub

    Private Sub Msg_Error()
        ' ValidaDesc reads MsgErr(0), so this must run first or the error provider shows an empty
        ' message.
        MsgErr(0) = "Este campo requiere información"
        MsgErr(1) = "No se permite la comilla"
        MsgErr(2) = "Sólo números"
        MsgErr(3) = "Sólo letras"
        MsgErr(4) = "Seleccione una fecha"
        MsgErr(5) = "Opción inválida"
        MsgErr(6) = "No existe el grupo"
        MsgErr(7) = "No existe la tabla de iva"
    End Sub


    ''' <summary>
    ''' The checks run in order and stop at the first failure. Each passed field has its earlier
    ''' error cleared, so only the failing control stays flagged. Text that starts with a space,
    ''' such as " abc", is rejected. The function returns True only when every check passes or is
    ''' skipped.
    ''' </summary>
    Private Function ValidaDesc() As Boolean
        '***************************************************************
        'Rutina que valida los datos del encabezado del catálogo.
        '***************************************************************
        '***********************************
        'Validar descripción.
        '***********************************
        'Descripción no puede ser vacía.
        If txtDes.Text = "" Or Len(txtDes.Text) = 0 Or Mid(txtDes.Text, 1, 1) = " " Then
            Beep()
            ' ErrorProv shows the message beside the control until the Else branch on a later call
            ' clears it with "".
            ErrorProv.SetError(txtDes, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtDes, "")
        End If

        '***********************************
        'Validar UCO.
        '***********************************
        'UCO no puede ser vacío.
        If txtDes.Text = "" Or Len(txtUco.Text) = 0 Or Mid(txtUco.Text, 1, 1) = " " Then
            Beep()
            ErrorProv.SetError(txtUco, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtUco, "")
        End If

        '***********************************
        'Validar Iva.
        '***********************************
        'Iva no puede ser vacío.
        If txtIva.Text = "" Or Len(txtIva.Text) = 0 Then
            Beep()
            ErrorProv.SetError(txtIva, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(txtIva, "")
        End If

        '***********************************
        'Validar tip.
        '***********************************
        'tip no puede ser vacío.
        If cmbTip.Text = "" Or Len(cmbTip.Text) = 0 Then
            Beep()
            ErrorProv.SetError(cmbTip, MsgErr(0))
            Return False
        Else
            ErrorProv.SetError(cmbTip, "")
        End If
        'Valida que exista el Upc.
        If Mid(modVecCom, 65, 1) = "1" Then
            If Len(txtPrv.Text.Trim) <> 0 Then
                ' The UPC lookup runs only when character 65 of modVecCom is "1" and txtPrv is not
                ' blank. Existe_Upc2 reads the SQL from strUpc and reports through bolExisteUpc.
                ' The same pair of fields is reused below for the SAT catalogue.
                strUpc = "SELECT * FROM OpeIns WHERE OpeIns_Upc = " & PreparaStr(txtPrv.Text.Trim)
                Call Existe_Upc2()
                If bolExisteUpc = False Then
                    Beep()
                    ErrorProv.SetError(txtPrv, "No existe el Upc")
                    Return False
                Else
                    ErrorProv.SetError(txtPrv, "")
                End If
            End If
        End If
        'Valida que exista la clave del SAT.
        If txtCveSat.Text.Trim <> "" Then
            ' PreparaStr trims the value, so spaces around the SAT key do not affect the lookup.
            strUpc = "SELECT * FROM OpeCatSat WHERE OpeCatSat_Cve = " & PreparaStr(txtCveSat.Text)
            Call Existe_Upc2()
            If bolExisteUpc = False Then
                Beep()
                ErrorProv.SetError(txtCveSat, "No existe la clave en catálogo del SAT")
                Return False
            Else
                ErrorProv.SetError(txtCveSat, "")
            End If
        End If
        Return True
    End Function

    Private Sub Habilitar_Sel()
        ' Every checkbox is disabled first, so only the keys that vwSel returns end up enabled.
        Inhabilitar_Sel()
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            strSel = "SELECT * FROM vwSel"
            cmdSel = New SqlCommand(strSel, cnnBDOpeSel)
            dapSel.SelectCommand = New SqlClient.SqlCommand(strSel, cnnBDOpeSel)
            darSel = cmdSel.ExecuteReader()
            If darSel.HasRows() Then
                While darSel.Read()
                    ' The first column must be a string. The string is used as the index into
                    ' ctrlSel, so a key of "03" has Val 3 and enables ctrlSel(3).
                    strSel = darSel.GetString(0)
                    If Val(strSel) <= intMaxSel Then
                        ctrlSel(strSel).Enabled = True
                    End If
                End While
            End If
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString)
        Finally
            If Not cmdSel Is Nothing Then cmdSel.Dispose()
            dapSel.Dispose()
            ' The reader is closed before the connection, since an open reader keeps the
            ' connection busy.
            If Not darSel Is Nothing Then darSel.Close()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    Private Sub Cargar_CmbTip()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            ' The connection is closed in Finally before Carga_CmbTip runs. This works because the
            ' combo is filled from the DataSet already in memory, not from the database.
            strTip = "SELECT * FROM vwTipos "
            dapTip.SelectCommand = New SqlClient.SqlCommand(strTip, cnnBDOpe)
            dasTip = New DataSet
            dapTip.Fill(dasTip, "tblTip")
            datTip = dasTip.Tables("tblTip")
            If Not dasTip Is Nothing Then
                davTip = New DataView()
                davTip = dasTip.Tables("tblTip").DefaultView()
            End If
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        Carga_CmbTip()
    End Sub

    Private Sub Carga_CmbTip()
        cmbTip.Items.Clear()
        ' The loop runs to the DataView count but reads rows from the table by index. With no sort
        ' or filter on the default view, the two sequences match. A row that fails is skipped
        ' silently.
        For intI = 0 To davTip.Count - 1
            Try
                dr1 = dasTip.Tables("tblTip").Rows(intI)
                cmbTip.Items.Add(dr1("ades"))
            Catch Excep As Exception
            End Try
        Next
    End Sub

    Private Sub Exhibe_Imagen()
        Try
            ' The previous image is disposed before loading the next one, because Image.FromFile
            ' keeps its file locked until then. If loading fails, for example with no selected
            ' item, the picture box stays hidden.
            If Not IsNothing(imgImagen) Then
                picIns.Hide()
                imgImagen.Dispose()
            End If
            imgImagen = Image.FromFile(IO.Path.Combine(modPathInsumos, cmbIns.SelectedItem))
            picIns.Image = imgImagen
            picIns.Show()
        Catch Excep As Exception
        End Try
    End Sub

    Private Sub Dispose_Imagen()
        Try
            ' This releases the image and its file lock without loading a new one. imgImagen keeps
            ' its reference afterwards.
            If Not IsNothing(imgImagen) Then
                picIns.Hide()
                imgImagen.Dispose()
            End If
        Catch Excep As Exception
        End Try
    End Sub


    Private Sub Inhabilitar_Sel()
        ' Indices start at 1 to match Asignar_Sel and the character positions of modVecSel.
        For intI = 1 To intMaxSel
            ctrlSel(intI).Enabled = False
        Next
    End Sub

    Private Sub Exhibir_VecSel()
        For intI = 1 To intMaxSel
            ' Character n of modVecSel drives checkbox n. For example, "1010" checks boxes 1 and
            ' 3. Any other character, or a position past the end of the string, where Mid returns
            ' "", leaves the box unchecked.
            If Mid(modVecSel, intI, 1) = "1" Then
                ctrlSel(intI).Checked = True
            Else
                ctrlSel(intI).Checked = False
            End If
        Next
    End Sub


    Private Sub Asignar_VecSel()
        For intI = 1 To intMaxSel
            If ctrlSel(intI).Checked Then
                ' The Mid statement overwrites one character in place and never changes the length
                ' of modVecSel.
                Mid(modVecSel, intI, 1) = "1"
            Else
                Mid(modVecSel, intI, 1) = "0"
            End If
        Next
    End Sub

    Private Sub Asignar_Sel()
        '**************************************************************************
        'Carga el arreglo pra validar los controles.
        '**************************************************************************
        ctrlSel(1) = CheckBox1
        ' Slot 0 of ctrlSel is never assigned. The rest of the file reads from index 1 upward.
        ctrlSel(2) = CheckBox2
        ctrlSel(3) = CheckBox3
        ctrlSel(4) = CheckBox4
        ctrlSel(5) = CheckBox5
        ctrlSel(6) = CheckBox6
        ctrlSel(7) = CheckBox7
        ctrlSel(8) = CheckBox8
        ctrlSel(9) = CheckBox9
        ctrlSel(10) = CheckBox10
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only value becomes the bare SQL keyword NULL. Otherwise, apostrophes
    ''' are doubled and the trimmed text is wrapped in quotes, so "O'Neil " gives 'O''Neil'. A
    ''' numeric argument such as 0 is converted to text and gives '0'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            'Sustituye el apostrofe por dos apostrofes
            strValor = Replace(strValor, "'", "''")
            'Concatena el apostrofe
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Same as PreparaStr but it keeps surrounding spaces: "  ab " gives '  ab '.
    ''' </summary>
    Private Function PreparaStr2(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr2 = "NULL"
        Else
            'Sustituye el apostrofe por dos apostrofes
            strValor = Replace(strValor, "'", "''")
            'Concatena el apostrofe
            PreparaStr2 = "'" & strValor & "'"
        End If
    End Function

    Private Sub Tool_tips()
        ' Chr(13) splits the tooltip into two lines.
        ToolTip1.SetToolTip(grdSel, "Doble click en registro para seleccionar" & Chr(13) & "Click en columna para ordenar")
    End Sub

    Private Sub Exhibe_mensaje()
        ' Case 1 stores the Yes/No answer in Respuesta for the caller to test. Any value of
        ' intMensaje other than 1 or 2 shows nothing and leaves Respuesta unchanged.
        Select Case intMensaje
            Case 1
                Respuesta = MessageBox.Show("Desea borrar el registro?", "Confirmar!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            Case 2
                MessageBox.Show("El registro está relacionado", "Opción no permitida!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Select
    End Sub

    Private Sub Grabar_Ifi()
        Try
            ' The row is keyed by strJ joined with strClave, holds strJ and strClave again further
            ' on, and fills every other position with '0'. Because VALUES has no column list, the
            ' number and order of values must match the OpeIfi columns exactly.
            strIns = "INSERT INTO OpeIfi VALUES (" & _
                PreparaStr(strJ & strClave) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(strJ) & "," & _
                PreparaStr(strClave) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & ")"

            dapIns.InsertCommand = New SqlCommand(strIns, cnnBDOpe)
            ' The SQL is handed over through strDatos. Actualiza_datos2 runs it on cnnBDOpe
            ' without opening it, so the caller must have cnnBDOpe open.
            strDatos = strIns
            Call Actualiza_datos2()
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub

    Private Sub Grabar_Cif()
        Try
            ' Same pattern as Grabar_Ifi for OpeCif, with a shorter row that ends with strJ and
            ' strClave.
            strIns = "INSERT INTO OpeCif VALUES (" & _
                PreparaStr(strJ & strClave) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(0) & "," & _
                PreparaStr(strJ) & "," & _
                PreparaStr(strClave) & ")"

            dapIns.InsertCommand = New SqlCommand(strIns, cnnBDOpe)
            strDatos = strIns
            Call Actualiza_datos2()
        Catch Excep As Exception
            MessageBox.Show(Excep.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapIns.Dispose()
        End Try
    End Sub

    Private Sub Carga_controles()
        ' These indices are the intJ values that Autoriza_Opciones loops over.
        ctrlMenu(1) = mnuAltGpo
        ctrlMenu(2) = mnuAltSel
    End Sub

    Private Sub Autoriza_Opciones()
        ' Each menu index maps to a character of modOpciones: menu 1 reads character 16 and menu 2
        ' reads character 17. Any intJ above 2 does nothing.
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1
                    intAut = 16
                    Call Autoriza_opcion()
                Case 2
                    intAut = 17
                    Call Autoriza_opcion()
            End Select
        Next
    End Sub

    Private Sub Autoriza_opcion()
        ' Inputs come through the shared fields intAut and intJ, so both must be set just before
        ' the call.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub

    Private Sub Autoriza_botones()
        ' Toolbar button 24 is enabled only when character 78 of modOpciones is "1".
        If Mid(modOpciones, 78, 1) = "1" Then
            tbaPrincipal.Buttons(24).Enabled = True
        Else
            tbaPrincipal.Buttons(24).Enabled = False
        End If
    End Sub

    Private Sub Grabar_IntSel()
        'Selecciona directorio
        ChDir(strPathDocs)
        ' ChDir changes the process-wide current directory, and strTip2 is then opened relative to
        ' it. The file is opened for random access with the record length of RegCarpeta. Record 1
        ' is overwritten with strTipDat and the file is closed. File number 1 is fixed, so this
        ' fails if that number is already open.
        FileOpen(1, strTip2, OpenMode.Random, , , Len(RegCarpeta))
        RegCarpeta.Linea = strTipDat
        FilePut(1, RegCarpeta, 1)
        FileClose(1)
    End Sub

    Private Sub txtCc1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCc1.TextChanged
        'Valida captura terminada.
        If Len(txtCc1.Text) <> txtCc1.MaxLength Then Exit Sub
        'Valida si ya existe la cuenta contable.
        strCtaContab = txtCc1.Text
        ' The lookup runs only once the text reaches MaxLength. Leer_NomCta reads the SQL from
        ' strNomCta and returns the account name in strCtaM123.
        strNomCta = "EXEC sp_NomMayor " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        'Valida si existe la cuenta contable.
        If strCtaM123 = Nothing Then
            ' With the = operator, VB treats Nothing and "" as equal, so an empty name also counts
            ' as a missing account. Selecting the text lets the next keystroke replace the whole
            ' entry.
            MessageBox.Show("No existe la cuenta de mayor " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'Selecciona la cuenta contable.
            txtCc1.SelectAll()
            txtCc1.Focus()
        Else
            'Despliega el nombre de la cuenta contable.
            lblMayor.Text = strCtaM123.Trim
            'Cambia el foco.
            txtCc2.Focus()
        End If
    End Sub


    Private Sub txtCc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc1.KeyDown
        ' Enter or Down moves focus to txtCc2 only when exactly four characters have been typed.
        ' Otherwise focus stays put.
        If e.KeyCode = Keys.Return Or e.KeyCode = Keys.Down Then
            'Si esta completo cambia el foco.
            If Len(txtCc1.Text) = 4 Then
                txtCc2.Focus()
            Else
                txtCc1.Focus()
            End If
        End If
    End Sub


    Private Sub txtCc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCc1.KeyPress
        'Valida solo numeros
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            ' Enter, Tab and Escape are swallowed. Digits and other control keys such as Backspace
            ' pass through, and everything else is blocked.
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtCc2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCc2.TextChanged
        'Valida captura terminada.
        If Len(txtCc2.Text) <> txtCc2.MaxLength Then Exit Sub
        'Valida si ya existe la cuenta contable.
        strCtaContab = txtCc1.Text & " " & txtCc2.Text
        ' The subaccount key joins both boxes with a space, so "1100" and "0001" give "1100 0001".
        strNomCta = "EXEC sp_NomSub " & PreparaStr(strCtaContab)
        Call Leer_NomCta()
        'Valida si existe la cuenta contable.
        If strCtaM123 = Nothing Then
            MessageBox.Show("No existe la cuenta contable " & strCtaContab, "Cuenta contable no autorizada", MessageBoxButtons.OK, MessageBoxIcon.Error)
            'Borra la cuenta contable.
            txtCc2.Text = ""
            txtCc2.SelectAll()
            txtCc2.Focus()
        Else
            'Despliega el nombre de la cuenta contable.
            lblSub1.Text = strCtaM123.Trim
            'Cambia el foco.
            txtCc3.Focus()
        End If
    End Sub

    Private Sub txtCc2_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCc2.KeyUp
        '*************************************************************
        'Rutina que se activa si se presiona una tecla.
        '*************************************************************
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Escape Then
            ' On key release, Up or Escape returns focus to the major-account box.
            txtCc1.Focus()
        End If
    End Sub

End Class
