Imports System.Data.SqlClient
''' <summary>
''' What the three lists of saved quotes share (frmPre_ConsultarPresupuestos, frmPre_ConsultarPrespFact,
''' frmPre_ManBorPresupuesto): filtering the list, the header of a quote, its lines and its totals.
''' </summary>
Module modPresupuestos

    ''' <summary>The lines (vwMpr) of quote strClave, as table tblCdxIns; bolPendientes keeps only those pending delivery.</summary>
    Public Function Lineas_Presupuesto(ByVal strClave As String, ByVal bolPendientes As Boolean) As DataView
        Dim dasLineas As New DataSet
        Using cnnBDOpeCdx As New SqlConnection(modstrcnnBDOpe)
            Dim cmdCdx As New SqlCommand("SELECT * FROM vwMpr WHERE aCve = @Cve", cnnBDOpeCdx)
            cmdCdx.Parameters.AddWithValue("@Cve", strClave)
            Call New SqlDataAdapter(cmdCdx).Fill(dasLineas, "tblCdxIns")
        End Using
        Dim davLineas As DataView = dasLineas.Tables("tblCdxIns").DefaultView
        davLineas.AllowNew = False
        If bolPendientes Then davLineas.RowFilter = "aSur < aCan OR aSur IS NULL"
        Return davLineas
    End Function

    ''' <summary>
    ''' Applies strFiltro to the list of quotes davDoc shown in grdDoc. Mono's read-only DataGrid takes
    ''' no more clicks once the view it shows goes from no rows to some, so the view is unbound while it
    ''' is filtered and bound again only when it has rows.
    ''' </summary>
    Public Sub Filtra_Lista(ByVal grdDoc As DataGrid, ByVal davDoc As DataView, ByVal strFiltro As String)
        grdDoc.DataSource = Nothing
        davDoc.RowFilter = strFiltro
        If davDoc.Count > 0 Then grdDoc.DataSource = davDoc
    End Sub

    ''' <summary>
    ''' Shows the header of quote strClave: its folio, client (key, name, address and city), date, IVA
    ''' table and exchange rate; all empty when there is no such quote.
    ''' </summary>
    Public Sub Encabezado_Presupuesto(ByVal strClave As String, ByVal txtFac As Label, ByVal txtPrv As Label, ByVal lblPrv As Label, _
        ByVal lblDom As Label, ByVal lblCiu As Label, ByVal dtpFec As Label, ByVal txtTabIva As Label, ByVal txtTca As Label)
        For Each lbl As Label In {txtFac, txtPrv, lblPrv, lblDom, lblCiu, dtpFec, txtTabIva, txtTca}
            lbl.Text = ""
        Next
        Using cnnBDOpePre As New SqlConnection(modstrcnnBDOpe)
            Dim cmdPre As New SqlCommand("SELECT p.OpePre_Num, c.OpeCli_Nom, c.OpeCli_Dom, u.OpeCiu_Nom, p.OpePre_Fec, p.OpePre_Tiv, p.OpePre_Tca " & _
                "FROM OpePre p LEFT JOIN OpeCli c ON c.OpeCli_Cve = p.OpePre_Num LEFT JOIN OpeCiu u ON u.OpeCiu_Cve = c.OpeCli_Ciu " & _
                "WHERE p.OpePre_Cve = @Cve", cnnBDOpePre)
            cmdPre.Parameters.AddWithValue("@Cve", strClave)
            cnnBDOpePre.Open()
            Dim drPre As SqlDataReader = cmdPre.ExecuteReader()
            If drPre.Read() Then
                txtFac.Text = Mid(strClave, 5)
                txtPrv.Text = drPre(0).ToString.Trim
                lblPrv.Text = drPre(1).ToString.Trim
                lblDom.Text = drPre(2).ToString.Trim
                lblCiu.Text = drPre(3).ToString.Trim
                If Not IsDBNull(drPre(4)) Then dtpFec.Text = CDate(drPre(4)).ToShortDateString
                txtTabIva.Text = drPre(5).ToString.Trim
                If Not IsDBNull(drPre(6)) Then txtTca.Text = Format(CDec(drPre(6)), "###0.0000")
            End If
            drPre.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Shows the subtotal of the lines, the tax and the total, and the total in words with its currency
    ''' ending, which it also returns.
    ''' </summary>
    Public Function Totales_Presupuesto(ByVal davLineas As DataView, ByVal decIva As Decimal, ByVal bolDolares As Boolean, _
        ByVal lblSub As Label, ByVal txtIva As Label, ByVal lblTot As Label, ByVal lblImporteTexto As Label) As String
        Dim decSub As Decimal = 0
        For Each drv As DataRowView In davLineas
            If Not IsDBNull(drv("aExt")) Then decSub += CDec(drv("aExt"))
        Next
        Dim decTot As Decimal = Math.Round(decSub + decIva, 2)
        lblSub.Text = Format(decSub, "#,##0.00")
        txtIva.Text = Format(decIva, "#,##0.00")
        lblTot.Text = Format(decTot, "#,##0.00")
        Dim claImpTxt As New claseImporteAtexto
        claImpTxt.Clase_DblImporte = decTot
        claImpTxt.Clase_StrMoneda = If(bolDolares, "D", "P")
        claImpTxt.Clase_ConvierteImporteAtexto()
        lblImporteTexto.Text = claImpTxt.Clase_StrImporte & If(bolDolares, " DLLS)", " M.N.)")
        Return lblImporteTexto.Text
    End Function
End Module
