Partial Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form
    Friend WithEvents txtCms1 As System.Windows.Forms.TextBox
    Friend WithEvents fraInsBas As System.Windows.Forms.GroupBox
    Friend WithEvents lblInsBas As System.Windows.Forms.Label
    Friend WithEvents txtInsBas As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents cmsInsBas As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarInsumosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents txtCveSat As ControlTextBoxString.clase_TextBoxString
    Friend WithEvents cmnuConCatSat As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ConsultarCatalogoDeProductosSATToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BuscadorDeClavesYProductosToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TutorialToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarButton17 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton18 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton19 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CatSat As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton20 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Buscador As System.Windows.Forms.ToolBarButton
    Friend WithEvents Tutorial As System.Windows.Forms.ToolBarButton
    Friend WithEvents Buscado As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton21 As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton22 As System.Windows.Forms.ToolBarButton
    Friend WithEvents CveSat As System.Windows.Forms.ToolBarButton
    Friend WithEvents CatUniSat As System.Windows.Forms.ToolBarButton
    Friend WithEvents ToolBarButton23 As System.Windows.Forms.ToolBarButton
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents txtUniSat As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents txtCtaPredial As ControlTextBoxStringNup.clase_TextBoxStringNup
    Friend WithEvents lblCtaPred As System.Windows.Forms.Label
    Friend WithEvents mnuGpoPolCom As System.Windows.Forms.MenuItem

End Class
