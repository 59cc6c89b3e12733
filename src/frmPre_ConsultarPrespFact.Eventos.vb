Imports System.Data.SqlClient
''' <summary>
''' The code of the invoiced-quotes lookup, as frmPre_ConsultarPresupuestos: the saved quotes (vwPre),
''' with chkFac only those invoiced (nothing left to invoice), filtered by name, folio and dates; the
''' lines (vwMpr) and totals of the selected one. Insertar or a double click hands back modClave.
''' </summary>
Partial Public Class frmPre_ConsultarPrespFact

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        claExhibeLogo = New claseExhibeLogo
    End Sub

    ''' <summary>
    ''' Clears modClave first, so closing the form without a pick hands back an empty key; the end
    ''' date starts at today and the invoiced-only check starts on.
    ''' </summary>
    Private Sub frmPre_ConsultarPrespFact_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        modClave = ""
        lblNomMes.Text = modNomMes
        dtpFechaFin.Value = Today
        ' Checking chkFac raises Filtros_Changed before the list is loaded; Filtra_Docs returns at
        ' once whenever davDoc is Nothing, and the call at the end of Load filters the fresh view.
        chkFac.Checked = True
        Try
            cnnBDOpeDoc = New SqlConnection(modstrcnnBDOpe)
            dasDoc = New DataSet
            ' Fill opens the closed connection itself and closes it again, so the Finally only has
            ' to dispose it; the grid binds to the table's default view, which Filtra_Docs then
            ' narrows.
            Call New SqlDataAdapter("SELECT * FROM vwPre ORDER BY aFac", cnnBDOpeDoc).Fill(dasDoc, "tabDoc")
            davDoc = dasDoc.Tables("tabDoc").DefaultView
            davDoc.AllowNew = False
            grdDoc.DataSource = davDoc
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' On a failed load the filters and the detail panel are not run.
            Exit Sub
        Finally
            cnnBDOpeDoc.Dispose()
        End Try
        Filtra_Docs()
    End Sub

    ''' <summary>
    ''' Rebuilds the whole row filter from every control at once. Dates go as #MM/dd/yyyy# literals,
    ''' the form the DataView expression syntax reads whatever the culture, and the end is exclusive
    ''' at the next midnight, so a quote timed at any hour of the end day is kept.
    ''' </summary>
    Private Sub Filtra_Docs()
        If davDoc Is Nothing Then Exit Sub
        Dim strFiltro As String = "aFec >= #" & dtpFechaIni.Value.Date.ToString("MM/dd/yyyy") & "# AND aFec < #" & _
            dtpFechaFin.Value.Date.AddDays(1).ToString("MM/dd/yyyy") & "#"
        ' Single quotes are doubled so a name with an apostrophe can't end the string literal
        ' early; only the name text also goes through Escapa_Comodines, the folio text does not.
        If txtNombre.Text.Trim <> "" Then strFiltro &= " AND aNom LIKE '%" & Escapa_Comodines(Replace(txtNombre.Text.Trim, "'", "''")) & "%'"
        If txtFactura.Text.Trim <> "" Then strFiltro &= " AND aFac LIKE '%" & Replace(txtFactura.Text.Trim, "'", "''") & "%'"
        If chkFac.Checked Then strFiltro &= " AND aSfa = '0'"
        Filtra_Lista(grdDoc, davDoc, strFiltro)
        ' Refreshes the detail for whichever row is current after the filter moved or emptied the
        ' list.
        Exhibe_Cdx()
    End Sub

    Private Sub Filtros_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged, txtFactura.TextChanged, _
        dtpFechaIni.ValueChanged, dtpFechaFin.ValueChanged, chkFac.CheckedChanged
        Filtra_Docs()
    End Sub

    ''' <summary>The lines and totals of the selected quote (chkR: only the lines pending delivery).</summary>
    Private Sub Exhibe_Cdx()
        ' The ten-zero key stands in when no row is current and is passed on to the header and
        ' lines routines; the same literal gates the IVA read below.
        Dim strClave As String = "0000000000"
        ' CurrentRowIndex can be -1 on an empty grid or lie beyond a view just narrowed by a
        ' filter, hence the bounds check before indexing davDoc.
        If grdDoc.CurrentRowIndex >= 0 AndAlso grdDoc.CurrentRowIndex < davDoc.Count Then strClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString
        Encabezado_Presupuesto(strClave, txtFac, txtPrv, lblPrv, lblDom, lblCiu, dtpFec, txtTabIva, txtTca)
        Try
            davCdx = Lineas_Presupuesto(strClave, chkR.Checked)
            grdCdx.DataSource = davCdx
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        lblReg.Text = davCdx.Count.ToString
        Dim decIva As Decimal = 0
        ' The quote's IVA comes from the header row's aIva, not from the lines; DBNull or no
        ' selection leaves it at 0.
        If strClave <> "0000000000" AndAlso Not IsDBNull(davDoc(grdDoc.CurrentRowIndex)("aIva")) Then decIva = CDec(davDoc(grdDoc.CurrentRowIndex)("aIva"))
        Totales_Presupuesto(davCdx, decIva, radD.Checked, lblSub, txtIva, lblTot, lblImporteTexto)
    End Sub

    ''' <summary>
    ''' Also bound to chkR, so switching between all lines and pending lines reloads the detail.
    ''' </summary>
    Private Sub grdDoc_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.CurrentCellChanged, chkR.CheckedChanged
        Exhibe_Cdx()
    End Sub

    Private Sub grdDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.DoubleClick
        Asigna_Clave()
    End Sub

    ''' <summary>
    ''' Without a valid current row nothing happens and the form stays open with modClave still
    ''' empty.
    ''' </summary>
    Private Sub Asigna_Clave()
        If grdDoc.CurrentRowIndex < 0 OrElse grdDoc.CurrentRowIndex >= davDoc.Count Then Exit Sub
        modClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString.Trim
        Me.Close()
    End Sub

    ''' <summary>Buttons: 2 Insertar, 4 print the selected quote, 6 print the listed quotes, 8 Calcular.</summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        ' The case is chosen by the button's position in the Buttons collection, so reordering the
        ' buttons changes which action runs.
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                Asigna_Clave()
            Case 4, 6
                If tbaPrincipal.Buttons.IndexOf(e.Button) = 4 Then
                    If davCdx Is Nothing OrElse davCdx.Count = 0 Then Exit Sub
                    modDataView = davCdx
                    modImptxt = lblImporteTexto.Text
                    ' The total is parsed back from lblTot, so it relies on the text
                    ' Totales_Presupuesto put there.
                    modDecTot = CDec(lblTot.Text)
                    strActividad = "Reporte: Presupuesto facturado " & davDoc(grdDoc.CurrentRowIndex)("aCve").ToString
                Else
                    modDataView = davDoc
                    modFiltros = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString
                    strActividad = "Reporte: Presupuestos facturados " & modFiltros
                End If
                modRep = 24
                Dim frmImp As New frmPre_ImpReportes
                ' ShowDialog blocks until the viewer is closed; only then is the print logged with
                ' type R and the activity text set above.
                frmImp.ShowDialog()
                strTipo = "R"
                Registra_seguridad()
            Case 8
                Dim decTot As Decimal = 0
                ' Sums aTot over the rows the filter leaves visible, skipping DBNull; rows of 100,
                ' DBNull and 50.5 show "3  150.50", the count including the null row.
                For Each drv As DataRowView In davDoc
                    If Not IsDBNull(drv("aTot")) Then decTot += CDec(drv("aTot"))
                Next
                ' Written into lblReg, which Exhibe_Cdx overwrites with the line count on the next
                ' row change.
                lblReg.Text = davDoc.Count.ToString & "  " & Format(decTot, "#,##0.00")
        End Select
    End Sub
End Class
