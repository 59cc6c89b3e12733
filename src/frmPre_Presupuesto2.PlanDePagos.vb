' Handles the payment-plan part of the quote form: it looks up a declaration record, tests a
' second database connection, validates the discount, installation, advance, interest and term
' boxes, and computes an advance plus two monthly payments. Each input box filters keystrokes in
' KeyPress and range-checks on Enter or Down in KeyDown. It then moves focus in a fixed order:
' installation, discount, advance, first interest, first term, second interest, second term.
' Calcular_Pagos reads the box texts rather than the values the KeyDown handlers store.
' Insertar_Instalación rebuilds an installation charge from the grid rows before the payments are
' recomputed.
Imports System.Data.SqlClient
Imports System.Math
Imports ControlTextBoxEntero.ControlTextBoxEntero
Imports ControlTextBoxString
Imports ControlTextBoxStringNup
Imports ControlTextBoxDecimal

Partial Public Class frmPre_Presupuesto2
    Inherits System.Windows.Forms.Form

#Region "Declaraciones"

    ' clase de conexión a la base de datos

    ' variables para relacionar la tabla con el data view

    'variable para bandera de nuevo registro

    'variables para el manejo de la grid

    'variables para leer los cargos

    'Variables para el manejo de la partida y la cantidad

    'Variables para determina si existe o no el pedimento

    'variables para calcular totales

#End Region

#Region "leer info pedimento"
    ''' <summary>
    ''' Looks up the declaration whose key is Module1.modClavePedimento and copies its number, date
    ''' and third column into shared fields. bolExistePed ends True only when a row was actually
    ''' read.
    ''' </summary>
    Private Sub Leer_Pedimento()
        Try
            ' Reset first, so a failed or empty lookup leaves the flag False.
            bolExistePed = False
            cnnBDOpePed.ConnectionString = Module1.modstrcnnBDOpe

            cnnBDOpePed.Open()

            ' Crea la instrucción SELECT.
            strPed = "SELECT * FROM OpePed WHERE OpePed_Ped = @Ped"

            ' Crea el objeto SqlCommand y lo identifica con la instrucción SELECT.
            cmdPed = New SqlCommand(strPed, cnnBDOpePed)
            cmdPed.Parameters.AddWithValue("@Ped", If(Module1.modClavePedimento, ""))

            ' Crea el objeto SqlDataAdapter y usa su propiedad SelectCommand para identificar
            ' la instrucción SELECT y su conexión asociada.
            dapPed.SelectCommand = New SqlCommand(strPed, cnnBDOpePed)
            dapPed.SelectCommand.Parameters.AddWithValue("@Ped", If(Module1.modClavePedimento, ""))

            ' Crea el objeto SqlDataReader mediante la ejecución del método ExecuteReader
            ' del objeto SqlCommand.
            darPed = cmdPed.ExecuteReader()

            ' leemos para buscar el pedimento
            If darPed.HasRows() Then
                ' Only the first matching row is used, and columns are read by position (0, 1, 2),
                ' so the table's column order must stay as it is.
                If darPed.Read() Then
                    Try
                        ' Each column has its own Try, so a null or wrongly typed value blanks
                        ' only that field and the other fields are still read.
                        Module1.strNumPed = darPed.GetString(0).Trim()
                    Catch ex As Exception
                        Module1.strNumPed = ""
                    End Try

                    Try
                        ' The date is kept as text in the short date format of the current
                        ' culture.
                        Module1.strFecPed = darPed.GetDateTime(1).ToShortDateString()
                    Catch ex As Exception
                        Module1.strFecPed = ""
                    End Try

                    Try
                        strAduPed = darPed.GetString(2).Trim()
                    Catch ex As Exception
                        strAduPed = ""
                    End Try

                    ' se cambia a true la bandera de existencia de pedimento
                    bolExistePed = True
                End If
            End If

        Catch ex As Exception

            ' Errors are only shown to the user. bolExistePed stays False because it is set as the
            ' last step inside the Try.
            MessageBox.Show(ex.Message.ToString)

        Finally
            'Cerrar el datareader.
            If cmdPed IsNot Nothing Then cmdPed.Dispose()
            ' This cleanup runs whether the lookup succeeded or failed, releasing the command,
            ' adapter, reader and connection.
            dapPed.Dispose()
            If darPed IsNot Nothing Then darPed.Close()
            cnnBDOpePed.Close()
            cnnBDOpePed.Dispose()


        End Try
    End Sub
#End Region

#Region "Conexiona Pol"

    ''' <summary>
    ''' Sets modCnxPol to "1" when the test connection succeeds (empty message) and to "0" when it
    ''' returns an error message.
    ''' </summary>
    Private Sub Conexion_a_Pol()
        'prueba si hay conexion con policia
        Dim str As String
        str = (PruebaConexion_BDPol())
        If str <> "" Then
            modCnxPol = "0"
        Else
            modCnxPol = "1"
        End If
    End Sub

    ''' <summary>
    ''' Returns an empty string when the connection is usable, or the exception message when opening
    ''' fails. An already open connection counts as usable and is left untouched. Otherwise the
    ''' connection is opened only as a test and closed again in Finally.
    ''' </summary>
    Public Function PruebaConexion_BDPol(Optional ByVal UserName As String = "", Optional ByVal Password As String = "", Optional ByVal DataSource As String = "") As String


        If cnnBDPol.State <> ConnectionState.Open Then
            Try
                cnnBDPol.ConnectionString = Module1.modstrcnnBDPol
                cnnBDPol.Open()
                PruebaConexion_BDPol = ""
            Catch ex As System.Exception
                PruebaConexion_BDPol = ex.Message

            Finally
                ' Closing here means a successful test leaves no open connection behind.
                cnnBDPol.Close()
                cnnBDPol.Dispose()
            End Try
        Else
            PruebaConexion_BDPol = ""
        End If
    End Function
#End Region

#Region "chkSer"
    ''' <summary>
    ''' Mirrors the check box into Module1.modSer as "1" or "0" for code outside this form.
    ''' </summary>
    Private Sub chkSer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSer.CheckedChanged
        If chkSer.Checked Then
            Module1.modSer = "1"
        Else
            Module1.modSer = "0"
        End If
    End Sub
#End Region

#Region "descuento"

    ''' <summary>
    ''' On Enter or Down, accepts a discount from 0 to 99.99, then recalculates and moves to the
    ''' advance box. Unreadable or empty text converts to 0, so it is accepted as no discount.
    ''' </summary>
    Private Sub txtPorDsc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorDsc.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : decPorDscX = CDec(txtPorDsc.Text) : Catch ex As Exception : decPorDscX = 0 : End Try
            ' Example: 100 is rejected and focus stays here, while 12.5 passes.
            If decPorDscX < 0 Or Convert.ToDouble(decPorDscX) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtPorDsc, "Porcentaje de descuento inválido")
                decPorDscX = 0
                txtPorDsc.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtPorDsc, "")
            Calcular_Pagos()
            txtPorAnt.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Swallows Enter, Tab and Escape so they insert nothing. Lets digits, control keys, '.' and
    ''' '-' through and blocks everything else. A minus sign can be typed, so negatives reach
    ''' KeyDown and are rejected there.
    ''' </summary>
    Private Sub txtPorDsc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorDsc.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Recomputes whenever the box is left, so moving away with the mouse still updates the totals.
    ''' </summary>
    Private Sub txtPorDsc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorDsc.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "txtPins"
    ''' <summary>
    ''' Same 0 to 99.99 check for the installation percentage, but nothing is recalculated here.
    ''' Focus goes straight to the discount box, whose handlers recalculate.
    ''' </summary>
    Private Sub txtPins_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPins.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : mdecPinsX = CDec(txtPins.Text) : Catch ex As Exception : mdecPinsX = 0 : End Try
            If mdecPinsX < 0 Or Convert.ToDouble(mdecPinsX) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtPins, "Porcentaje de instalación inválido")
                mdecPinsX = 0
                txtPins.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtPins, "")
            txtPorDsc.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Same keystroke filter as the discount box.
    ''' </summary>
    Private Sub txtPins_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPins.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then

        Else
            e.Handled = True
        End If
    End Sub
#End Region

#Region "anticipo"

    ''' <summary>
    ''' Accepts an advance percentage from 0 to 99.99, recalculates, and moves on to the first
    ''' interest box.
    ''' </summary>
    Private Sub txtPorAnt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorAnt.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : decPorAntX = CDec(txtPorAnt.Text) : Catch ex As Exception : decPorAntX = 0 : End Try
            If decPorAntX < 0 Or Convert.ToDouble(decPorAntX) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtPorAnt, "Porcentaje de anticipo inválido")
                decPorAntX = 0
                txtPorAnt.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtPorAnt, "")
            Calcular_Pagos()
            txtPorInt3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as the other percentage boxes.
    ''' </summary>
    Private Sub txtPorAnt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorAnt.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box recalculates, as with the discount.
    ''' </summary>
    Private Sub txtPorAnt_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorAnt.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "txtPorInt3"

    ''' <summary>
    ''' First interest percentage, limited to 0 to 99.99; after a valid entry it recalculates and
    ''' moves to its term box.
    ''' </summary>
    Private Sub txtPorInt3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorInt3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : decPorMes3X = CDec(txtPorInt3.Text) : Catch ex As Exception : decPorMes3X = 0 : End Try
            If decPorMes3X < 0 Or Convert.ToDouble(decPorMes3X) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtMes3, "Porcentaje de interés inválido")
                decPorMes3X = 0
                txtPorInt3.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtMes3, "")
            Calcular_Pagos()
            txtMes3.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same keystroke filter as the other percentage boxes.
    ''' </summary>
    Private Sub txtPorInt3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorInt3.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box recalculates the payments.
    ''' </summary>
    Private Sub txtPorInt3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorInt3.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "txtMes3"

    Private Sub txtMes3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMes3.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            ' Empty text converts to 0 and therefore fails the range check below.
            Try : decMes3X = CDec(txtMes3.Text) : Catch ex As Exception : decMes3X = 0 : End Try
            ' Terms run from 1 to 36 months; the payments divide by the term.
            If decMes3X < 1 Or decMes3X > 36 Then
                Beep()
                ErrorProv.SetError(txtMes3, "Meses de crédito inválido")
                decMes3X = 0
                txtMes3.Focus()
                Exit Sub
            End If

            ErrorProv.SetError(txtMes3, "")
            Calcular_Pagos()
            txtPorInt12.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Unlike the percentage boxes, no '.' or '-' gets through, so a typed term is a whole,
    ''' non-negative number.
    ''' </summary>
    Private Sub txtMes3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMes3.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box recalculates the payments.
    ''' </summary>
    Private Sub txtMes3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMes3.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "txtPorInt12"

    ''' <summary>
    ''' Second interest percentage, with the same 0 to 99.99 rule; a valid entry recalculates and
    ''' moves to txtMes12.
    ''' </summary>
    Private Sub txtPorInt12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPorInt12.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : decPorMes12X = CDec(txtPorInt12.Text) : Catch ex As Exception : decPorMes12X = 0 : End Try
            If decPorMes12X < 0 Or Convert.ToDouble(decPorMes12X) > 99.99 Then
                Beep()
                ErrorProv.SetError(txtMes12, "Porcentaje de interés inválido")
                decPorMes12X = 0
                txtPorInt12.Focus()
                Exit Sub
            End If
            ErrorProv.SetError(txtMes12, "")
            Calcular_Pagos()
            txtMes12.Focus()
        End If
    End Sub

    Private Sub txtPorInt12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPorInt12.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Or e.KeyChar = "."c Or e.KeyChar = "-"c Then

        Else
            e.Handled = True
        End If
    End Sub

    Private Sub txtPorInt12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPorInt12.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "txtMes12"
    ''' <summary>
    ''' Second term, with the same 1 to 36 check as the first. After a valid entry, focus stays on
    ''' this box, the last in the sequence.
    ''' </summary>
    Private Sub txtMes12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtMes12.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            Try : decMes12X = CDec(txtMes12.Text) : Catch ex As Exception : decMes12X = 0 : End Try
            If decMes12X < 1 Or decMes12X > 36 Then
                Beep()
                ErrorProv.SetError(txtMes12, "Meses de crédito inválido")
                decMes12X = 0
                txtMes12.Focus()
                Exit Sub
            End If

            ErrorProv.SetError(txtMes12, "")
            Calcular_Pagos()
            txtMes12.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Digits and control keys only, as in the first term box.
    ''' </summary>
    Private Sub txtMes12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMes12.KeyPress
        If e.KeyChar = ChrW(Keys.Enter) Or e.KeyChar = ChrW(Keys.Tab) Or e.KeyChar = ChrW(Keys.Escape) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or Char.IsControl(e.KeyChar) Then

        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box recalculates the payments.
    ''' </summary>
    Private Sub txtMes12_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMes12.LostFocus
        Calcular_Pagos()
    End Sub
#End Region

#Region "CALCULOS PARA TXT"

    ''' <summary>
    ''' Recomputes the discount, discounted total, advance and the two monthly payments from the box
    ''' texts and lblSub. It shows the results, writes the normalized inputs back, and then calls
    ''' Calcular_ImpTxt. Each payment is (base − advance) × (1 + rate/12 × months) ÷ months: simple
    ''' interest spread evenly over the term.
    ''' </summary>
    Private Sub Calcular_Pagos()

        'obtenemos los valores necesarios
        Try : mdecSubX = CDec(lblSub.Text) : Catch ex As Exception : mdecSubX = 0 : End Try
        ' Percentages become fractions rounded to four places, the two decimals the boxes show, so
        ' 12.5 becomes 0.125 and shows again as 12.50. Any text that fails to convert counts as 0.
        Try : mdecPorDscX = Math.Round(CDec(txtPorDsc.Text) / 100D, 4) : Catch ex As Exception : mdecPorDscX = 0 : End Try
        Try : mdecPinsX = Math.Round(CDec(txtPins.Text) / 100D, 4) : Catch ex As Exception : mdecPinsX = 0 : End Try
        Try : mdecPorAntX = Math.Round(CDec(txtPorAnt.Text) / 100D, 4) : Catch ex As Exception : mdecPorAntX = 0 : End Try
        Try : mdecPorMes3X = Math.Round(CDec(txtPorInt3.Text) / 100D, 4) : Catch ex As Exception : mdecPorMes3X = 0 : End Try
        Try : mdecPorMes12X = Math.Round(CDec(txtPorInt12.Text) / 100D, 4) : Catch ex As Exception : mdecPorMes12X = 0 : End Try
        ' Terms are rounded to two places here, but they are written back without decimals.
        Try : mdecMes3X = Math.Round(CDec(txtMes3.Text), 2) : Catch ex As Exception : mdecMes3X = 0 : End Try
        Try : mdecMes12X = Math.Round(CDec(txtMes12.Text), 2) : Catch ex As Exception : mdecMes12X = 0 : End Try
        ' A term of 0 months, which the term boxes refuse, leaves the payments as they were.
        If mdecMes3X = 0 Or mdecMes12X = 0 Then Exit Sub
        Try : mdecIva = CDec(txtIva.Text) : Catch ex As Exception : mdecIva = 0 : End Try
        Try : mdecPiva = CDec(lblPorIva.Text) : Catch ex As Exception : mdecPiva = 0 : End Try

        ' obtenemos el descuento
        mdecDscX = Math.Round(mdecSubX * mdecPorDscX, 2)

        ' obtenemos el total con descuento
        mdecTotX = Math.Round(mdecSubX - mdecDscX, 2)

        ' chkTot chooses the base: checked uses the discounted total, unchecked uses the subtotal
        ' before discount. Example: subtotal 10,000, discount 10%, advance 20%, rate 12%, 6
        ' months. Checked: advance 1,800; 7,200 × (1 + 0.01 × 6) = 7,632, ÷ 6 = 1,272.00.
        ' Unchecked: advance 2,000; 8,000 × 1.06 = 8,480, ÷ 6 = 1,413.33.
        If chkTot.Checked Then
            ' obtenemos el anticipo
            mdecAntX = Math.Round(mdecTotX * mdecPorAntX, 2)

            ' obtenemos el total a devolver con el 3%
            mdecTotMes3X = Math.Round(((mdecTotX - mdecAntX) * (1 + ((mdecPorMes3X / 12) * mdecMes3X))) / mdecMes3X, 2)

            ' obtenemos el total a devolver con el 12
            mdecTotMes12X = Math.Round(((mdecTotX - mdecAntX) * (1 + ((mdecPorMes12X / 12) * mdecMes12X))) / mdecMes12X, 2)
        Else
            ' obtenemos el anticipo
            mdecAntX = Math.Round(mdecSubX * mdecPorAntX, 2)

            ' obtenemos el total a devolver con el 3%
            mdecTotMes3X = Math.Round(((mdecSubX - mdecAntX) * (1 + ((mdecPorMes3X / 12) * mdecMes3X))) / mdecMes3X, 2)

            ' obtenemos el total a devolver con el 12
            mdecTotMes12X = Math.Round(((mdecSubX - mdecAntX) * (1 + ((mdecPorMes12X / 12) * mdecMes12X))) / mdecMes12X, 2)
        End If

        ' Results use thousands separators and two decimals in the current culture, e.g. 1272
        ' shows as 1,272.00.
        lblPorDes.Text = Format(mdecDscX, "#,##0.00")
        lblTotCdsc.Text = Format(mdecTotX, "#,##0.00")
        lblPorAnt.Text = Format(mdecAntX, "#,##0.00")
        lblMes3.Text = Format(mdecTotMes3X, "#,##0.00")
        lblMes12.Text = Format(mdecTotMes12X, "#,##0.00")

        ' The rounded values are written back, so the boxes show exactly what was used in the
        ' calculation.
        txtPorDsc.Text = Format(mdecPorDscX * 100, "#,##0.00")
        txtPins.Text = Format(mdecPinsX * 100, "#,##0.00")
        txtPorAnt.Text = Format(mdecPorAntX * 100, "#,##0.00")
        ' "#0" drops the decimals, so a term of 6 shows as 6.
        txtMes3.Text = Format(mdecMes3X, "#0")
        txtMes12.Text = Format(mdecMes12X, "#0")
        txtPorInt3.Text = Format(mdecPorMes3X * 100, "#,##0.00")
        txtPorInt12.Text = Format(mdecPorMes12X * 100, "#,##0.00")

        ' Runs last, after every label and box has been updated in this pass.
        Calcular_ImpTxt()
    End Sub

    ''' <summary>
    ''' Rebuilds the installation charge first, then recalculates, so the payments are computed
    ''' after the grid has changed.
    ''' </summary>
    Private Sub btnActualizar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActualizar.Click
        Insertar_Instalación()
        Calcular_Pagos()
    End Sub

    ''' <summary>
    ''' Walks the charge grid, removes any existing installation row, and adds up the amounts of
    ''' rows in group "001". It then prepares a one-piece installation charge priced from that sum.
    ''' </summary>
    Private Sub Insertar_Instalación()

        ' Nothing happens on an empty grid, so no installation charge is created.
        If davCdx.Count > 0 Then
            ' The equipment total restarts at 0 on each press.
            decTotEqu = 0

            ' abre la conexion
            cnnBDOpe.ConnectionString = Module1.modstrcnnBDOpe
            ' Opened before the loop and closed after it, so each Leer_Ins2 call inside the loop
            ' runs with cnnBDOpe open.
            cnnBDOpe.Open()

            'obtenemos los totales
            ' From the last row to the first, so deleting an installation row does not move the rows
            ' still to be read.
            For intI = davCdx.Count - 1 To 0 Step -1

                ' Moving the current row makes CurrentRowIndex the index used by the reads below.
                grdCdx.CurrentRowIndex = intI
                If intI > 0 Then
                    ' Clears the selection of the row above, so only the row being processed is
                    ' highlighted.
                    grdCdx.UnSelect(grdCdx.CurrentRowIndex - 1)
                End If
                'Leer el cargo
                strClaveIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aIns")

                ' valiacion del cargo 
                If strClaveIns = "100407" Then
                    ' Removing the old installation row means the charge is rebuilt from the
                    ' remaining rows and is not counted in the sum.
                    davCdx.Delete(grdCdx.CurrentRowIndex)
                Else

                    ' strGpoIns is tested right after Leer_Ins2 runs for this row's strClaveIns.
                    ' Only rows whose group is "001" add their aExt to decTotEqu.
                    decTotIns = davCdx.Item(grdCdx.CurrentRowIndex).Item("aExt")
                    Leer_Ins2()

                    If strGpoIns = "001" Then
                        decTotEqu = decTotEqu + decTotIns

                    End If
                End If
            Next intI

            ' cerramos la cx
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

            ' Marks the coming charge as a new row, sets its key, and reads its data over a
            ' freshly opened connection.
            bolNuevoCdx = True
            strClaveIns = "100407"

            ' abre la conexion
            cnnBDOpe.ConnectionString = Module1.modstrcnnBDOpe
            cnnBDOpe.Open()
            Leer_Ins2()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()

            lblIns.Text = "INSTALACION DE EQUIPO"
            decCan = 1
            lblUni.Text = "PZA"
            ' The unit price is 5% of the equipment total with the fraction dropped by Fix:
            ' 1,234.56 gives 61.728, which becomes 61.
            decUni = Fix(0.05 * decTotEqu)
            decExt = decUni
            decIvaIns = decPiv

            ' si hay cargos en la cargos
            If decExt <> 0 Then
                ' Any equipment total under 20 gives a price of 0, and then no charge is passed
                ' on.
                Proceso_BorraModifica()
            End If

            'Activar botones de la grid
            ActivarInactivar_Grabar(True)
            ' Enables the grid's save buttons and puts focus in the charge entry box.
            txtTipIns.Focus()
        End If
    End Sub
#End Region

#Region "actualizar importes"

    ''' <summary>
    ''' Recalculates on demand without touching the grid.
    ''' </summary>
    Private Sub btnAct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAct.Click
        Calcular_Pagos()
    End Sub

#End Region

#Region "chkTot"
    ''' <summary>
    ''' Switching the base between subtotal and discounted total takes effect immediately.
    ''' </summary>
    Private Sub chkTot_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkTot.CheckedChanged
        Calcular_Pagos()
    End Sub

#End Region

End Class
