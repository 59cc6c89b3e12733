''' <summary>
''' The start of the second quote screen: runs InitializeComponent and creates the helper objects that the
''' other pieces use without creating them.
''' </summary>
Partial Public Class frmPre_Presupuesto2

    ''' <summary>Loads a saved quote (mnuConOrdCom_Click); it closes the item menu, after its last separator.</summary>
    Friend WithEvents mnuConOrdCom As System.Windows.Forms.MenuItem

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        claExhibeLogo = New claseExhibeLogo
        claImpTxt = New claseImporteAtexto
        Crea_Objetos(Me, grdCdx)
        opfExplorador = New OpenFileDialog
        ' The mail program's folder under Program Files ("Utilerias de Base de Datos", as the message
        ' that reports it missing says), with this system's separator so that it can be started.
        strDirMai = modPathDirUti.Replace("\"c, IO.Path.DirectorySeparatorChar) & IO.Path.DirectorySeparatorChar
        mnuConOrdCom = New System.Windows.Forms.MenuItem("Consultar &presupuestos")
        cmnuIns.MenuItems.Add(mnuConOrdCom)
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
