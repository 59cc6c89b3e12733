Imports CrystalDecisions.CrystalReports.Engine
''' <summary>
''' Shows the report that modRep selects over the rows of modDataView, with the values its callers
''' hand over in Module1 (filters, totals, amount in words, messages), in the report viewer.
''' </summary>
Public Class frmPre_ImpReportes
    Inherits System.Windows.Forms.Form

    Friend WithEvents CrystalReportViewer1 As CrystalDecisions.Windows.Forms.CrystalReportViewer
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

    Private Sub frmPre_ImpReportes_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strTitulo As String
        Select Case modRep
            Case 5 : strTitulo = "Catálogo de ciudades"
            Case 24 : strTitulo = "Presupuesto"
            Case 36 : strTitulo = "Pedimentos"
            Case Else : strTitulo = "Reporte " & modRep
        End Select
        Me.Text = "Impresión de reportes - " & strTitulo
        rptReporte.Load("rptPre_" & modRep & ".rpt")
        rptReporte.SetDataSource(modDataView)
        Dim valores As Object() = {"Titulo", strTitulo, "NombreEmpresa", modNombreEmpresa, "Filtros", modFiltros, _
            "Filtro", modStrFiltro, "Total", modDecTot, "ImporteTexto", modImptxt, "Moneda", modMoneda, "Iva", mMsgIva, _
            "PorIva", modDecPorIva, "Facturar", modFacturar, "Mensaje", modMsgTra, "Reimpresion", modStaRei, _
            "Almacen", modAloDes, "Poliza", modClavePol, "Cliente", mCli, "Fecha", mFec, "Descripcion", mDescripcion, _
            "MensajeDescuento", mMsgDesc, "MensajeCredito", mMsgDscCred, "Meses1", mMeses1, "Meses2", mMeses2, _
            "Saldo", mDecSal, "Formato", mRep}
        For i As Integer = 0 To valores.Length - 1 Step 2
            Dim strValor As String = Convert.ToString(valores(i + 1))
            If strValor <> "" AndAlso strValor <> "0" Then rptReporte.SetParameterValue(CStr(valores(i)), valores(i + 1))
        Next
        CrystalReportViewer1.ReportSource = rptReporte
    End Sub
End Class
