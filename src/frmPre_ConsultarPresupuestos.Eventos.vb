Imports System.Data.SqlClient
''' <summary>
''' The code of the quotes lookup: the saved quotes (vwPre) in grdDoc, filtered by name, folio, dates
''' and "only to invoice"; the lines of the selected one (vwMpr) in grdCdx with its totals. Insertar or a
''' double click hands back modClave (year and folio, 10 characters); closing without a pick hands
''' back an empty key.
''' </summary>
Partial Public Class frmPre_ConsultarPresupuestos

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        claExhibeLogo = New claseExhibeLogo
    End Sub

    ''' <summary>
    ''' Same start as the invoiced lookup, with the list loading moved to Exhibe_Docs; modClave is
    ''' cleared so closing without a pick hands back an empty key.
    ''' </summary>
    Private Sub frmPre_ConsultarPresupuestos_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo
        modClave = ""
        lblNomMes.Text = modNomMes
        ' Setting the end date raises ValueChanged before the list exists; Filtra_Docs exits
        ' whenever davDoc is Nothing.
        dtpFechaFin.Value = Today
        Exhibe_Docs()
    End Sub

    Private Sub Exhibe_Docs()
        Try
            cnnBDOpeDoc = New SqlConnection(modstrcnnBDOpe)
            ' The query text and the adapter are kept in the form's fields strDoc and dapDoc.
            strDoc = "SELECT * FROM vwPre ORDER BY aFac"
            dapDoc = New SqlDataAdapter(strDoc, cnnBDOpeDoc)
            dasDoc = New DataSet
            dapDoc.Fill(dasDoc, "tabDoc")
            datDoc = dasDoc.Tables("tabDoc")
            davDoc = datDoc.DefaultView
            davDoc.AllowNew = False
            ' The grid is bound to the table itself, which the DataGrid shows through its
            ' DefaultView, the same view davDoc refers to, so filtering davDoc filters the grid.
            grdDoc.DataSource = datDoc
            ' Checking Contains first keeps a repeat call from adding the same table style a
            ' second time.
            If Not grdDoc.TableStyles.Contains(DataGridTableStyle2) Then grdDoc.TableStyles.Add(DataGridTableStyle2)
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        Finally
            ' Fill opened and closed the connection by itself; the Finally disposes it even after
            ' an error.
            cnnBDOpeDoc.Dispose()
        End Try
        ' Reached only when the load worked.
        Filtra_Docs()
    End Sub

    ''' <summary>
    ''' Same filter as the invoiced lookup, exclusive end at the next midnight and doubled quotes,
    ''' except that chkFac keeps rows whose aSfa is '1', and the visible count goes to lblDoc.
    ''' </summary>
    Private Sub Filtra_Docs()
        If davDoc Is Nothing Then Exit Sub
        Dim strFiltro As String = "aFec >= #" & dtpFechaIni.Value.Date.ToString("MM/dd/yyyy") & "# AND aFec < #" & _
            dtpFechaFin.Value.Date.AddDays(1).ToString("MM/dd/yyyy") & "#"
        If txtNombre.Text.Trim <> "" Then strFiltro &= " AND aNom LIKE '%" & Escapa_Comodines(Replace(txtNombre.Text.Trim, "'", "''")) & "%'"
        If txtFactura.Text.Trim <> "" Then strFiltro &= " AND aFac LIKE '%" & Replace(txtFactura.Text.Trim, "'", "''") & "%'"
        If chkFac.Checked Then strFiltro &= " AND aSfa = '1'"
        Filtra_Lista(grdDoc, davDoc, strFiltro)
        ' lblDoc holds the number of quotes left by the filter; Calcular later appends the total
        ' to it.
        lblDoc.Text = davDoc.Count.ToString
        Exhibe_Cdx()
    End Sub

    Private Sub Filtros_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged, txtFactura.TextChanged, _
        dtpFechaIni.ValueChanged, dtpFechaFin.ValueChanged, chkFac.CheckedChanged
        Filtra_Docs()
    End Sub

    ''' <summary>The lines and totals of the selected quote.</summary>
    Private Sub Exhibe_Cdx()
        ' The ten-zero key means "no row" both for the header and lines calls and for the IVA
        ' guard further down.
        Dim strClave As String = "0000000000"
        ' CurrentRowIndex may be -1 or beyond a view just shortened by the filter, so it is
        ' checked before indexing.
        If grdDoc.CurrentRowIndex >= 0 AndAlso grdDoc.CurrentRowIndex < davDoc.Count Then strClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString
        Encabezado_Presupuesto(strClave, txtFac, txtPrv, lblPrv, lblDom, lblCiu, dtpFec, txtTabIva, txtTca)
        Try
            davCdx = Lineas_Presupuesto(strClave, chkR.Checked)
            grdCdx.DataSource = davCdx
            ' The lines style is added once, after the new source is bound.
            If Not grdCdx.TableStyles.Contains(DataGridTableStyle1) Then grdCdx.TableStyles.Add(DataGridTableStyle1)
        Catch ex As Exception
            MessageBox.Show("Error al exhibir grid: " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        lblReg.Text = davCdx.Count.ToString
        Dim decIva As Decimal = 0
        ' IVA comes from the header row; DBNull or no row gives 0.
        If strClave <> "0000000000" AndAlso Not IsDBNull(davDoc(grdDoc.CurrentRowIndex)("aIva")) Then decIva = CDec(davDoc(grdDoc.CurrentRowIndex)("aIva"))
        Totales_Presupuesto(davCdx, decIva, radD.Checked, lblSub, txtIva, lblTot, lblImporteTexto)
    End Sub

    Private Sub grdDoc_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.CurrentCellChanged
        Exhibe_Cdx()
    End Sub

    Private Sub grdDoc_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdDoc.DoubleClick
        Asigna_Clave()
    End Sub

    ''' <summary>
    ''' Toggling chkR switches the same quote between all its lines and only those pending delivery.
    ''' </summary>
    Private Sub chkR_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkR.CheckedChanged
        Exhibe_Cdx()
    End Sub

    Private Sub Asigna_Clave()
        ' With no valid row the form stays open and modClave stays empty.
        If grdDoc.CurrentRowIndex < 0 OrElse grdDoc.CurrentRowIndex >= davDoc.Count Then Exit Sub
        modClave = davDoc(grdDoc.CurrentRowIndex)("aCve").ToString.Trim
        Me.Close()
    End Sub

    ''' <summary>Buttons: 2 Insertar, 4 print the selected quote, 6 print the listed quotes, 8 Calcular.</summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As Object, ByVal e As ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            Case 2
                Asigna_Clave()
            Case 4, 6
                If tbaPrincipal.Buttons.IndexOf(e.Button) = 4 Then
                    ' Needs loaded lines; lblTot is parsed back with CDec, so it must hold the
                    ' number Totales_Presupuesto wrote.
                    If davCdx Is Nothing OrElse davCdx.Count = 0 Then Exit Sub
                    modRep = 24
                    modDataView = davCdx
                    modImptxt = lblImporteTexto.Text
                    modDecTot = CDec(lblTot.Text)
                    strActividad = "Reporte: Presupuesto " & davDoc(grdDoc.CurrentRowIndex)("aCve").ToString
                Else
                    modRep = 24
                    ' The listed quotes print from the filtered view; modFiltros carries the date
                    ' range in short-date form.
                    modDataView = davDoc
                    modFiltros = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString
                    strActividad = "Reporte: Presupuestos " & modFiltros
                End If
                Dim frmImp As New frmPre_ImpReportes
                ' The print is logged with type R only after the viewer closes.
                frmImp.ShowDialog()
                strTipo = "R"
                Registra_seguridad()
            Case 8
                Dim decTot As Decimal = 0
                ' Total over the visible rows with DBNull skipped; rows of 200 and 75.25 show "2
                ' 275.25".
                For Each drv As DataRowView In davDoc
                    If Not IsDBNull(drv("aTot")) Then decTot += CDec(drv("aTot"))
                Next
                lblDoc.Text = davDoc.Count.ToString & "  " & Format(decTot, "#,##0.00")
        End Select
    End Sub
End Class
