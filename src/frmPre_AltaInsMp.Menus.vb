' Menu handlers for this form open lookup or registration dialogs modally, then read a
' module-level key that the dialog leaves behind (modClaveGpo, modClaveIva, mCveIesp or
' modClaveSel). An empty key only moves focus; otherwise the key goes into the matching text box
' and a reader routine loads its description. modAc is shared state: it is set to 1 or 2 before
' the selections dialog and again around Leer_Selec, which uses it to pick the table, and it is
' reset to 0 after each. Helpers also clear the fields and switch editing on or off.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Partial Public Class frmPre_AltaInsMp
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' modAc is forced to 0 before Leer_Gpo because the selection handlers set it to 1 or 2.
	''' </summary>
	Private Sub cmnuGpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuGpo.Click

		Dim frmPre_ConsultaGrupos As New frmPre_ConsultaGrupos
		frmPre_ConsultaGrupos.ShowDialog()

		If modClaveGpo = "" Then
			txtGpo.Focus()
		Else
			txtGpo.Text = modClaveGpo

			modAc = 0
			Leer_Gpo()
			txtGpo.Focus()

		End If

	End Sub

	Private Sub mnuAltGpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltGpo.Click

		Dim frmPre_AltaGrupos As New frmPre_AltaGrupos
		frmPre_AltaGrupos.ShowDialog()

		txtGpo.Focus()

	End Sub

	''' <summary>
	''' After a new selection is registered, the grid is rebuilt and Habilitar_Sel is called again
	''' so the added selection appears.
	''' </summary>
	Private Sub mnuAltSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAltSel.Click

		Dim frmPre_AltaSel2 As New frmPre_AltaSel2
		frmPre_AltaSel2.ShowDialog()

		Exhibe_grid()
		Habilitar_Sel()

		txtGpo.Focus()

	End Sub

	Private Sub mnuConIva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConIva.Click

		Dim frmPre_consultarIvas As New frmPre_consultarIvas
		frmPre_consultarIvas.ShowDialog()

		If modClaveIva = "" Then
			txtIva.Focus()
		Else
			txtIva.Text = modClaveIva

			Leer_Iva()
			txtIva.Focus()

		End If

	End Sub

	''' <summary>
	''' On a chosen key, strTablaIesp is copied from the text box before Leer_Iesp runs, and focus
	''' moves on to txtPco.
	''' </summary>
	Private Sub ConsultarTablaDeIespToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConsultarTablaDeIespToolStripMenuItem.Click

		Dim fConsultarIesp As New frmPre_ConsultarIesp()
		fConsultarIesp.ShowDialog()

		If mCveIesp = "" Then
			txtIva.Focus()
		Else
			txtIesp.Text = mCveIesp
			strTablaIesp = txtIesp.Text
			Leer_Iesp()
			txtPco.Focus()
		End If

	End Sub

	''' <summary>
	''' The wait cursor is shown only while the registration dialog is open, then restored.
	''' </summary>
	Private Sub AltaDeTablaDeIespToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AltaDeTablaDeIespToolStripMenuItem.Click

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Dim frmPre_AltIesp As New frmPre_AltIesp
		frmPre_AltIesp.ShowDialog()

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	''' <summary>
	''' modAc = 1 is set for the dialog and again for Leer_Selec so both use the OpeAci table with
	''' txtGpoIng. It is reset to 0 after each call. The description that Leer_Selec leaves in
	''' strDesc becomes the label text.
	''' </summary>
	Private Sub mnuGpoPolIng_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGpoPolIng.Click

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		modAc = 1
		Dim frmPre_ConsultaSelecciones As New frmPre_ConsultaSelecciones
		frmPre_ConsultaSelecciones.ShowDialog()

		modAc = 0

		If modClaveSel = "" Then
			txtGpoIng.Focus()
		Else
			txtGpoIng.Text = modClaveSel

			modAc = 1

			Leer_Selec()

			modAc = 0

			lblGpoIng.Text = strDesc
			txtGpoCom.Focus()
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	''' <summary>
	''' Mirrors mnuGpoPolIng_Click with modAc = 2, which selects OpeAcc and txtGpoCom; on success
	''' focus moves to txtMin.
	''' </summary>
	Private Sub mnuGpoPolCom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuGpoPolCom.Click

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		modAc = 2
		Dim frmPre_ConsultaSelecciones As New frmPre_ConsultaSelecciones
		frmPre_ConsultaSelecciones.ShowDialog()

		modAc = 0

		If modClaveSel = "" Then
			txtGpoCom.Focus()
		Else
			txtGpoCom.Text = modClaveSel

			modAc = 2

			Leer_Selec()

			modAc = 0

			lblGpoCom.Text = strDesc
			txtMin.Focus()
		End If

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	''' <summary>
	''' Looks up the key from txtGpoIng (modAc 1, table OpeAci) or txtGpoCom (modAc 2, table
	''' OpeAcc). It sets bolExisteSel and strDesc from the first matching row. Both are cleared
	''' first, so a missing key leaves False and an empty description. Any error is shown in a
	''' message box, and the connection is closed in Finally.
	''' </summary>
	Private Sub Leer_Selec()

		Try

			bolExisteSel = False
			strDesc = ""

			cnnBDOpe.ConnectionString = modstrcnnBDOpe
			cnnBDOpe.Open()

			Dim strClave As String = ""

			Select Case modAc

				Case 0

				Case 1
					strSel = "SELECT * FROM OpeAci " & "WHERE OpeACi_Clave = @Clave"
					strClave = txtGpoIng.Text
				Case 2
					strSel = "SELECT * FROM OpeAcc " & "WHERE OpeAcc_Clave = @Clave"
					strClave = txtGpoCom.Text
			End Select

			cmdSel = New SqlCommand(strSel, cnnBDOpe)
			cmdSel.Parameters.AddWithValue("@Clave", strClave)
			dapSel.SelectCommand = New SqlCommand(strSel, cnnBDOpe)
			dapSel.SelectCommand.Parameters.AddWithValue("@Clave", strClave)

			darSel = cmdSel.ExecuteReader

			If darSel.HasRows Then
				If darSel.Read Then
					Try
						' Column index 1 is taken as the description. If GetString fails on a null
						' or non-string value, strDesc becomes empty while the row still counts as
						' found.
						strDesc = darSel.GetString(1).Trim
					Catch ex As Exception
						strDesc = ""
					End Try

					bolExisteSel = True
				End If
			End If

		Catch ex As Exception
			MessageBox.Show(ex.Message.ToString)
		Finally
			If cmdSel IsNot Nothing Then cmdSel.Dispose()
			dapSel.Dispose()
			If darSel IsNot Nothing Then darSel.Close()
			cnnBDOpe.Close()
			cnnBDOpe.Dispose()
		End Try

	End Sub

	''' <summary>
	''' Returns the form to a blank entry. It disables toolbar buttons 28 and 34, zeroes the three
	''' stored prices, clears the accounting accounts and locks their frames. It also empties every
	''' text box and label and clears validation errors. Finally it re-enables fraForCve and redraws
	''' the second grid.
	''' </summary>
	Private Sub Inicializar_camposTxt()

		tbaPrincipal.Buttons(28).Enabled = False
		tbaPrincipal.Buttons(34).Enabled = False
		decPreVta = 0
		decPreRev = 0
		decPreEsp = 0
		Inicializa_CtaContab()

		fraCtaContab.Enabled = False
		fraCtaContabx.Enabled = False

		txtTip.Text = ""
		txtIns.Text = ""
		cmbTip.Text = vbNullString
		txtDes.Text = ""
		txtInsBas.Text = ""
		lblInsBas.Text = ""

		txtPco.Text = ""
		txtUco.Text = ""
		txtEmp.Text = ""
		txtUem.Text = ""
		txtMin.Text = ""
		txtMax.Text = ""
		txtUniSat.Text = ""

		txtPorVta.Text = ""
		txtPorRev.Text = ""
		txtPorEsp.Text = ""

		txtPreVta.Text = ""
		txtPreRev.Text = ""
		txtPreEsp.Text = ""

		lblDifVta.Text = ""
		lblDifRev.Text = ""
		lblDifEsp.Text = ""

		lblPorVta.Text = ""
		lblPorRev.Text = ""
		lblPorEsp.Text = ""
		lblPreVtaIva.Text = ""
		lblPreRevIva.Text = ""
		lblPreEspIva.Text = ""

		txtCms1.Text = ""
		txtCms2.Text = ""
		txtCms3.Text = ""

		txtPrv.Text = ""
		txtCveSat.Text = ""
		txtGpo.Text = ""
		lblGpo.Text = ""
		txtUpc.Text = ""

		txtIva.Text = ""
		lblIva.Text = ""

		txtIesp.Text = ""
		lblIesp.Text = ""

		picIns.Image = Nothing
		cmbIns.Text = vbNullString

		' The date picker is reset to today's date.
		dtpFec.Text = Today.Date.ToShortDateString

		' modVecSel becomes a string of 100 '0' characters, and Exhibir_VecSel redisplays the
		' selections from it.
		modVecSel = StrDup(100, "0")
		Exhibir_VecSel()

		ErrorProv.SetError(txtDes, "")
		ErrorProv.SetError(txtUco, "")
		ErrorProv.SetError(txtUniSat, "")
		ErrorProv.SetError(txtUem, "")
		ErrorProv.SetError(cmbTip, "")
		ErrorProv.SetError(txtIva, "")
		ErrorProv.SetError(txtTip, "")
		ErrorProv.SetError(txtGpo, "")
		ErrorProv.SetError(txtPrv, "")
		ErrorProv.SetError(txtUpc, "")
		ErrorProv.SetError(txtInsBas, "")

		fraForCve.Enabled = True

		txtGpoIng.Text = ""
		lblGpoIng.Text = ""

		txtGpoCom.Text = ""
		lblGpoCom.Text = ""

		txtCtaPredial.Text = ""

		Exhibe_grid2()

	End Sub

	''' <summary>
	''' Turns every editing control, the selection frame and grid, and toolbar buttons 4, 8, 10, 12,
	''' 18, 20 and 22 on or off together. fraForCve is left unchanged.
	''' </summary>
	Private Sub ActivarInactivar_campos(ByVal bolValor As Boolean)

		cmbTip.Enabled = bolValor
		txtDes.Enabled = bolValor
		txtInsBas.Enabled = bolValor

		txtPco.Enabled = bolValor
		txtUco.Enabled = bolValor
		txtUniSat.Enabled = bolValor
		txtEmp.Enabled = bolValor
		txtUem.Enabled = bolValor
		txtMin.Enabled = bolValor
		txtMax.Enabled = bolValor

		chkIva.Enabled = bolValor
		txtPorVta.Enabled = bolValor
		txtPorRev.Enabled = bolValor
		txtPorEsp.Enabled = bolValor

		txtPreVta.Enabled = bolValor
		txtPreRev.Enabled = bolValor
		txtPreEsp.Enabled = bolValor

		txtCms1.Enabled = bolValor
		txtCms2.Enabled = bolValor
		txtCms3.Enabled = bolValor

		txtPrv.Enabled = bolValor
		txtCveSat.Enabled = bolValor
		txtUpc.Enabled = bolValor
		txtGpo.Enabled = bolValor
		txtIva.Enabled = bolValor
		txtIesp.Enabled = bolValor
		chkTabla.Enabled = bolValor

		fraSel.Enabled = bolValor
		dtpFec.Enabled = bolValor

		cmbIns.Enabled = bolValor
		picIns.Enabled = bolValor

		grdSel.Enabled = bolValor

		txtGpoIng.Enabled = bolValor
		txtGpoCom.Enabled = bolValor
		txtCtaPredial.Enabled = bolValor

		tbaPrincipal.Buttons(4).Enabled = bolValor
		tbaPrincipal.Buttons(8).Enabled = bolValor
		tbaPrincipal.Buttons(10).Enabled = bolValor
		tbaPrincipal.Buttons(12).Enabled = bolValor
		tbaPrincipal.Buttons(18).Enabled = bolValor
		tbaPrincipal.Buttons(20).Enabled = bolValor
		tbaPrincipal.Buttons(22).Enabled = bolValor

	End Sub

	''' <summary>
	''' Enables the fields before Leer_Ins loads the record. It then rebuilds the selection grid and
	''' applies Habilitar_Sel, with focus ending on the type combo.
	''' </summary>
	Private Sub Proceso_claveIns()

		ActivarInactivar_campos(True)
		Leer_Ins()
		Exhibe_grid()
		Habilitar_Sel()
		cmbTip.Focus()

	End Sub

End Class
