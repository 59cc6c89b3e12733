Imports CrystalDecisions.CrystalReports.Engine
''' <summary>
''' Shows the report that modRep selects over the rows of modDataView, with the values its callers
''' hand over in Module1 (filters, totals, amount in words, messages, the client's, delivery and
''' payment plan data), in the report viewer. A value never set (empty, zero, no date) is left out.
''' </summary>
Public Class frmPre_ImpReportes
    Inherits System.Windows.Forms.Form

    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
    ''' <summary>
    ''' One report document per form instance, loaded once in Load.
    ''' </summary>
    Dim rptReporte As New ReportDocument

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub InitializeComponent()
        Me.CrystalReportViewer1 = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.CrystalReportViewer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.CrystalReportViewer1.Name = "CrystalReportViewer1"
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.CrystalReportViewer1)
        Me.Name = "frmPre_ImpReportes"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Impresión de reportes"
    End Sub

    ''' <summary>
    ''' The title comes from modRep; a number not listed shows as "Reporte" and the number, so 99
    ''' gives "Reporte 99".
    ''' </summary>
    Private Sub frmPre_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTitulo As String
        Select Case modRep
            Case 5 : strTitulo = "Catálogo de ciudades"
            Case 8 : strTitulo = "Facturas por cliente"
            Case 12 : strTitulo = "Facturas por fecha"
            Case 13 : strTitulo = "Facturas por insumo"
            Case 14 : strTitulo = "Facturas por documento"
            Case 16 : strTitulo = "Facturas por cliente resumen"
            Case 17 : strTitulo = "Facturas por insumo resumen"
            Case 18 : strTitulo = "Facturas por documento resumen"
            Case 19 : strTitulo = "Facturas por fecha resumen"
            Case 20 : strTitulo = "Clientes por insumo"
            Case 21 : strTitulo = "Insumos por cliente"
            Case 22 : strTitulo = "Facturación por grupo"
            Case 23 : strTitulo = "Facturación por tipo"
            Case 24 : strTitulo = "Presupuesto"
            Case 27 : strTitulo = "Factura"
            Case 34 : strTitulo = "Presupuesto con instalación y pagos"
            Case 36 : strTitulo = "Pedimentos"
            Case 37 : strTitulo = "Factura al público en general"
            Case 38 : strTitulo = "Facturación por tipo de iva"
            Case 39 : strTitulo = "Facturas por agente"
            Case 42 : strTitulo = "Facturas por agente resumen"
            Case 45 : strTitulo = "Clientes por agente"
            Case Else : strTitulo = "Reporte " & modRep
        End Select
        Me.Text = "Impresión de reportes - " & strTitulo
        ' The file name is built from the number, 24 giving rptPre_24.rpt, as a relative path.
        rptReporte.Load("rptPre_" & modRep & ".rpt")
        ' The report reads its rows from modDataView, so the caller must set it before ShowDialog.
        rptReporte.SetDataSource(modDataView)
        ' Names and values alternate in one flat array: each even position is a parameter name and
        ' the next position its value.
        Dim valores As Object() = {"Titulo", strTitulo, "NombreEmpresa", modNombreEmpresa, "Filtros", modFiltros, _
            "Filtro", modStrFiltro, "Total", modDecTot, "ImporteTexto", modImptxt, "Moneda", modMoneda, "Iva", mMsgIva, _
            "PorIva", modDecPorIva, "Facturar", modFacturar, "Mensaje", modMsgTra, "Reimpresion", modStaRei, _
            "Almacen", modAloDes, "Poliza", modClavePol, "Cliente", mCli, "Fecha", mFec, "Descripcion", mDescripcion, _
            "MensajeDescuento", mMsgDesc, "MensajeCredito", mMsgDscCred, "Meses1", mMeses1, "Meses2", mMeses2, _
            "Saldo", mDecSal, "Formato", mRep, "ImporteIva", modDecIva, "Rfc", modRfc, "Domicilio", modDom, "Colonia", modCol, _
            "Ciudad", modCiu, "CodigoPostal", modCp, "Curp", modCurp, "FolioCliente", modFol, "Telefono", mTelCli, _
            "DescripcionEspecial", mDesEsp, "Leyenda", mDesLey, "FechaEntrega", mFecEnt, "HoraEntrega", mHorEnt, "Anticipo", mdecAnt, _
            "Folio", mFolio, "Agente", mNomAge, "Subtotal", mdecSubX, "PorcentajeDescuento", mdecPorDscX, "Descuento", mdecDscX, _
            "TotalConDescuento", mdecTotX, "PorcentajeAnticipo", mdecPorAntX, "AnticipoPlan", mdecAntX, "InteresPlazo1", mdecPorMes3X, _
            "MesesPlazo1", mdecMes3X, "PagoPlazo1", mdecTotMes3X, "InteresPlazo2", mdecPorMes12X, "MesesPlazo2", mdecMes12X, _
            "PagoPlazo2", mdecTotMes12X, "PorcentajeInstalacion", mdecPinsX, "IvaPlan", mdecIva, "PorcentajeIvaPlan", mdecPiva}
        ' Steps by two so i is always a name and i + 1 its value.
        For i As Integer = 0 To valores.Length - 1 Step 2
            ' Convert.ToString gives "" for Nothing and for DBNull, so both fall under the empty
            ' test.
            Dim strValor As String = Convert.ToString(valores(i + 1))
            ' Skipped are empty text, any value whose text is exactly "0" (integer 0 or a Decimal
            ' 0 without decimals) and Date.MinValue; a decimal zero with scale such as 0.00 reads
            ' "0.00" and is still passed.
            If strValor <> "" AndAlso strValor <> "0" AndAlso Not Date.MinValue.Equals(valores(i + 1)) Then rptReporte.SetParameterValue(CStr(valores(i)), valores(i + 1))
        Next
        ' The source is attached only after every parameter has been set.
        CrystalReportViewer1.ReportSource = rptReporte
    End Sub
End Class
