' Holds helper routines for the form: deleting the OpeMpr row keyed by strClave, running the
' startup sequence, enabling menu entries from the modOpciones flag string, and preparing the
' progress bar. They pass data through form-level fields such as strCdx, strDatos, intJ and intAut
' instead of parameters.
Imports System.Data.SqlClient
Imports System.Convert


Imports Crystal
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared


Partial Public Class frmPre_ManBorPresupuesto
    Inherits System.Windows.Forms.Form


#Region "Borrar Comanda"
    Private Sub Borrar_Cdx()
        Try
            strCdx = "DELETE OpeMpr WHERE OpeMpr_Cve = " & PreparaStr(strClave)
            dapCdx.DeleteCommand = New SqlCommand(strCdx, cnnBDOpe)
            ' strDatos receives the same DELETE text before Actualiza_datos runs.
            strDatos = strCdx


            '-----graba movto------
            Actualiza_datos()
            dapCdx.Dispose()

        Catch er As Exception
            MessageBox.Show(er.Message.ToString)
        Finally
            dapCdx.Dispose()
        End Try

    End Sub
#End Region

#Region "Proceso inicial"
    Private Sub Proceso_Inicial()

        Inicializar_Campos()

        Exhibe_Docs()

        tbaPrincipal.Buttons(6).Enabled = True


        Procesa_grid()

        Exhibe_Factura()

        ' With no rows in davDoc, button 2 is disabled.
        If davDoc.Count <= 0 Then tbaPrincipal.Buttons(2).Enabled = False
    End Sub
#End Region

#Region "Carga controles"
    Private Sub Carga_controles()
        ctrlMenu(1) = mnuAltIva
        ctrlMenu(2) = mnuAltAlm
    End Sub
#End Region
#Region "Autoriza Opciones"
    Private Sub Autoriza_Opciones()
        ' Option 1 reads flag position 8 and option 2 reads position 6; any index above 2 matches
        ' no case and leaves its menu unchanged.
        For intJ = 1 To intMaxOpc
            Select Case intJ
                Case 1
                    intAut = 8
                    Autoriza_opcion()

                Case 2
                    intAut = 6
                    Autoriza_opcion()

            End Select

        Next
    End Sub
#End Region
#Region "Autoriza Opcion"
    Private Sub Autoriza_opcion()
        ' For example, a "1" at position 8 enables ctrlMenu(1), mnuAltIva, so Carga_controles must
        ' run first.
        If Mid(modOpciones, intAut, 1) = "1" Then
            ctrlMenu(intJ).Enabled = True
        Else
            ctrlMenu(intJ).Enabled = False
        End If
    End Sub
#End Region

#Region "Parametros ProgressBar"
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        ' Callers must set intMax before this, since it becomes the bar's upper bound.
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub
#End Region

End Class
