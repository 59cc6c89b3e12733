''' <summary>
''' The working period: year and month. Aceptar sets modAno, modMesOpe, modDia (the month's last day)
''' and modNomMes, which the quote screens read when it closes.
''' </summary>
Public Class frmPre_ManParametros
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The Load handler assigns CInt(modAno) to this control, and NumericUpDown throws
    ''' ArgumentOutOfRangeException for a value outside 2000 to 2099, so modAno must already hold a
    ''' year in that range.
    ''' </summary>
    Friend WithEvents nudAno As New NumericUpDown With {.Minimum = 2000, .Maximum = 2099}
    Friend WithEvents cmbMes As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend WithEvents btnAceptar As New Button With {.Text = "Aceptar"}
    Friend WithEvents btnCancelar As New Button With {.Text = "Cancelar"}
    ''' <summary>
    ''' The months are listed in es-MX names, upper-cased, in calendar order, so list index = month
    ''' − 1; Load and Aceptar both rely on that mapping.
    ''' </summary>
    Dim culMx As Globalization.CultureInfo = Globalization.CultureInfo.GetCultureInfo("es-MX")

    Public Sub New()
        MyBase.New()
        Text = "Sistema de Presupuestos - Parámetros"
        Controls.Add(New Label With {.Text = "Año", .Location = New Point(12, 15), .AutoSize = True})
        Controls.Add(New Label With {.Text = "Mes", .Location = New Point(12, 45), .AutoSize = True})
        nudAno.SetBounds(80, 12, 80, 20)
        cmbMes.SetBounds(80, 42, 140, 20)
        For intMes As Integer = 1 To 12
            cmbMes.Items.Add(UCase(culMx.DateTimeFormat.GetMonthName(intMes)))
        Next
        btnAceptar.SetBounds(40, 80, 80, 26)
        btnCancelar.SetBounds(130, 80, 80, 26)
        Controls.AddRange(New Control() {nudAno, cmbMes, btnAceptar, btnCancelar})
        ClientSize = New Size(250, 120)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
    End Sub

    Private Sub frmPre_ManParametros_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        nudAno.Value = CInt(modAno)
        ' A stored month of "03" gives CInt 3, which selects index 2, the third name in the list.
        cmbMes.SelectedIndex = CInt(modMesOpe) - 1
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Dim intAno As Integer = CInt(nudAno.Value)
        ' SelectedIndex is never −1 here because Load always selects an entry and the DropDownList
        ' style blocks free text.
        Dim intMes As Integer = cmbMes.SelectedIndex + 1
        modAno = intAno.ToString
        ' Two-digit padding turns month 3 into "03", the same form that Load converts back into a
        ' list index.
        modMesOpe = intMes.ToString("00")
        ' This is the month's last day, which accounts for leap years: 2024 with month 2 gives
        ' "29", and 2023 with month 2 gives "28".
        modDia = Date.DaysInMonth(intAno, intMes).ToString
        ' The stored name is the upper-cased text shown in the list, not the culture's original
        ' casing.
        modNomMes = cmbMes.Text
        Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancel closes the form without touching any module value, so the previous period stays
        ' in effect.
        Close()
    End Sub
End Class
