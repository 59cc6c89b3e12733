''' <summary>The dialogs that add clients, agents, warehouses and IVA tables from the quote screens.</summary>
Public Class frmPre_AltaClientes
    Inherits frmPre_Alta
    ''' <summary>
    ''' A nested button sits beside the city field and opens the cities lookup.
    ''' </summary>
    Friend WithEvents btnCiudad As New Button With {.Text = "..."}

    Public Sub New()
        ' The arguments after the table name come in threes: column, caption and length. The sixth
        ' triple is the city, which is why the city field is txtCampos(5) below.
        Configura("clientes", "OpeCli", "OpeCli_Cve", "Clave", 5, "OpeCli_Nom", "Nombre", 80, "OpeCli_Rfc", "RFC", 13, _
                  "OpeCli_Dom", "Domicilio", 80, "OpeCli_Col", "Colonia", 60, "OpeCli_Ciu", "Ciudad", 5, "OpeCli_Cp", "Código postal", 5, _
                  "OpeCli_Tel", "Teléfono", 30, "OpeCli_Curp", "CURP", 18, "OpeCli_Cta", "Cuenta contable", 19, _
                  "OpeCli_NomCta", "Nombre de la cuenta", 80, "OpeCli_Cta2", "Cuenta en dólares", 19, "OpeCli_NomCta2", "Nombre en dólares", 80)
        ' The button is aligned with the top of the city field and sits just to its right.
        btnCiudad.SetBounds(185, txtCampos(5).Top, 30, 20)
        Controls.Add(btnCiudad)
        ' The key starts empty, so a dialog closed without saving hands back no client.
        modClaveCli = ""
    End Sub

    ''' <summary>The city comes from the cities lookup.</summary>
    Private Sub btnCiudad_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCiudad.Click
        Dim frm As New frmPre_ConsultaCiudades
        frm.ShowDialog()
        ' An empty key, meaning nothing was picked, leaves the city field as it was.
        If modClaveCiudad <> "" Then txtCampos(5).Text = modClaveCiudad
    End Sub

    ''' <summary>The new client is handed back (empty when none is added); opened with mProCli = 1 the dialog closes after it.</summary>
    Protected Overrides Sub Grabado()
        ' The key is trimmed before it is handed back, so padding from the field is not returned.
        modClaveCli = txtCampos(0).Text.Trim
        ' With any other mProCli value the dialog stays open after saving.
        If mProCli = 1 Then Close()
    End Sub
End Class

Public Class frmPre_AltaAgente
    Inherits frmPre_Alta
    Public Sub New()
        Configura("agentes", "OpeAge", "OpeAge_Cve", "Clave", 4, "OpeAge_Nom", "Nombre", 60)
    End Sub
End Class

Public Class frmPre_AltaAlmacen
    Inherits frmPre_Alta
    Public Sub New()
        Configura("almacenes", "OpeAlm", "OpeAlm_Clave", "Clave", 3, "OpeAlm_Nom", "Nombre", 60, "OpeAlm_Cta", "Cuenta contable", 19, _
                  "OpeAlm_NomCta", "Nombre de la cuenta", 80)
    End Sub
End Class

Public Class frmPre_AltaIva
    Inherits frmPre_Alta
    Public Sub New()
        ' The IVA table key is a single character.
        Configura("tablas de iva", "OpeIva", "OpeIva_Clave", "Tabla", 1, "OpeIva_Por", "Porcentaje", 8, "OpeIva_Des", "Descripción", 40)
    End Sub
End Class

Public Class frmPre_AltaGrupos
    Inherits frmPre_Alta
    Public Sub New()
        Configura("grupos", "OpeGpo", "OpeGpo_Clave", "Clave", 3, "OpeGpo_Des", "Descripción", 60)
    End Sub
End Class

Public Class frmPre_AltaSel2
    Inherits frmPre_Alta
    Public Sub New()
        Configura("selecciones", "OpeSel", "OpeSel_Clave", "Clave", 3, "OpeSel_Des", "Descripción", 60)
    End Sub
End Class

Public Class frmPre_AltIesp
    Inherits frmPre_Alta
    Public Sub New()
        Configura("tablas de IEPS", "OpeIesp", "OpeIesp_Cve", "Tabla", 2, "OpeIesp_Por", "Porcentaje", 8, "OpeIesp_Des", "Descripción", 40)
    End Sub
End Class
