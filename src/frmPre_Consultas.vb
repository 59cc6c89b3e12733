''' <summary>The lookup dialogs that the quote screens open; each hands its pick back through Module1.</summary>
Public Class frmPre_ConsultaClientes
    Inherits frmPre_Consulta
    ''' <summary>
    ''' Configura takes the title, the query, a column name, then triples of column, header and
    ''' width; the query aliases its columns to the names the triples use.
    ''' </summary>
    Public Sub New()
        Configura("Consultar clientes", "SELECT OpeCli_Cve AS aCve, OpeCli_Nom AS aNom, OpeCli_Rfc AS aRfc FROM OpeCli ORDER BY OpeCli_Nom", "aNom", _
                  "aCve", "Clave", 60, "aNom", "Nombre", 320, "aRfc", "RFC", 110)
    End Sub
    ''' <summary>
    ''' The base passes Nothing when nothing was picked, which clears modClaveCli to an empty
    ''' string.
    ''' </summary>
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveCli = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

Public Class frmPre_ConsultarAgentes
    Inherits frmPre_Consulta
    Public Sub New()
        Configura("Consultar agentes", "SELECT OpeAge_Cve AS aCve, OpeAge_Nom AS aNom FROM OpeAge ORDER BY OpeAge_Nom", "aNom", _
                  "aCve", "Clave", 60, "aNom", "Nombre", 400)
    End Sub
    ''' <summary>
    ''' As with every lookup here, Nothing clears the key rather than leaving an older one.
    ''' </summary>
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveAge = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

Public Class frmPre_ConsultaAlmacen
    Inherits frmPre_Consulta
    Public Sub New()
        ' Listed by key, unlike clients and agents, which are listed by name.
        Configura("Consultar almacenes", "SELECT OpeAlm_Clave AS aCve, OpeAlm_Nom AS aNom FROM OpeAlm ORDER BY OpeAlm_Clave", "aNom", _
                  "aCve", "Clave", 60, "aNom", "Almacén", 400)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveAlm = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

Public Class frmPre_consultarIvas
    Inherits frmPre_Consulta
    Public Sub New()
        ' Three columns: table key, percent and description.
        Configura("Consultar tablas de iva", "SELECT OpeIva_Clave AS aCve, OpeIva_Por AS aPor, OpeIva_Des AS aDes FROM OpeIva ORDER BY OpeIva_Clave", "aDes", _
                  "aCve", "Tabla", 60, "aPor", "%", 80, "aDes", "Descripción", 320)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveIva = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

''' <summary>Items of the type that modTip names (4: of every type); hands back the key (type then code) and its UPC.</summary>
Public Class frmPre_ConsultaInsumos
    Inherits frmPre_Consulta
    Public Sub New()
        ' @Tip '4' makes the first condition true for every row; any other value keeps keys whose
        ' first character equals it, so modTip 2 lists only keys starting with "2".
        Configura("Consultar insumos", "SELECT OpeIns_Cve AS aCve, OpeIns_Des AS aDes, OpeIns_Uco AS aUco, OpeIns_Upc AS aUpc FROM OpeIns WHERE @Tip = '4' OR LEFT(OpeIns_Cve, 1) = @Tip ORDER BY OpeIns_Des", "aDes", _
                  "aCve", "Clave", 60, "aDes", "Descripción", 300, "aUco", "Unidad", 60, "aUpc", "Upc", 90)
        ' The parameter goes onto cmdDatos after Configura has run, with modTip converted to text
        ' for the string comparison.
        cmdDatos.Parameters.AddWithValue("@Tip", CStr(modTip))
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        ' Key and UPC are set, or cleared, together.
        modClaveIns = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
        modClaveUpc = If(drv Is Nothing, "", drv("aUpc").ToString.Trim)
    End Sub
End Class

''' <summary>Serial numbers; with modSer "1" only those still available.</summary>
Public Class frmPre_ConsultarSeries
    Inherits frmPre_Consulta
    Public Sub New()
        ' Unless @Ser is '1' every serial is listed; with '1' only rows whose PolSerie_Sta is '0'.
        Configura("Consultar series", "SELECT PolSerie_Cve AS aSer, PolSerie_Ins AS aIns, PolSerie_Ped AS aPed, PolSerie_FecPed AS aFec, PolSerie_Adu AS aAdu FROM PolSerie WHERE @Ser <> '1' OR PolSerie_Sta = '0' ORDER BY PolSerie_Cve", "aSer", _
                  "aSer", "Serie", 140, "aIns", "Insumo", 60, "aPed", "Pedimento", 140, "aFec", "Fecha", 80, "aAdu", "Aduana", 100)
        ' Serials are read from the Pol database, not the operations one.
        strConexion = modstrcnnBDPol
        ' Concatenating with "" turns a Nothing modSer into an empty string, so the parameter
        ' always carries a value and such a call lists every serial.
        cmdDatos.Parameters.AddWithValue("@Ser", "" & modSer)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveSerie = If(drv Is Nothing, "", drv("aSer").ToString.Trim)
        ' With no pick, strNumPed and strFecPed keep whatever they held before.
        If drv Is Nothing Then Exit Sub
        strNumPed = drv("aPed").ToString.Trim
        ' A missing date becomes an empty string; otherwise the short date of the current culture.
        strFecPed = If(IsDBNull(drv("aFec")), "", CDate(drv("aFec")).ToShortDateString)
    End Sub
End Class

Public Class frmPre_ConsultarAgrupaciones
    Inherits frmPre_Consulta
    Public Sub New()
        Configura("Consultar agrupaciones", "SELECT OpeGpo_Clave AS aGpo, OpeGpo_Des AS aDes FROM OpeGpo ORDER BY OpeGpo_Clave", "aDes", _
                  "aGpo", "Grupo", 60, "aDes", "Descripción", 400)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveGpo = If(drv Is Nothing, "", drv("aGpo").ToString.Trim)
    End Sub
End Class

''' <summary>As frmPre_ConsultarAgrupaciones, and also hands back the group's description.</summary>
Public Class frmPre_ConsultarAgrupaciones2
    Inherits frmPre_ConsultarAgrupaciones
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        ' The base sets modClaveGpo first; the description follows, empty when nothing was picked.
        MyBase.Asigna(drv)
        mDescripcion = If(drv Is Nothing, "", drv("aDes").ToString.Trim)
    End Sub
End Class

''' <summary>Groups of items and clients.</summary>
Public Class frmPre_ConsultaGrupos
    Inherits frmPre_ConsultarAgrupaciones
    ''' <summary>
    ''' The base constructor has already configured the group query; only the window title changes.
    ''' </summary>
    Public Sub New()
        Text = "Sistema de Presupuestos - Consultar grupos"
    End Sub
End Class

''' <summary>Selections (modAc 0), income policy groups (modAc 1) or purchase policy groups (modAc 2).</summary>
Public Class frmPre_ConsultaSelecciones
    Inherits frmPre_Consulta
    Public Sub New()
        ' modAc, read when the form is built, picks one of three fixed table names: 1 OpeAci, 2
        ' OpeAcc, any other value OpeSel; only these literals reach the SQL text.
        Dim strTabla As String = If(modAc = 1, "OpeAci", If(modAc = 2, "OpeAcc", "OpeSel"))
        Configura("Consultar selecciones", "SELECT " & strTabla & "_Clave AS aCve, " & strTabla & "_Des AS aDes FROM " & strTabla & " ORDER BY " & strTabla & "_Clave", "aDes", _
                  "aCve", "Clave", 60, "aDes", "Descripción", 400)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveSel = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

''' <summary>The SAT product keys; hands back the key and its description.</summary>
Public Class frmPre_ConsultarCatProdSat
    Inherits frmPre_Consulta
    Public Sub New()
        Configura("Catálogo de productos SAT", "SELECT OpeCatSat_Cve AS aCve, OpeCatSat_Des AS aDes FROM OpeCatSat ORDER BY OpeCatSat_Cve", "aDes", _
                  "aCve", "Clave", 80, "aDes", "Descripción", 400)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        ' mClave and mClaveDes are set as a pair.
        mClave = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
        mClaveDes = If(drv Is Nothing, "", drv("aDes").ToString.Trim)
    End Sub
End Class

''' <summary>The SAT unit keys; hands back the key and its description.</summary>
Public Class frmPre_ConsultarCatUnidSat
    Inherits frmPre_ConsultarCatProdSat
    Public Sub New()
        ' The product constructor runs first; this one then replaces the title and the query text,
        ' keeping the product lookup's columns, widths and Asigna.
        Text = "Sistema de Presupuestos - Catálogo de unidades SAT"
        strSql = "SELECT OpeUniSat_Cve AS aCve, OpeUniSat_Des AS aDes FROM OpeUniSat ORDER BY OpeUniSat_Cve"
    End Sub
End Class

''' <summary>Special tax (IEPS) tables.</summary>
Public Class frmPre_ConsultarIesp
    Inherits frmPre_Consulta
    Public Sub New()
        ' Same shape as the IVA tables lookup: key, percent, description.
        Configura("Consultar tablas de IEPS", "SELECT OpeIesp_Cve AS aCve, OpeIesp_Por AS aPor, OpeIesp_Des AS aDes FROM OpeIesp ORDER BY OpeIesp_Cve", "aDes", _
                  "aCve", "Tabla", 60, "aPor", "%", 80, "aDes", "Descripción", 320)
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        mCveIesp = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class

''' <summary>Accounts of the accounting catalogue (Cnt database); hands back the key in spaced form.</summary>
Public Class frmPre_CatCtaDesMay
    Inherits frmPre_Consulta
    Public Sub New()
        Configura("Catálogo de cuentas", "SELECT CntCat_Clave AS aCve, CntCat_Des AS aDes FROM CntCat ORDER BY CntCat_Clave", "aDes", _
                  "aCve", "Cuenta", 140, "aDes", "Descripción", 340)
        ' Reads from the accounting database named by modstrcnnBDCnt.
        strConexion = modstrcnnBDCnt
    End Sub
    Protected Overrides Sub Asigna(ByVal drv As DataRowView)
        modClaveCnt = If(drv Is Nothing, "", drv("aCve").ToString.Trim)
    End Sub
End Class
