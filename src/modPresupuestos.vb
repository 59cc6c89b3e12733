Imports System.Data.SqlClient
''' <summary>
''' What the three lists of saved quotes share (frmPre_ConsultarPresupuestos, frmPre_ConsultarPrespFact,
''' frmPre_ManBorPresupuesto): the lines of a quote and its totals.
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
    ''' Shows the subtotal of the lines, the tax and the total, and the total in words with its currency
    ''' ending, which it also returns.
    ''' </summary>
    Public Function Totales_Presupuesto(ByVal davLineas As DataView, ByVal decIva As Decimal, ByVal bolDolares As Boolean, _
        ByVal lblSub As Label, ByVal lblPorIva As Label, ByVal lblTot As Label, ByVal lblImporteTexto As Label) As String
        Dim decSub As Decimal = 0
        For Each drv As DataRowView In davLineas
            If Not IsDBNull(drv("aExt")) Then decSub += CDec(drv("aExt"))
        Next
        Dim decTot As Decimal = Math.Round(decSub + decIva, 2)
        lblSub.Text = Format(decSub, "#,##0.00")
        lblPorIva.Text = Format(decIva, "#,##0.00")
        lblTot.Text = Format(decTot, "#,##0.00")
        Dim claImpTxt As New claseImporteAtexto
        claImpTxt.Clase_DblImporte = decTot
        claImpTxt.Clase_StrMoneda = If(bolDolares, "D", "P")
        claImpTxt.Clase_ConvierteImporteAtexto()
        lblImporteTexto.Text = claImpTxt.Clase_StrImporte & If(bolDolares, " DLLS)", " M.N.)")
        Return lblImporteTexto.Text
    End Function
End Module
