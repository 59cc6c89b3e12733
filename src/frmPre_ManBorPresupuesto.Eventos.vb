Imports System.Data.SqlClient
''' <summary>
''' The code of the screen that deletes quotes, in the manner of frmPre_ReimprimirFactura: the saved
''' quotes (vwPre) filtered by name, folio, dates and "only to invoice"; the lines (vwMpr) and totals
''' of the selected one; Borrar deletes it (OpePre and OpeMpr), Imprimir prints it (chkR: only the
''' lines pending delivery), Calcular fills the list's subtotals, BorrarTodos deletes every quote
''' whose lines are all delivered.
''' </summary>
Partial Public Class frmPre_ManBorPresupuesto

    Public Sub New()
        MyBase.New()
        ' bLoad is set before InitializeComponent so events raised while controls are built and
        ' loaded are ignored by the handlers that check it; Load clears it at the end.
        bLoad = True
        InitializeComponent()
        claExhibeLogo = New claseExhibeLogo
        ' One connection object serves every Actualiza_datos call; each call sets its connection
        ' string while closed and reopens it.
        cnnBDOpe = New SqlConnection
        dapCdx = New SqlDataAdapter
        intMaxOpc = 2
        ' With intMaxOpc 2, ReDim gives ctrlMenu three slots, indexes 0 through 2.
        ReDim ctrlMenu(intMaxOpc)
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private Sub frmPre_ManBorPresupuesto_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        lblNomMes.Text = modNomMes
        ' bLoad is cleared only after Proceso_Inicial, Carga_controles and Autoriza_Opciones have
        ' all run.
        Proceso_Inicial()
        Carga_controles()
        Autoriza_Opciones()
        bLoad = False
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL literal: blank becomes NULL; otherwise quotes are doubled and the
    ''' trimmed text is wrapped in quotes, so " A'B " gives 'A''B'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" + strValor.Trim + "'"
        End If
    End Function

    ''' <summary>
    ''' Runs whatever statement is in strDatos, so callers set it just before; errors are shown in a
    ''' message box and not passed on, so the caller goes on with its next step.
    ''' </summary>
    Private Sub Actualiza_datos()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            cmdDatos = New SqlCommand(strDatos, cnnBDOpe)
            cmdDatos.ExecuteNonQuery()
        Catch exc As System.Exception
            MessageBox.Show("Error al actualizar datos:" & Err.Number & " " & Err.Description, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            If cmdDatos IsNot Nothing Then cmdDatos.Dispose()
            ' Closing in Finally leaves cnnBDOpe closed for the next ConnectionString assignment,
            ' which a SqlConnection accepts only while closed.
            cnnBDOpe.Close()
        End Try
    End Sub

    ''' <summary>Clears the totals and spans the date filter over the saved quotes (today if none).</summary>
    Private Sub Inicializar_Campos()
        lblSub.Text = "" : txtIva.Text = "" : lblTot.Text = "" : lblReg.Text = "" : lblImporteTexto.Text = ""
        Try
            Using cnnBDOpeFec As New SqlConnection(modstrcnnBDOpe)
                cnnBDOpeFec.Open()
                ' Both scalars run on one open connection; on an empty OpePre each comes back
                ' DBNull.
                Dim objMin As Object = New SqlCommand("SELECT MIN(OpePre_Fec) FROM OpePre", cnnBDOpeFec).ExecuteScalar()
                Dim objMax As Object = New SqlCommand("SELECT MAX(OpePre_Fec) FROM OpePre", cnnBDOpeFec).ExecuteScalar()
                ' DBNull gives today, so an empty table spans today only; any error also sets both
                ' to today.
                datFecha1 = If(IsDBNull(objMin), Today, CDate(objMin))
                datFecha2 = If(IsDBNull(objMax), Today, CDate(objMax))
            End Using
        Catch ex As Exception
            datFecha1 = Today : datFecha2 = Today
        End Try
        ' Setting the pickers raises ValueChanged; Filtros_Changed acts on it only when bLoad is
        ' off.
        dtpFechaIni.Value = datFecha1.Date
        dtpFechaFin.Value = datFecha2.Date
    End Sub

    Private Sub Exhibe_Docs()
        Try
            cnnBDOpeDoc = New SqlConnection(modstrcnnBDOpe)
            dasDoc = New DataSet
            ' Fill opens and closes the connection itself; the Finally then disposes it.
            Dim dapDoc As New SqlDataAdapter("SELECT * FROM vwPre ORDER BY aFac", cnnBDOpeDoc)
            dapDoc.Fill(dasDoc, "tabDoc")
            davDoc = dasDoc.Tables("tabDoc").DefaultView
            davDoc.AllowNew = False
            grdDoc.DataSource = davDoc
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            cnnBDOpeDoc.Dispose()
        End Try
        ' Count of every loaded quote, before any filter.
        lblDoc.Text = davDoc.Count.ToString
    End Sub

    ''' <summary>Applies the filters to the list and goes to its first row.</summary>
    Private Sub Procesa_grid()
        ' Each piece of the filter is kept in its own field: dates with an exclusive end at the
        ' next midnight, name and folio with quotes doubled, aSfa '1' when chkFac is on.
        strFilFecha = "aFec >= #" & dtpFechaIni.Value.Date.ToString("MM/dd/yyyy") & "# AND aFec < #" & dtpFechaFin.Value.Date.AddDays(1).ToString("MM/dd/yyyy") & "#"
        strFilNombre = If(txtNombre.Text.Trim = "", "", " AND aNom LIKE '%" & Escapa_Comodines(Replace(txtNombre.Text.Trim, "'", "''")) & "%'")
        strFilFac = If(txtFactura.Text.Trim = "", "", " AND aFac LIKE '%" & Replace(txtFactura.Text.Trim, "'", "''") & "%'")
        strFilSfa = If(chkFac.Checked, " AND aSfa = '1'", "")
        Filtra_Lista(grdDoc, davDoc, strFilFecha & strFilNombre & strFilFac & strFilSfa)
        lblDoc.Text = davDoc.Count.ToString
        ' Moving to the first row makes Exhibe_Factura show that quote; on an empty list the
        ' current row is left as it is.
        If davDoc.Count > 0 Then grdDoc.CurrentRowIndex = 0
    End Sub

    ''' <summary>The lines and totals of the selected quote (chkR: only the lines pending delivery).</summary>
    Private Sub Exhibe_Factura()
        ' strClave is the form's field, so the key set here is what Borrar and Imprimir work on;
        ' ten zeros stand in when no row is current.
        strClave = StrDup(10, "0")
        If grdDoc.CurrentRowIndex >= 0 AndAlso grdDoc.CurrentRowIndex < davDoc.Count Then strClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString
        Encabezado_Presupuesto(strClave, txtFac, txtPrv, lblPrv, lblDom, lblCiu, dtpFec, txtTabIva, txtTca)
        Try
            davCdxIns = Lineas_Presupuesto(strClave, chkR.Checked)
            grdCdx.DataSource = davCdxIns
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        lblReg.Text = davCdxIns.Count.ToString
        decTotIva = 0
        ' IVA from the header row's aIva, 0 on DBNull or with no selection.
        If strClave <> StrDup(10, "0") AndAlso Not IsDBNull(davDoc(grdDoc.CurrentRowIndex)("aIva")) Then decTotIva = CDec(davDoc(grdDoc.CurrentRowIndex)("aIva"))
        ' The amount in words returned by Totales_Presupuesto is kept in modImptxt for the report.
        modImptxt = Totales_Presupuesto(davCdxIns, decTotIva, radD.Checked, lblSub, txtIva, lblTot, lblImporteTexto)
    End Sub

    Private Sub Filtros_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged, txtFactura.TextChanged, _
        dtpFechaIni.ValueChanged, dtpFechaFin.ValueChanged, chkFac.CheckedChanged
        ' Events raised during load or a reload are ignored.
        If bLoad Then Exit Sub
        Procesa_grid()
        Exhibe_Factura()
    End Sub

    ''' <summary>
    ''' Click, row change and chkR all reload the selected quote's detail.
    ''' </summary>
    Private Sub grdDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.Click, grdDoc.CurrentCellChanged, chkR.CheckedChanged
        If bLoad Then Exit Sub
        Exhibe_Factura()
    End Sub

    ''' <summary>Deletes the quote with key strClave: its lines, then its header.</summary>
    Private Sub Borra_Presupuesto()
        ' Both deletes work from strClave, which the caller sets first.
        Borrar_Cdx()
        strDatos = "DELETE OpePre WHERE OpePre_Cve = " & PreparaStr(strClave)
        Actualiza_datos()
    End Sub

    ''' <summary>Buttons: 2 Borrar, 4 Imprimir, 6 Calcular, 8 BorrarTodos.</summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                If grdDoc.CurrentRowIndex < 0 OrElse grdDoc.CurrentRowIndex >= davDoc.Count Then
                    MessageBox.Show("Seleccione un presupuesto", "Borrar", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                strClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString.Trim
                ' The log text is built before the delete, while the row still holds aNum and
                ' aNom.
                strActividad = "Baja: Presupuesto " & strClave & ", " & davDoc(grdDoc.CurrentRowIndex)("aNum").ToString & " " & davDoc(grdDoc.CurrentRowIndex)("aNom").ToString
                Borra_Presupuesto()
                strTipo = "B"
                Registra_seguridad()
                ' The reload runs with bLoad on, so filter events from resetting the controls
                ' don't trigger reloads of their own.
                bLoad = True
                Proceso_Inicial()
                bLoad = False
            Case 4
                ' Needs loaded lines; an empty modStaRei keeps the Reimpresion parameter off the
                ' report.
                If davCdxIns Is Nothing OrElse davCdxIns.Count = 0 Then Exit Sub
                modRep = 24
                modStaRei = ""
                modDecTot = CDec(lblTot.Text)
                modDataView = davCdxIns
                Dim frmImp As New frmPre_ImpReportes
                frmImp.ShowDialog()
                strTipo = "R"
                strActividad = "Reporte: Presupuesto " & strClave
                Registra_seguridad()
            Case 6
                ' intMax must be set before Parametros_ProgressBar sizes the bar.
                intMax = davDoc.Count
                Parametros_ProgressBar()
                Using cnnBDOpeCdx2 As New SqlConnection(modstrcnnBDOpe)
                    cnnBDOpeCdx2.Open()
                    For Each drv As DataRowView In davDoc
                        ' For each visible quote the sum of its lines' aExt goes into aSub and
                        ' aTot = aSub + aIva on the loaded row: lines of 100 and 250 with aIva 56
                        ' give aSub 350 and aTot 406. Only the rows in memory change.
                        Dim cmdSum As New SqlCommand("SELECT SUM(aExt) FROM vwMpr WHERE aCve = @Cve", cnnBDOpeCdx2)
                        cmdSum.Parameters.AddWithValue("@Cve", drv("aCve").ToString)
                        Dim objSum As Object = cmdSum.ExecuteScalar()
                        ' A quote with no lines sums to DBNull, taken as 0.
                        decSub = If(IsDBNull(objSum), 0D, CDec(objSum))
                        drv.Row("aSub") = decSub
                        drv.Row("aTot") = decSub + If(IsDBNull(drv("aIva")), 0D, CDec(drv("aIva")))
                        PBar1.PerformStep()
                    Next
                End Using
                PBar1.Visible = False
                ' The button is disabled after one pass.
                tbaPrincipal.Buttons(6).Enabled = False
            Case 8
                ' The default button is No, so Enter alone does not confirm.
                Respuesta = MessageBox.Show("Desea borrar los presupuestos surtidos totalmente ?", "Confirmar...", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button2)
                If Respuesta <> DialogResult.Yes Then Exit Sub
                Dim lstSurtidos As New List(Of String)
                Using cnnBDOpeCdx2 As New SqlConnection(modstrcnnBDOpe)
                    cnnBDOpeCdx2.Open()
                    ' For each quote with lines, counts those not fully delivered: aSur below aCan
                    ' or null. Lines of 5 of 5 and 3 of 3 count 0 and the quote is deleted; one
                    ' line of 2 of 3 counts 1 and it stays. Runs over all of vwMpr, not the
                    ' filtered list, and quotes without lines never appear.
                    Dim dr As SqlDataReader = New SqlCommand("SELECT aCve, SUM(CASE WHEN aSur < aCan OR aSur IS NULL THEN 1 ELSE 0 END) FROM vwMpr GROUP BY aCve", cnnBDOpeCdx2).ExecuteReader()
                    While dr.Read()
                        If Convert.ToInt32(dr(1)) = 0 Then lstSurtidos.Add(dr.GetString(0))
                    End While
                    ' Keys are collected and the reader closed before any delete; the deletes go
                    ' through Actualiza_datos on its own connection.
                    dr.Close()
                End Using
                intMax = lstSurtidos.Count
                Parametros_ProgressBar()
                For Each strClv As String In lstSurtidos
                    ' Each key goes into strClave, which Borra_Presupuesto reads.
                    strClave = strClv
                    Borra_Presupuesto()
                    PBar1.PerformStep()
                Next
                PBar1.Visible = False
                ' The whole run is logged once, as type P with the count.
                strTipo = "P"
                strActividad = "Proceso automático: Se borraron " & lstSurtidos.Count & " presupuestos surtidos."
                Registra_seguridad()
                MessageBox.Show("Se borraron " & lstSurtidos.Count & " presupuestos surtidos totalmente.", "Fin de proceso...")
                bLoad = True
                Proceso_Inicial()
                bLoad = False
        End Select
    End Sub
End Class
