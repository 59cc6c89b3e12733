' Handles the base-input and SAT product-code parts of the form. Leer_InsBas looks up the key
' typed in txtInsBas in the OpeIns table and shows its description. The lookup menu items open
' modal search dialogs and copy the chosen key back through shared module variables, while
' Asignar_CampoInsBas builds a fixed-width key from the provider and input fields. Values such as
' bolExisteInsBas, strTxtPrv and strCveProdSat are shared with the rest of the form's code.
Imports System.Data.SqlClient
Imports System.Management
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared


Partial Public Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' CARPETA holds one field, Linea, declared as a fixed-length string of two characters.
    ''' </summary>
    Public Structure CARPETA
        <VBFixedString(2)> Public Linea As String
    End Structure

#Region "SQL"

#End Region

    '-------------------------------------------------------------------------------------------
    Private Sub Leer_InsBas()
        Try
            ' Reset first so a failed or empty lookup leaves the flag False; it becomes True only
            ' after a row is read.
            bolExisteInsBas = False

            cnnBDOpeInsBas.ConnectionString = modstrcnnBDOpe
            cnnBDOpeInsBas.Open()

            ' The query is keyed by the text exactly as typed, untrimmed, so it must match
            ' OpeIns_Cve as stored.
            strInsBas = "SELECT * FROM OpeIns WHERE OpeIns_Cve = @Cve"
            cmdInsBas = New SqlCommand(strInsBas, cnnBDOpeInsBas)
            cmdInsBas.Parameters.AddWithValue("@Cve", txtInsBas.Text)
            dapInsBas.SelectCommand = New SqlCommand(strInsBas, cnnBDOpeInsBas)
            dapInsBas.SelectCommand.Parameters.AddWithValue("@Cve", txtInsBas.Text)
            darInsBas = cmdInsBas.ExecuteReader

            If darInsBas.HasRows Then
                If darInsBas.Read() Then

                    Try
                        ' Column index 1 is read as the description; a null or non-string value
                        ' throws here and the label is blanked instead.
                        lblInsBas.Text = darInsBas.GetString(1).Trim
                    Catch ex As Exception
                        lblInsBas.Text = ""
                    End Try

                    bolExisteInsBas = True
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            ' Cleanup runs whether or not the query succeeded, and the reader is closed before the
            ' connection.
            If cmdInsBas IsNot Nothing Then cmdInsBas.Dispose()
            dapInsBas.Dispose()
            If darInsBas IsNot Nothing Then darInsBas.Close()
            cnnBDOpeInsBas.Close()
            cnnBDOpeInsBas.Dispose()
        End Try
    End Sub
    '--------------------------------------------------------------------------------------------------------
    Private Sub ConsultarInsumosToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarInsumosToolStripMenuItem.Click

        ' modTip and modClaveIns pass data to and from the search dialog; an empty key after it
        ' closes means nothing was chosen, so focus returns to the input field.
        modTip = "4"
        Dim DatosInsumos As New frmPre_ConsultaInsumos
        DatosInsumos.ShowDialog()

        If modClaveIns = "" Then
            txtInsBas.Focus()
        Else
            txtInsBas.Text = modClaveIns
            txtGpo.Focus()
        End If

    End Sub
    Private Sub Asignar_CampoInsBas()
        Try
            strCvePrv = txtPrv.Text.Trim
        Catch ex As Exception
            strCvePrv = ""
        End Try

        Try
            ' Pads the provider key to 14 characters, so "AB12" gains 10 spaces; a key longer than
            ' 14 gives StrDup a negative count, and the key becomes 14 spaces.
            strCvePrv = strCvePrv + StrDup(14 - Len(strCvePrv), " ")
        Catch ex As Exception
            strCvePrv = StrDup(14, " ")
        End Try

        Try
            strCveInsBas = txtInsBas.Text.Trim
        Catch ex As Exception
            strCveInsBas = ""
        End Try
        If strCveInsBas = "" Then
            strCveInsBas = StrDup(6, " ")
        Else
            ' Only a 6-character key is kept and any other length becomes 6 spaces, so strTxtPrv
            ' is always 20 characters long.
            If Len(strCveInsBas) <> 6 Then
                strCveInsBas = StrDup(6, " ")
            End If
        End If

        strTxtPrv = strCvePrv + strCveInsBas

    End Sub

    Private Sub ConsultarCatalogoDeProductosSATToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ConsultarCatalogoDeProductosSATToolStripMenuItem.Click
        Try
            Dim DatosProductoSAT As New frmPre_ConsultarCatProdSat
            DatosProductoSAT.ShowDialog()

            ' mClave carries the key picked in the SAT catalogue dialog; any error in this handler
            ' is swallowed so the form stays open.
            If mClave = "" Then
                strCveProdSat = ""
                txtCveSat.Focus()
            Else
                txtCveSat.Text = mClave
                strCveProdSat = mClave
                txtIva.Focus()
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BuscadorDeClavesYProductosToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles BuscadorDeClavesYProductosToolStripMenuItem.Click

        ' The wait cursor is shown while Abre_Documento opens the address held in modPathUrl.
        Cursor.Current = Cursors.WaitCursor
        Abre_Documento(modPathUrl)
        Cursor.Current = Cursors.Default

    End Sub

    Private Sub TutorialToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles TutorialToolStripMenuItem.Click

        Cursor.Current = Cursors.WaitCursor
        ' Opens a fixed tutorial address, with the same wait cursor handling as the search menu
        ' item.
        Abre_Documento("https://www.youtube.com/watch?v=fKTMmWWvD0A&feature=youtu.be")
        Cursor.Current = Cursors.Default

    End Sub

End Class
