Partial Class frmPre_AltaInsMp
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPre_AltaInsMp))
        Me.ToolBarButton11 = New System.Windows.Forms.ToolBarButton
        Me.Grabar = New System.Windows.Forms.ToolBarButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtCtaPredial = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.lblCtaPred = New System.Windows.Forms.Label
        Me.fraInsBas = New System.Windows.Forms.GroupBox
        Me.lblInsBas = New System.Windows.Forms.Label
        Me.txtInsBas = New System.Windows.Forms.TextBox
        Me.cmsInsBas = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarInsumosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.Label41 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.lblGpoCom = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.txtGpoCom = New System.Windows.Forms.TextBox
        Me.cmnuPolCom = New System.Windows.Forms.ContextMenu
        Me.mnuGpoPolCom = New System.Windows.Forms.MenuItem
        Me.fraCtaContabx = New System.Windows.Forms.GroupBox
        Me.btnLimpiar = New System.Windows.Forms.Button
        Me.fraCom2 = New System.Windows.Forms.GroupBox
        Me.lblSub3x = New System.Windows.Forms.Label
        Me.lblSub2x = New System.Windows.Forms.Label
        Me.lblSub1x = New System.Windows.Forms.Label
        Me.lblMayorx = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.fraCom = New System.Windows.Forms.GroupBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.fraCuentaX = New System.Windows.Forms.GroupBox
        Me.txtCc1x = New System.Windows.Forms.TextBox
        Me.cmsConCatCtaVta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCatCtaCntVta = New System.Windows.Forms.ToolStripMenuItem
        Me.txtcc4x = New System.Windows.Forms.TextBox
        Me.txtcc3x = New System.Windows.Forms.TextBox
        Me.txtcc2x = New System.Windows.Forms.TextBox
        Me.fraCtaContab = New System.Windows.Forms.GroupBox
        Me.fraCta2 = New System.Windows.Forms.GroupBox
        Me.lblSub3 = New System.Windows.Forms.Label
        Me.lblSub2 = New System.Windows.Forms.Label
        Me.lblSub1 = New System.Windows.Forms.Label
        Me.lblMayor = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.fraCta = New System.Windows.Forms.GroupBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.fraCuenta = New System.Windows.Forms.GroupBox
        Me.txtCc1 = New System.Windows.Forms.TextBox
        Me.cmsConCatCta = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuConCatCta = New System.Windows.Forms.ToolStripMenuItem
        Me.txtCc4 = New System.Windows.Forms.TextBox
        Me.txtCc3 = New System.Windows.Forms.TextBox
        Me.txtCc2 = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.lblGpoIng = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.txtGpoIng = New System.Windows.Forms.TextBox
        Me.cmnuPolIng = New System.Windows.Forms.ContextMenu
        Me.mnuGpoPolIng = New System.Windows.Forms.MenuItem
        Me.Label32 = New System.Windows.Forms.Label
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtMax = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtMin = New ControlTextBoxEntero.clase_TextBoxEntero
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.chkDls = New System.Windows.Forms.CheckBox
        Me.lblTca = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.fraForCve = New System.Windows.Forms.GroupBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.rad2 = New System.Windows.Forms.RadioButton
        Me.rad1 = New System.Windows.Forms.RadioButton
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.txtCms3 = New System.Windows.Forms.TextBox
        Me.txtCms2 = New System.Windows.Forms.TextBox
        Me.txtCms1 = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txtPorRev = New System.Windows.Forms.TextBox
        Me.txtPorEsp = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.lblPreEspIva = New System.Windows.Forms.Label
        Me.lblPreRevIva = New System.Windows.Forms.Label
        Me.lblPreVtaIva = New System.Windows.Forms.Label
        Me.lblPorEsp = New System.Windows.Forms.Label
        Me.lblPorRev = New System.Windows.Forms.Label
        Me.lblDifEsp = New System.Windows.Forms.Label
        Me.lblDifRev = New System.Windows.Forms.Label
        Me.txtPreEsp = New System.Windows.Forms.TextBox
        Me.txtPreRev = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtPreVta = New System.Windows.Forms.TextBox
        Me.lblPorVta = New System.Windows.Forms.Label
        Me.lblDifVta = New System.Windows.Forms.Label
        Me.label70 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.chkIva = New System.Windows.Forms.CheckBox
        Me.txtPorVta = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.txtCveSat = New ControlTextBoxString.clase_TextBoxString
        Me.txtIesp = New System.Windows.Forms.TextBox
        Me.cmsTablaIesp = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarTablaDeIespToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.AltaDeTablaDeIespToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.lblIesp = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtUpc = New System.Windows.Forms.TextBox
        Me.cmnuUpc = New System.Windows.Forms.ContextMenu
        Me.mnuConUpc = New System.Windows.Forms.MenuItem
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtPrv = New ControlTextBoxString.clase_TextBoxString
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblIva = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txtIva = New System.Windows.Forms.TextBox
        Me.cmnuIva = New System.Windows.Forms.ContextMenu
        Me.mnuConIva = New System.Windows.Forms.MenuItem
        Me.Label15 = New System.Windows.Forms.Label
        Me.chkTabla = New System.Windows.Forms.CheckBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cmbIns = New System.Windows.Forms.ComboBox
        Me.picIns = New System.Windows.Forms.PictureBox
        Me.cmbTip = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.txtUniSat = New ControlTextBoxStringNup.clase_TextBoxStringNup
        Me.Label28 = New System.Windows.Forms.Label
        Me.txtEmp = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label25 = New System.Windows.Forms.Label
        Me.txtUem = New ControlTextBoxString.clase_TextBoxString
        Me.txtPco = New ControlTextBoxDecimal.clase_TextBoxDecimal
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtUco = New ControlTextBoxString.clase_TextBoxString
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpFec = New System.Windows.Forms.DateTimePicker
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtDes = New ControlTextBoxString.clase_TextBoxString
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtIns = New System.Windows.Forms.TextBox
        Me.cmnuIns = New System.Windows.Forms.ContextMenu
        Me.mnuConIns = New System.Windows.Forms.MenuItem
        Me.mnuAsigIns = New System.Windows.Forms.MenuItem
        Me.txtTip = New System.Windows.Forms.TextBox
        Me.cmnuIns2 = New System.Windows.Forms.ContextMenu
        Me.mnuConIns2 = New System.Windows.Forms.MenuItem
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lblGpo = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txtGpo = New System.Windows.Forms.TextBox
        Me.cmnuConGpo = New System.Windows.Forms.ContextMenu
        Me.cmnuGpo = New System.Windows.Forms.MenuItem
        Me.mnuAltGpo = New System.Windows.Forms.MenuItem
        Me.Label17 = New System.Windows.Forms.Label
        Me.fraSel = New System.Windows.Forms.GroupBox
        Me.CheckBox10 = New System.Windows.Forms.CheckBox
        Me.CheckBox9 = New System.Windows.Forms.CheckBox
        Me.CheckBox8 = New System.Windows.Forms.CheckBox
        Me.CheckBox7 = New System.Windows.Forms.CheckBox
        Me.CheckBox6 = New System.Windows.Forms.CheckBox
        Me.CheckBox5 = New System.Windows.Forms.CheckBox
        Me.CheckBox4 = New System.Windows.Forms.CheckBox
        Me.CheckBox3 = New System.Windows.Forms.CheckBox
        Me.CheckBox2 = New System.Windows.Forms.CheckBox
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.grdSel = New System.Windows.Forms.DataGrid
        Me.cmnuSel = New System.Windows.Forms.ContextMenu
        Me.mnuAltSel = New System.Windows.Forms.MenuItem
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.Zcve = New DataGridTextBoxColumnNoActiveCell
        Me.Zdes = New DataGridTextBoxColumnNoActiveCell
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cmnuConCatSat = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ConsultarCatalogoDeProductosSATToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BuscadorDeClavesYProductosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TutorialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.tbaPrincipal = New System.Windows.Forms.ToolBar
        Me.ttbaSep1 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton10 = New System.Windows.Forms.ToolBarButton
        Me.ConsultarTipos = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton6 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton7 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
        Me.Cancelar = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton13 = New System.Windows.Forms.ToolBarButton
        Me.Borrar = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton4 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton5 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton12 = New System.Windows.Forms.ToolBarButton
        Me.Seleccion = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton14 = New System.Windows.Forms.ToolBarButton
        Me.LimpiarImagen = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton15 = New System.Windows.Forms.ToolBarButton
        Me.Fotos = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton16 = New System.Windows.Forms.ToolBarButton
        Me.AltaSku = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton17 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton18 = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton19 = New System.Windows.Forms.ToolBarButton
        Me.CatSat = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton20 = New System.Windows.Forms.ToolBarButton
        Me.Buscado = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton21 = New System.Windows.Forms.ToolBarButton
        Me.Tutorial = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton22 = New System.Windows.Forms.ToolBarButton
        Me.CatUniSat = New System.Windows.Forms.ToolBarButton
        Me.ToolBarButton23 = New System.Windows.Forms.ToolBarButton
        Me.CveSat = New System.Windows.Forms.ToolBarButton
        Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
        Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblMsgBD = New System.Windows.Forms.Label
        Me.PBar1 = New System.Windows.Forms.ProgressBar
        Me.PictureBox3 = New System.Windows.Forms.PictureBox
        Me.PicLogo = New System.Windows.Forms.PictureBox
        Me.GroupBox1.SuspendLayout()
        Me.fraInsBas.SuspendLayout()
        Me.cmsInsBas.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.fraCtaContabx.SuspendLayout()
        Me.fraCom2.SuspendLayout()
        Me.fraCom.SuspendLayout()
        Me.fraCuentaX.SuspendLayout()
        Me.cmsConCatCtaVta.SuspendLayout()
        Me.fraCtaContab.SuspendLayout()
        Me.fraCta2.SuspendLayout()
        Me.fraCta.SuspendLayout()
        Me.fraCuenta.SuspendLayout()
        Me.cmsConCatCta.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fraForCve.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.cmsTablaIesp.SuspendLayout()
        CType(Me.picIns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.fraSel.SuspendLayout()
        CType(Me.grdSel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmnuConCatSat.SuspendLayout()
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolBarButton11
        '
        Me.ToolBarButton11.Name = "ToolBarButton11"
        Me.ToolBarButton11.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Grabar
        '
        Me.Grabar.ImageIndex = 5
        Me.Grabar.Name = "Grabar"
        Me.Grabar.ToolTipText = "Grabar"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtCtaPredial)
        Me.GroupBox1.Controls.Add(Me.lblCtaPred)
        Me.GroupBox1.Controls.Add(Me.fraInsBas)
        Me.GroupBox1.Controls.Add(Me.GroupBox10)
        Me.GroupBox1.Controls.Add(Me.fraCtaContabx)
        Me.GroupBox1.Controls.Add(Me.fraCtaContab)
        Me.GroupBox1.Controls.Add(Me.GroupBox9)
        Me.GroupBox1.Controls.Add(Me.GroupBox8)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.fraForCve)
        Me.GroupBox1.Controls.Add(Me.GroupBox7)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cmbIns)
        Me.GroupBox1.Controls.Add(Me.picIns)
        Me.GroupBox1.Controls.Add(Me.cmbTip)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.txtDes)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txtIns)
        Me.GroupBox1.Controls.Add(Me.txtTip)
        Me.GroupBox1.Controls.Add(Me.GroupBox6)
        Me.GroupBox1.Controls.Add(Me.GroupBox5)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(696, 625)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtCtaPredial
        '
        Me.txtCtaPredial.Location = New System.Drawing.Point(96, 594)
        Me.txtCtaPredial.MaxLength = 12
        Me.txtCtaPredial.Name = "txtCtaPredial"
        Me.txtCtaPredial.Size = New System.Drawing.Size(82, 20)
        Me.txtCtaPredial.TabIndex = 131
        Me.ToolTip1.SetToolTip(Me.txtCtaPredial, "Cuenta predial.  Aplica sólo para arrendamiento.")
        Me.txtCtaPredial.Visible = False
        '
        'lblCtaPred
        '
        Me.lblCtaPred.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCtaPred.Location = New System.Drawing.Point(14, 594)
        Me.lblCtaPred.Name = "lblCtaPred"
        Me.lblCtaPred.Size = New System.Drawing.Size(82, 20)
        Me.lblCtaPred.TabIndex = 132
        Me.lblCtaPred.Text = "Cuenta predial  "
        Me.lblCtaPred.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblCtaPred, "Cuenta predial.  Aplica sólo para arrendamiento.")
        Me.lblCtaPred.Visible = False
        '
        'fraInsBas
        '
        Me.fraInsBas.Controls.Add(Me.lblInsBas)
        Me.fraInsBas.Controls.Add(Me.txtInsBas)
        Me.fraInsBas.Controls.Add(Me.Label41)
        Me.fraInsBas.Location = New System.Drawing.Point(234, 585)
        Me.fraInsBas.Name = "fraInsBas"
        Me.fraInsBas.Size = New System.Drawing.Size(454, 32)
        Me.fraInsBas.TabIndex = 130
        Me.fraInsBas.TabStop = False
        '
        'lblInsBas
        '
        Me.lblInsBas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblInsBas.Location = New System.Drawing.Point(135, 9)
        Me.lblInsBas.Name = "lblInsBas"
        Me.lblInsBas.Size = New System.Drawing.Size(310, 20)
        Me.lblInsBas.TabIndex = 104
        Me.lblInsBas.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblInsBas, "Descripción del insumo base en receta")
        '
        'txtInsBas
        '
        Me.txtInsBas.ContextMenuStrip = Me.cmsInsBas
        Me.txtInsBas.Location = New System.Drawing.Point(92, 9)
        Me.txtInsBas.MaxLength = 6
        Me.txtInsBas.Name = "txtInsBas"
        Me.txtInsBas.Size = New System.Drawing.Size(43, 20)
        Me.txtInsBas.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtInsBas, "Insumo Base.  Clic derecho para consultar")
        '
        'cmsInsBas
        '
        Me.cmsInsBas.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarInsumosToolStripMenuItem})
        Me.cmsInsBas.Name = "cmsInsBas"
        Me.cmsInsBas.Size = New System.Drawing.Size(174, 26)
        '
        'ConsultarInsumosToolStripMenuItem
        '
        Me.ConsultarInsumosToolStripMenuItem.Name = "ConsultarInsumosToolStripMenuItem"
        Me.ConsultarInsumosToolStripMenuItem.Size = New System.Drawing.Size(173, 22)
        Me.ConsultarInsumosToolStripMenuItem.Text = "&Consultar insumos"
        '
        'Label41
        '
        Me.Label41.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label41.Location = New System.Drawing.Point(4, 9)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(88, 20)
        Me.Label41.TabIndex = 102
        Me.Label41.Text = "Insumo Base"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label41, "Insumo en receta")
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.lblGpoCom)
        Me.GroupBox10.Controls.Add(Me.Label34)
        Me.GroupBox10.Controls.Add(Me.Label35)
        Me.GroupBox10.Controls.Add(Me.txtGpoCom)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 490)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(222, 58)
        Me.GroupBox10.TabIndex = 7
        Me.GroupBox10.TabStop = False
        '
        'lblGpoCom
        '
        Me.lblGpoCom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGpoCom.Location = New System.Drawing.Point(40, 27)
        Me.lblGpoCom.Name = "lblGpoCom"
        Me.lblGpoCom.Size = New System.Drawing.Size(176, 20)
        Me.lblGpoCom.TabIndex = 88
        Me.lblGpoCom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblGpoCom, "Descripción del grupo para póliza de compras")
        '
        'Label34
        '
        Me.Label34.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label34.Location = New System.Drawing.Point(40, 11)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(176, 16)
        Me.Label34.TabIndex = 87
        Me.Label34.Text = "Póliza de compras"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label34, "Descripción del grupo para póliza de compras")
        '
        'Label35
        '
        Me.Label35.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label35.Location = New System.Drawing.Point(8, 11)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(32, 16)
        Me.Label35.TabIndex = 86
        Me.Label35.Text = "Gpo"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label35, "Grupo para póliza de compras")
        '
        'txtGpoCom
        '
        Me.txtGpoCom.ContextMenu = Me.cmnuPolCom
        Me.txtGpoCom.Location = New System.Drawing.Point(8, 27)
        Me.txtGpoCom.MaxLength = 3
        Me.txtGpoCom.Name = "txtGpoCom"
        Me.txtGpoCom.Size = New System.Drawing.Size(32, 20)
        Me.txtGpoCom.TabIndex = 0
        Me.txtGpoCom.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtGpoCom, "Clic derecho para consultar grupos para póliza de compras")
        '
        'cmnuPolCom
        '
        Me.cmnuPolCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGpoPolCom})
        '
        'mnuGpoPolCom
        '
        Me.mnuGpoPolCom.Index = 0
        Me.mnuGpoPolCom.Text = "&Consultar grupos para póliza de compras"
        '
        'fraCtaContabx
        '
        Me.fraCtaContabx.Controls.Add(Me.btnLimpiar)
        Me.fraCtaContabx.Controls.Add(Me.fraCom2)
        Me.fraCtaContabx.Controls.Add(Me.fraCom)
        Me.fraCtaContabx.Location = New System.Drawing.Point(234, 396)
        Me.fraCtaContabx.Name = "fraCtaContabx"
        Me.fraCtaContabx.Size = New System.Drawing.Size(454, 92)
        Me.fraCtaContabx.TabIndex = 8
        Me.fraCtaContabx.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCtaContabx, "Cuenta contable de Ingresos para aplicación contable por insumo")
        '
        'btnLimpiar
        '
        Me.btnLimpiar.Image = CType(resources.GetObject("btnLimpiar.Image"), System.Drawing.Image)
        Me.btnLimpiar.Location = New System.Drawing.Point(8, 65)
        Me.btnLimpiar.Name = "btnLimpiar"
        Me.btnLimpiar.Size = New System.Drawing.Size(38, 23)
        Me.btnLimpiar.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.btnLimpiar, "Limpiar cuentas contables")
        Me.btnLimpiar.UseVisualStyleBackColor = True
        '
        'fraCom2
        '
        Me.fraCom2.Controls.Add(Me.lblSub3x)
        Me.fraCom2.Controls.Add(Me.lblSub2x)
        Me.fraCom2.Controls.Add(Me.lblSub1x)
        Me.fraCom2.Controls.Add(Me.lblMayorx)
        Me.fraCom2.Controls.Add(Me.Label36)
        Me.fraCom2.Location = New System.Drawing.Point(168, 8)
        Me.fraCom2.Name = "fraCom2"
        Me.fraCom2.Size = New System.Drawing.Size(280, 80)
        Me.fraCom2.TabIndex = 67
        Me.fraCom2.TabStop = False
        '
        'lblSub3x
        '
        Me.lblSub3x.AutoSize = True
        Me.lblSub3x.ForeColor = System.Drawing.Color.Red
        Me.lblSub3x.Location = New System.Drawing.Point(16, 57)
        Me.lblSub3x.Name = "lblSub3x"
        Me.lblSub3x.Size = New System.Drawing.Size(59, 13)
        Me.lblSub3x.TabIndex = 64
        Me.lblSub3x.Text = "BANAMEX"
        Me.lblSub3x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub3x, "Sub Cuenta 3")
        '
        'lblSub2x
        '
        Me.lblSub2x.AutoSize = True
        Me.lblSub2x.ForeColor = System.Drawing.Color.Green
        Me.lblSub2x.Location = New System.Drawing.Point(16, 41)
        Me.lblSub2x.Name = "lblSub2x"
        Me.lblSub2x.Size = New System.Drawing.Size(111, 13)
        Me.lblSub2x.TabIndex = 63
        Me.lblSub2x.Text = "MONEDA NACIONAL"
        Me.lblSub2x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub2x, "Sub Cuenta 2")
        '
        'lblSub1x
        '
        Me.lblSub1x.AutoSize = True
        Me.lblSub1x.ForeColor = System.Drawing.Color.Blue
        Me.lblSub1x.Location = New System.Drawing.Point(16, 25)
        Me.lblSub1x.Name = "lblSub1x"
        Me.lblSub1x.Size = New System.Drawing.Size(48, 13)
        Me.lblSub1x.TabIndex = 62
        Me.lblSub1x.Text = "MATRIZ"
        Me.lblSub1x.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub1x, "Sub Cuenta 1")
        '
        'lblMayorx
        '
        Me.lblMayorx.AutoSize = True
        Me.lblMayorx.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMayorx.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblMayorx.Location = New System.Drawing.Point(16, 11)
        Me.lblMayorx.Name = "lblMayorx"
        Me.lblMayorx.Size = New System.Drawing.Size(57, 13)
        Me.lblMayorx.TabIndex = 61
        Me.lblMayorx.Text = "BANCOS"
        Me.lblMayorx.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMayorx, "Cuenta de Mayor")
        '
        'Label36
        '
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label36.Location = New System.Drawing.Point(8, 8)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(264, 67)
        Me.Label36.TabIndex = 57
        '
        'fraCom
        '
        Me.fraCom.Controls.Add(Me.Label37)
        Me.fraCom.Controls.Add(Me.fraCuentaX)
        Me.fraCom.Location = New System.Drawing.Point(8, 8)
        Me.fraCom.Name = "fraCom"
        Me.fraCom.Size = New System.Drawing.Size(160, 56)
        Me.fraCom.TabIndex = 10
        Me.fraCom.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCom, "Cuenta contable de Ventas para aplicación contable por insumo")
        '
        'Label37
        '
        Me.Label37.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label37.Location = New System.Drawing.Point(8, 8)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(144, 16)
        Me.Label37.TabIndex = 63
        Me.Label37.Text = "Cuenta Contable Ingresos"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label37, "Cuenta contable de Ingresos para aplicación contable por insumo")
        '
        'fraCuentaX
        '
        Me.fraCuentaX.Controls.Add(Me.txtCc1x)
        Me.fraCuentaX.Controls.Add(Me.txtcc4x)
        Me.fraCuentaX.Controls.Add(Me.txtcc3x)
        Me.fraCuentaX.Controls.Add(Me.txtcc2x)
        Me.fraCuentaX.Location = New System.Drawing.Point(8, 19)
        Me.fraCuentaX.Name = "fraCuentaX"
        Me.fraCuentaX.Size = New System.Drawing.Size(144, 32)
        Me.fraCuentaX.TabIndex = 0
        Me.fraCuentaX.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCuentaX, "Cuenta contable de Ingresos para aplicación contable por insumo")
        '
        'txtCc1x
        '
        Me.txtCc1x.ContextMenuStrip = Me.cmsConCatCtaVta
        Me.txtCc1x.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1x.MaxLength = 4
        Me.txtCc1x.Name = "txtCc1x"
        Me.txtCc1x.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1x.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1x, "Clic derecho para consultar cuentas")
        '
        'cmsConCatCtaVta
        '
        Me.cmsConCatCtaVta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCatCtaCntVta})
        Me.cmsConCatCtaVta.Name = "cmsConCatCtaVta"
        Me.cmsConCatCtaVta.Size = New System.Drawing.Size(289, 26)
        '
        'mnuConCatCtaCntVta
        '
        Me.mnuConCatCtaCntVta.Name = "mnuConCatCtaCntVta"
        Me.mnuConCatCtaCntVta.Size = New System.Drawing.Size(288, 22)
        Me.mnuConCatCtaCntVta.Text = "&Consultar catálogo de cuentas contables"
        '
        'txtcc4x
        '
        Me.txtcc4x.Location = New System.Drawing.Point(104, 8)
        Me.txtcc4x.MaxLength = 4
        Me.txtcc4x.Name = "txtcc4x"
        Me.txtcc4x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc4x.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtcc4x, "SubCuenta3")
        '
        'txtcc3x
        '
        Me.txtcc3x.Location = New System.Drawing.Point(72, 8)
        Me.txtcc3x.MaxLength = 4
        Me.txtcc3x.Name = "txtcc3x"
        Me.txtcc3x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc3x.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtcc3x, "SubCuenta2")
        '
        'txtcc2x
        '
        Me.txtcc2x.Location = New System.Drawing.Point(40, 8)
        Me.txtcc2x.MaxLength = 4
        Me.txtcc2x.Name = "txtcc2x"
        Me.txtcc2x.Size = New System.Drawing.Size(32, 20)
        Me.txtcc2x.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtcc2x, "SubCuenta1")
        '
        'fraCtaContab
        '
        Me.fraCtaContab.Controls.Add(Me.fraCta2)
        Me.fraCtaContab.Controls.Add(Me.fraCta)
        Me.fraCtaContab.Location = New System.Drawing.Point(234, 490)
        Me.fraCtaContab.Name = "fraCtaContab"
        Me.fraCtaContab.Size = New System.Drawing.Size(454, 92)
        Me.fraCtaContab.TabIndex = 9
        Me.fraCtaContab.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCtaContab, "Cuenta contable de Compra para aplicación contable por insumo")
        '
        'fraCta2
        '
        Me.fraCta2.Controls.Add(Me.lblSub3)
        Me.fraCta2.Controls.Add(Me.lblSub2)
        Me.fraCta2.Controls.Add(Me.lblSub1)
        Me.fraCta2.Controls.Add(Me.lblMayor)
        Me.fraCta2.Controls.Add(Me.Label30)
        Me.fraCta2.Location = New System.Drawing.Point(168, 8)
        Me.fraCta2.Name = "fraCta2"
        Me.fraCta2.Size = New System.Drawing.Size(280, 80)
        Me.fraCta2.TabIndex = 64
        Me.fraCta2.TabStop = False
        '
        'lblSub3
        '
        Me.lblSub3.AutoSize = True
        Me.lblSub3.ForeColor = System.Drawing.Color.Red
        Me.lblSub3.Location = New System.Drawing.Point(16, 57)
        Me.lblSub3.Name = "lblSub3"
        Me.lblSub3.Size = New System.Drawing.Size(59, 13)
        Me.lblSub3.TabIndex = 64
        Me.lblSub3.Text = "BANAMEX"
        Me.lblSub3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub3, "Sub Cuenta 3")
        '
        'lblSub2
        '
        Me.lblSub2.AutoSize = True
        Me.lblSub2.ForeColor = System.Drawing.Color.Green
        Me.lblSub2.Location = New System.Drawing.Point(16, 41)
        Me.lblSub2.Name = "lblSub2"
        Me.lblSub2.Size = New System.Drawing.Size(111, 13)
        Me.lblSub2.TabIndex = 63
        Me.lblSub2.Text = "MONEDA NACIONAL"
        Me.lblSub2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub2, "Sub Cuenta 2")
        '
        'lblSub1
        '
        Me.lblSub1.AutoSize = True
        Me.lblSub1.ForeColor = System.Drawing.Color.Blue
        Me.lblSub1.Location = New System.Drawing.Point(16, 25)
        Me.lblSub1.Name = "lblSub1"
        Me.lblSub1.Size = New System.Drawing.Size(48, 13)
        Me.lblSub1.TabIndex = 62
        Me.lblSub1.Text = "MATRIZ"
        Me.lblSub1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblSub1, "Sub Cuenta 1")
        '
        'lblMayor
        '
        Me.lblMayor.AutoSize = True
        Me.lblMayor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMayor.ForeColor = System.Drawing.Color.DarkOrange
        Me.lblMayor.Location = New System.Drawing.Point(16, 11)
        Me.lblMayor.Name = "lblMayor"
        Me.lblMayor.Size = New System.Drawing.Size(57, 13)
        Me.lblMayor.TabIndex = 61
        Me.lblMayor.Text = "BANCOS"
        Me.lblMayor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblMayor, "Cuenta de Mayor")
        '
        'Label30
        '
        Me.Label30.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label30.Location = New System.Drawing.Point(8, 8)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(264, 67)
        Me.Label30.TabIndex = 57
        '
        'fraCta
        '
        Me.fraCta.Controls.Add(Me.Label33)
        Me.fraCta.Controls.Add(Me.fraCuenta)
        Me.fraCta.Location = New System.Drawing.Point(8, 8)
        Me.fraCta.Name = "fraCta"
        Me.fraCta.Size = New System.Drawing.Size(160, 56)
        Me.fraCta.TabIndex = 3
        Me.fraCta.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCta, "Cuenta contable de Compra para aplicación contable por insumo")
        '
        'Label33
        '
        Me.Label33.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label33.Location = New System.Drawing.Point(8, 8)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(144, 16)
        Me.Label33.TabIndex = 63
        Me.Label33.Text = "Cuenta Contable Compras"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label33, "Cuenta contable de Compra para aplicación contable por insumo")
        '
        'fraCuenta
        '
        Me.fraCuenta.Controls.Add(Me.txtCc1)
        Me.fraCuenta.Controls.Add(Me.txtCc4)
        Me.fraCuenta.Controls.Add(Me.txtCc3)
        Me.fraCuenta.Controls.Add(Me.txtCc2)
        Me.fraCuenta.Location = New System.Drawing.Point(8, 19)
        Me.fraCuenta.Name = "fraCuenta"
        Me.fraCuenta.Size = New System.Drawing.Size(144, 32)
        Me.fraCuenta.TabIndex = 1
        Me.fraCuenta.TabStop = False
        Me.ToolTip1.SetToolTip(Me.fraCuenta, "Cuenta contable de Compra para aplicación contable por insumo")
        '
        'txtCc1
        '
        Me.txtCc1.ContextMenuStrip = Me.cmsConCatCta
        Me.txtCc1.Location = New System.Drawing.Point(8, 8)
        Me.txtCc1.MaxLength = 4
        Me.txtCc1.Name = "txtCc1"
        Me.txtCc1.Size = New System.Drawing.Size(32, 20)
        Me.txtCc1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtCc1, "Clic derecho para consultar cuentas")
        '
        'cmsConCatCta
        '
        Me.cmsConCatCta.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConCatCta})
        Me.cmsConCatCta.Name = "cmsConCatCta"
        Me.cmsConCatCta.Size = New System.Drawing.Size(289, 26)
        '
        'mnuConCatCta
        '
        Me.mnuConCatCta.Name = "mnuConCatCta"
        Me.mnuConCatCta.Size = New System.Drawing.Size(288, 22)
        Me.mnuConCatCta.Text = "&Consultar catálogo de cuentas contables"
        '
        'txtCc4
        '
        Me.txtCc4.Location = New System.Drawing.Point(104, 8)
        Me.txtCc4.MaxLength = 4
        Me.txtCc4.Name = "txtCc4"
        Me.txtCc4.Size = New System.Drawing.Size(32, 20)
        Me.txtCc4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtCc4, "SubCuenta3")
        '
        'txtCc3
        '
        Me.txtCc3.Location = New System.Drawing.Point(72, 8)
        Me.txtCc3.MaxLength = 4
        Me.txtCc3.Name = "txtCc3"
        Me.txtCc3.Size = New System.Drawing.Size(32, 20)
        Me.txtCc3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCc3, "SubCuenta2")
        '
        'txtCc2
        '
        Me.txtCc2.Location = New System.Drawing.Point(40, 8)
        Me.txtCc2.MaxLength = 4
        Me.txtCc2.Name = "txtCc2"
        Me.txtCc2.Size = New System.Drawing.Size(32, 20)
        Me.txtCc2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtCc2, "SubCuenta1")
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.lblGpoIng)
        Me.GroupBox9.Controls.Add(Me.Label31)
        Me.GroupBox9.Controls.Add(Me.txtGpoIng)
        Me.GroupBox9.Controls.Add(Me.Label32)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 396)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(222, 64)
        Me.GroupBox9.TabIndex = 6
        Me.GroupBox9.TabStop = False
        '
        'lblGpoIng
        '
        Me.lblGpoIng.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGpoIng.Location = New System.Drawing.Point(42, 32)
        Me.lblGpoIng.Name = "lblGpoIng"
        Me.lblGpoIng.Size = New System.Drawing.Size(174, 20)
        Me.lblGpoIng.TabIndex = 84
        Me.lblGpoIng.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblGpoIng, "Descripción del grupo para póliza de ingresos")
        '
        'Label31
        '
        Me.Label31.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label31.Location = New System.Drawing.Point(42, 16)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(174, 16)
        Me.Label31.TabIndex = 83
        Me.Label31.Text = "Póliza de ingresos"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label31, "Descripción del grupo para púiza de ingresos")
        '
        'txtGpoIng
        '
        Me.txtGpoIng.ContextMenu = Me.cmnuPolIng
        Me.txtGpoIng.Location = New System.Drawing.Point(10, 32)
        Me.txtGpoIng.MaxLength = 3
        Me.txtGpoIng.Name = "txtGpoIng"
        Me.txtGpoIng.Size = New System.Drawing.Size(32, 20)
        Me.txtGpoIng.TabIndex = 0
        Me.txtGpoIng.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtGpoIng, "Clic derecho para consultar grupos para póliza de ingresos")
        '
        'cmnuPolIng
        '
        Me.cmnuPolIng.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuGpoPolIng})
        '
        'mnuGpoPolIng
        '
        Me.mnuGpoPolIng.Index = 0
        Me.mnuGpoPolIng.Text = "&Consultar grupos para póliza de ingresos"
        '
        'Label32
        '
        Me.Label32.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label32.Location = New System.Drawing.Point(10, 16)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(32, 16)
        Me.Label32.TabIndex = 82
        Me.Label32.Text = "Gpo"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label32, "Grupo para póliza de ingresos")
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label6)
        Me.GroupBox8.Controls.Add(Me.txtMax)
        Me.GroupBox8.Controls.Add(Me.Label3)
        Me.GroupBox8.Controls.Add(Me.txtMin)
        Me.GroupBox8.Location = New System.Drawing.Point(536, 244)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox8.TabIndex = 5
        Me.GroupBox8.TabStop = False
        '
        'Label6
        '
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Location = New System.Drawing.Point(56, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 62
        Me.Label6.Text = "Máximo"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label6, "Inventario máximo al reordenar")
        '
        'txtMax
        '
        Me.txtMax.Location = New System.Drawing.Point(56, 24)
        Me.txtMax.MaxLength = 6
        Me.txtMax.Name = "txtMax"
        Me.txtMax.Size = New System.Drawing.Size(48, 20)
        Me.txtMax.TabIndex = 1
        Me.txtMax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtMax, "Inventario máximo al reordenar")
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Location = New System.Drawing.Point(8, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 16)
        Me.Label3.TabIndex = 61
        Me.Label3.Text = "Mínimo"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label3, "Inventario mínimo para reordenar")
        '
        'txtMin
        '
        Me.txtMin.Location = New System.Drawing.Point(8, 24)
        Me.txtMin.MaxLength = 6
        Me.txtMin.Name = "txtMin"
        Me.txtMin.Size = New System.Drawing.Size(48, 20)
        Me.txtMin.TabIndex = 0
        Me.txtMin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtMin, "Inventario mínimo para reordenar")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.chkDls)
        Me.GroupBox3.Controls.Add(Me.lblTca)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.PictureBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(536, 330)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(152, 64)
        Me.GroupBox3.TabIndex = 7
        Me.GroupBox3.TabStop = False
        '
        'Label27
        '
        Me.Label27.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label27.Location = New System.Drawing.Point(32, 16)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(16, 16)
        Me.Label27.TabIndex = 146
        Me.Label27.Text = "X"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label27, "Multiplicar cantidad por tipo de cambio")
        '
        'chkDls
        '
        Me.chkDls.Location = New System.Drawing.Point(32, 32)
        Me.chkDls.Name = "chkDls"
        Me.chkDls.Size = New System.Drawing.Size(16, 16)
        Me.chkDls.TabIndex = 125
        Me.ToolTip1.SetToolTip(Me.chkDls, "Multiplicar cantidad por tipo de cambio")
        '
        'lblTca
        '
        Me.lblTca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTca.Location = New System.Drawing.Point(48, 32)
        Me.lblTca.Name = "lblTca"
        Me.lblTca.Size = New System.Drawing.Size(96, 20)
        Me.lblTca.TabIndex = 124
        Me.lblTca.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblTca, "Utilidad sobre precio de venta")
        '
        'Label26
        '
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Location = New System.Drawing.Point(48, 16)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 16)
        Me.Label26.TabIndex = 123
        Me.Label26.Text = "Tipo de Cambio"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label26, "Utilidad")
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 32)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 132
        Me.PictureBox2.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox2, "Multiplicar cantidad por tipo de cambio")
        '
        'fraForCve
        '
        Me.fraForCve.Controls.Add(Me.Label24)
        Me.fraForCve.Controls.Add(Me.Label23)
        Me.fraForCve.Controls.Add(Me.rad2)
        Me.fraForCve.Controls.Add(Me.rad1)
        Me.fraForCve.Location = New System.Drawing.Point(16, 59)
        Me.fraForCve.Name = "fraForCve"
        Me.fraForCve.Size = New System.Drawing.Size(56, 60)
        Me.fraForCve.TabIndex = 129
        Me.fraForCve.TabStop = False
        '
        'Label24
        '
        Me.Label24.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label24.Location = New System.Drawing.Point(32, 16)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(16, 16)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "U"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label24, "Consultar por clave Upc / Sku")
        '
        'Label23
        '
        Me.Label23.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label23.Location = New System.Drawing.Point(8, 16)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(16, 16)
        Me.Label23.TabIndex = 90
        Me.Label23.Text = "I"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label23, "Consultar por clave insumo")
        '
        'rad2
        '
        Me.rad2.Location = New System.Drawing.Point(32, 36)
        Me.rad2.Name = "rad2"
        Me.rad2.Size = New System.Drawing.Size(16, 16)
        Me.rad2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.rad2, "Consultar por clave Upc / Sku")
        '
        'rad1
        '
        Me.rad1.Location = New System.Drawing.Point(10, 36)
        Me.rad1.Name = "rad1"
        Me.rad1.Size = New System.Drawing.Size(16, 16)
        Me.rad1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.rad1, "Consultar por clave insumo")
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.txtCms3)
        Me.GroupBox7.Controls.Add(Me.txtCms2)
        Me.GroupBox7.Controls.Add(Me.txtCms1)
        Me.GroupBox7.Controls.Add(Me.Label38)
        Me.GroupBox7.Controls.Add(Me.Label22)
        Me.GroupBox7.Controls.Add(Me.txtPorRev)
        Me.GroupBox7.Controls.Add(Me.txtPorEsp)
        Me.GroupBox7.Controls.Add(Me.Label29)
        Me.GroupBox7.Controls.Add(Me.lblPreEspIva)
        Me.GroupBox7.Controls.Add(Me.lblPreRevIva)
        Me.GroupBox7.Controls.Add(Me.lblPreVtaIva)
        Me.GroupBox7.Controls.Add(Me.lblPorEsp)
        Me.GroupBox7.Controls.Add(Me.lblPorRev)
        Me.GroupBox7.Controls.Add(Me.lblDifEsp)
        Me.GroupBox7.Controls.Add(Me.lblDifRev)
        Me.GroupBox7.Controls.Add(Me.txtPreEsp)
        Me.GroupBox7.Controls.Add(Me.txtPreRev)
        Me.GroupBox7.Controls.Add(Me.Label20)
        Me.GroupBox7.Controls.Add(Me.Label10)
        Me.GroupBox7.Controls.Add(Me.Label9)
        Me.GroupBox7.Controls.Add(Me.txtPreVta)
        Me.GroupBox7.Controls.Add(Me.lblPorVta)
        Me.GroupBox7.Controls.Add(Me.lblDifVta)
        Me.GroupBox7.Controls.Add(Me.label70)
        Me.GroupBox7.Controls.Add(Me.Label7)
        Me.GroupBox7.Controls.Add(Me.Label8)
        Me.GroupBox7.Controls.Add(Me.chkIva)
        Me.GroupBox7.Controls.Add(Me.txtPorVta)
        Me.GroupBox7.Location = New System.Drawing.Point(80, 306)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(448, 88)
        Me.GroupBox7.TabIndex = 4
        Me.GroupBox7.TabStop = False
        '
        'txtCms3
        '
        Me.txtCms3.Location = New System.Drawing.Point(400, 64)
        Me.txtCms3.MaxLength = 5
        Me.txtCms3.Name = "txtCms3"
        Me.txtCms3.Size = New System.Drawing.Size(42, 20)
        Me.txtCms3.TabIndex = 8
        Me.txtCms3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCms3, "Porcentaje de costo para precio especial.")
        '
        'txtCms2
        '
        Me.txtCms2.Location = New System.Drawing.Point(400, 44)
        Me.txtCms2.MaxLength = 5
        Me.txtCms2.Name = "txtCms2"
        Me.txtCms2.Size = New System.Drawing.Size(42, 20)
        Me.txtCms2.TabIndex = 7
        Me.txtCms2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCms2, "Porcentaje de costo para precio especial.")
        '
        'txtCms1
        '
        Me.txtCms1.Location = New System.Drawing.Point(400, 24)
        Me.txtCms1.MaxLength = 5
        Me.txtCms1.Name = "txtCms1"
        Me.txtCms1.Size = New System.Drawing.Size(42, 20)
        Me.txtCms1.TabIndex = 6
        Me.txtCms1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtCms1, "Porcentaje de costo para precio especial.")
        '
        'Label38
        '
        Me.Label38.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label38.Location = New System.Drawing.Point(400, 8)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(42, 16)
        Me.Label38.TabIndex = 146
        Me.Label38.Text = "% Cms"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label38, "Porcentaje de comisión sobre venta")
        '
        'Label22
        '
        Me.Label22.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label22.Location = New System.Drawing.Point(64, 8)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(40, 16)
        Me.Label22.TabIndex = 145
        Me.Label22.Text = "% "
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label22, "Porcentaje de costo")
        '
        'txtPorRev
        '
        Me.txtPorRev.Location = New System.Drawing.Point(64, 44)
        Me.txtPorRev.MaxLength = 5
        Me.txtPorRev.Name = "txtPorRev"
        Me.txtPorRev.Size = New System.Drawing.Size(40, 20)
        Me.txtPorRev.TabIndex = 4
        Me.txtPorRev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorRev, "Porcentaje de costo para precio de reventa")
        '
        'txtPorEsp
        '
        Me.txtPorEsp.Location = New System.Drawing.Point(64, 64)
        Me.txtPorEsp.MaxLength = 5
        Me.txtPorEsp.Name = "txtPorEsp"
        Me.txtPorEsp.Size = New System.Drawing.Size(40, 20)
        Me.txtPorEsp.TabIndex = 5
        Me.txtPorEsp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorEsp, "Porcentaje de costo para precio especial")
        '
        'Label29
        '
        Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label29.Location = New System.Drawing.Point(320, 8)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(80, 16)
        Me.Label29.TabIndex = 142
        Me.Label29.Text = "Precio con Iva"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label29, "Precio con iva")
        '
        'lblPreEspIva
        '
        Me.lblPreEspIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreEspIva.Location = New System.Drawing.Point(320, 64)
        Me.lblPreEspIva.Name = "lblPreEspIva"
        Me.lblPreEspIva.Size = New System.Drawing.Size(80, 20)
        Me.lblPreEspIva.TabIndex = 141
        Me.lblPreEspIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPreEspIva, "Precio especial con iva")
        '
        'lblPreRevIva
        '
        Me.lblPreRevIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreRevIva.Location = New System.Drawing.Point(320, 44)
        Me.lblPreRevIva.Name = "lblPreRevIva"
        Me.lblPreRevIva.Size = New System.Drawing.Size(80, 20)
        Me.lblPreRevIva.TabIndex = 140
        Me.lblPreRevIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPreRevIva, "Precio de reventa con iva")
        '
        'lblPreVtaIva
        '
        Me.lblPreVtaIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPreVtaIva.Location = New System.Drawing.Point(320, 24)
        Me.lblPreVtaIva.Name = "lblPreVtaIva"
        Me.lblPreVtaIva.Size = New System.Drawing.Size(80, 20)
        Me.lblPreVtaIva.TabIndex = 139
        Me.lblPreVtaIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPreVtaIva, "Precio de venta con iva")
        '
        'lblPorEsp
        '
        Me.lblPorEsp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPorEsp.Location = New System.Drawing.Point(264, 64)
        Me.lblPorEsp.Name = "lblPorEsp"
        Me.lblPorEsp.Size = New System.Drawing.Size(56, 20)
        Me.lblPorEsp.TabIndex = 138
        Me.lblPorEsp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPorEsp, "Porcentaje de costo sobre precio especial.")
        '
        'lblPorRev
        '
        Me.lblPorRev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPorRev.Location = New System.Drawing.Point(264, 44)
        Me.lblPorRev.Name = "lblPorRev"
        Me.lblPorRev.Size = New System.Drawing.Size(56, 20)
        Me.lblPorRev.TabIndex = 137
        Me.lblPorRev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPorRev, "Porcentaje de costo sobre precio de reventa")
        '
        'lblDifEsp
        '
        Me.lblDifEsp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDifEsp.Location = New System.Drawing.Point(184, 64)
        Me.lblDifEsp.Name = "lblDifEsp"
        Me.lblDifEsp.Size = New System.Drawing.Size(80, 20)
        Me.lblDifEsp.TabIndex = 136
        Me.lblDifEsp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDifEsp, "Utilidad sobre precio especial")
        '
        'lblDifRev
        '
        Me.lblDifRev.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDifRev.Location = New System.Drawing.Point(184, 44)
        Me.lblDifRev.Name = "lblDifRev"
        Me.lblDifRev.Size = New System.Drawing.Size(80, 20)
        Me.lblDifRev.TabIndex = 135
        Me.lblDifRev.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDifRev, "Utilidad sobre precio de reventa")
        '
        'txtPreEsp
        '
        Me.txtPreEsp.Location = New System.Drawing.Point(104, 64)
        Me.txtPreEsp.MaxLength = 12
        Me.txtPreEsp.Name = "txtPreEsp"
        Me.txtPreEsp.Size = New System.Drawing.Size(80, 20)
        Me.txtPreEsp.TabIndex = 2
        Me.txtPreEsp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPreEsp, "Precio especial sin iva.")
        '
        'txtPreRev
        '
        Me.txtPreRev.Location = New System.Drawing.Point(104, 44)
        Me.txtPreRev.MaxLength = 12
        Me.txtPreRev.Name = "txtPreRev"
        Me.txtPreRev.Size = New System.Drawing.Size(80, 20)
        Me.txtPreRev.TabIndex = 1
        Me.txtPreRev.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPreRev, "Precio de reventa sin iva.")
        '
        'Label20
        '
        Me.Label20.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label20.Location = New System.Drawing.Point(8, 64)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(56, 20)
        Me.Label20.TabIndex = 132
        Me.Label20.Text = "Especial"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label20, "Precio Especial")
        '
        'Label10
        '
        Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label10.Location = New System.Drawing.Point(8, 44)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(56, 20)
        Me.Label10.TabIndex = 131
        Me.Label10.Text = "Reventa"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "Precio de Reventa")
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label9.Location = New System.Drawing.Point(8, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 20)
        Me.Label9.TabIndex = 130
        Me.Label9.Text = "Venta"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "Precio de Venta")
        '
        'txtPreVta
        '
        Me.txtPreVta.Location = New System.Drawing.Point(104, 24)
        Me.txtPreVta.MaxLength = 12
        Me.txtPreVta.Name = "txtPreVta"
        Me.txtPreVta.Size = New System.Drawing.Size(80, 20)
        Me.txtPreVta.TabIndex = 0
        Me.txtPreVta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPreVta, "Precio de venta sin iva. Es actualizado por la interfase argus.")
        '
        'lblPorVta
        '
        Me.lblPorVta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblPorVta.Location = New System.Drawing.Point(264, 24)
        Me.lblPorVta.Name = "lblPorVta"
        Me.lblPorVta.Size = New System.Drawing.Size(56, 20)
        Me.lblPorVta.TabIndex = 123
        Me.lblPorVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblPorVta, "Porcentaje de costo sobre precio de venta")
        '
        'lblDifVta
        '
        Me.lblDifVta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDifVta.Location = New System.Drawing.Point(184, 24)
        Me.lblDifVta.Name = "lblDifVta"
        Me.lblDifVta.Size = New System.Drawing.Size(80, 20)
        Me.lblDifVta.TabIndex = 122
        Me.lblDifVta.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblDifVta, "Utilidad sobre precio de venta")
        '
        'label70
        '
        Me.label70.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.label70.Location = New System.Drawing.Point(184, 8)
        Me.label70.Name = "label70"
        Me.label70.Size = New System.Drawing.Size(80, 16)
        Me.label70.TabIndex = 105
        Me.label70.Text = "Diferencia"
        Me.label70.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.label70, "Utilidad")
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(264, 8)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(56, 16)
        Me.Label7.TabIndex = 107
        Me.Label7.Text = "% Costo"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label7, "Porcentaje de costo")
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(104, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 16)
        Me.Label8.TabIndex = 101
        Me.Label8.Text = "Precio "
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label8, "Precio de Venta")
        '
        'chkIva
        '
        Me.chkIva.Location = New System.Drawing.Point(48, 8)
        Me.chkIva.Name = "chkIva"
        Me.chkIva.Size = New System.Drawing.Size(16, 16)
        Me.chkIva.TabIndex = 129
        Me.ToolTip1.SetToolTip(Me.chkIva, "Indicar precio de venta con iva")
        '
        'txtPorVta
        '
        Me.txtPorVta.Location = New System.Drawing.Point(64, 24)
        Me.txtPorVta.MaxLength = 5
        Me.txtPorVta.Name = "txtPorVta"
        Me.txtPorVta.Size = New System.Drawing.Size(40, 20)
        Me.txtPorVta.TabIndex = 3
        Me.txtPorVta.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPorVta, "Porcentaje de costo para precio especial.")
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label42)
        Me.GroupBox4.Controls.Add(Me.txtCveSat)
        Me.GroupBox4.Controls.Add(Me.txtIesp)
        Me.GroupBox4.Controls.Add(Me.lblIesp)
        Me.GroupBox4.Controls.Add(Me.Label39)
        Me.GroupBox4.Controls.Add(Me.Label40)
        Me.GroupBox4.Controls.Add(Me.Label13)
        Me.GroupBox4.Controls.Add(Me.txtUpc)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.txtPrv)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.lblIva)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.txtIva)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.chkTabla)
        Me.GroupBox4.Location = New System.Drawing.Point(80, 59)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(448, 60)
        Me.GroupBox4.TabIndex = 1
        Me.GroupBox4.TabStop = False
        '
        'Label42
        '
        Me.Label42.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label42.ForeColor = System.Drawing.Color.Red
        Me.Label42.Location = New System.Drawing.Point(243, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(56, 16)
        Me.Label42.TabIndex = 99
        Me.Label42.Text = "Clave Sat"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label42, "Clave referencia del proveedor")
        '
        'txtCveSat
        '
        Me.txtCveSat.Location = New System.Drawing.Point(243, 32)
        Me.txtCveSat.MaxLength = 8
        Me.txtCveSat.Name = "txtCveSat"
        Me.txtCveSat.Size = New System.Drawing.Size(54, 20)
        Me.txtCveSat.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtCveSat, "Clave SAT")
        '
        'txtIesp
        '
        Me.txtIesp.ContextMenuStrip = Me.cmsTablaIesp
        Me.txtIesp.Location = New System.Drawing.Point(362, 32)
        Me.txtIesp.Name = "txtIesp"
        Me.txtIesp.Size = New System.Drawing.Size(18, 20)
        Me.txtIesp.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtIesp, "Clic derecho para consultar tablas de Iesp")
        '
        'cmsTablaIesp
        '
        Me.cmsTablaIesp.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarTablaDeIespToolStripMenuItem, Me.AltaDeTablaDeIespToolStripMenuItem})
        Me.cmsTablaIesp.Name = "ContextMenuStrip1"
        Me.cmsTablaIesp.Size = New System.Drawing.Size(195, 48)
        '
        'ConsultarTablaDeIespToolStripMenuItem
        '
        Me.ConsultarTablaDeIespToolStripMenuItem.Name = "ConsultarTablaDeIespToolStripMenuItem"
        Me.ConsultarTablaDeIespToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.ConsultarTablaDeIespToolStripMenuItem.Text = "&Consultar tabla de Iesp"
        '
        'AltaDeTablaDeIespToolStripMenuItem
        '
        Me.AltaDeTablaDeIespToolStripMenuItem.Name = "AltaDeTablaDeIespToolStripMenuItem"
        Me.AltaDeTablaDeIespToolStripMenuItem.Size = New System.Drawing.Size(194, 22)
        Me.AltaDeTablaDeIespToolStripMenuItem.Text = "&Alta tabla de Iesp"
        '
        'lblIesp
        '
        Me.lblIesp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIesp.Location = New System.Drawing.Point(380, 32)
        Me.lblIesp.Name = "lblIesp"
        Me.lblIesp.Size = New System.Drawing.Size(40, 19)
        Me.lblIesp.TabIndex = 96
        Me.lblIesp.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIesp, "Porcentaje de Iesp")
        '
        'Label39
        '
        Me.Label39.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label39.Location = New System.Drawing.Point(362, 16)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(18, 16)
        Me.Label39.TabIndex = 94
        Me.Label39.Text = "T"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label39, "Tabla de Iesp")
        '
        'Label40
        '
        Me.Label40.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label40.Location = New System.Drawing.Point(380, 16)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(40, 16)
        Me.Label40.TabIndex = 95
        Me.Label40.Text = "Iesp"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label40, "Porcentaje de Iesp")
        '
        'Label13
        '
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Blue
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(140, 16)
        Me.Label13.TabIndex = 70
        Me.Label13.Text = "UPC / SKU"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label13, "Código de barras UPC")
        '
        'txtUpc
        '
        Me.txtUpc.ContextMenu = Me.cmnuUpc
        Me.txtUpc.Location = New System.Drawing.Point(8, 32)
        Me.txtUpc.MaxLength = 20
        Me.txtUpc.Name = "txtUpc"
        Me.txtUpc.Size = New System.Drawing.Size(140, 20)
        Me.txtUpc.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtUpc, "Código de barra UPC o SKU")
        '
        'cmnuUpc
        '
        Me.cmnuUpc.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConUpc})
        '
        'mnuConUpc
        '
        Me.mnuConUpc.Index = 0
        Me.mnuConUpc.Text = "&Consultar insumos"
        '
        'Label12
        '
        Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label12.Location = New System.Drawing.Point(148, 16)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 16)
        Me.Label12.TabIndex = 68
        Me.Label12.Text = "Clave Alterna"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label12, "Clave referencia del proveedor")
        '
        'txtPrv
        '
        Me.txtPrv.Location = New System.Drawing.Point(148, 32)
        Me.txtPrv.MaxLength = 14
        Me.txtPrv.Name = "txtPrv"
        Me.txtPrv.Size = New System.Drawing.Size(95, 20)
        Me.txtPrv.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPrv, "Clave referencia del proveedor, o Upc alterno para descuento de inventarios.")
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(423, 34)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(16, 19)
        Me.Label18.TabIndex = 92
        Me.Label18.Text = "%"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label18, "Descripción del grupo")
        '
        'lblIva
        '
        Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblIva.Location = New System.Drawing.Point(322, 32)
        Me.lblIva.Name = "lblIva"
        Me.lblIva.Size = New System.Drawing.Size(40, 19)
        Me.lblIva.TabIndex = 91
        Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
        '
        'Label16
        '
        Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label16.Location = New System.Drawing.Point(306, 16)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(16, 16)
        Me.Label16.TabIndex = 89
        Me.Label16.Text = "T"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label16, "Tabla de iva")
        '
        'txtIva
        '
        Me.txtIva.ContextMenu = Me.cmnuIva
        Me.txtIva.Location = New System.Drawing.Point(306, 32)
        Me.txtIva.MaxLength = 1
        Me.txtIva.Name = "txtIva"
        Me.txtIva.Size = New System.Drawing.Size(16, 20)
        Me.txtIva.TabIndex = 3
        Me.txtIva.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtIva, "Clic derecho para consultar tablas de iva")
        '
        'cmnuIva
        '
        Me.cmnuIva.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIva})
        '
        'mnuConIva
        '
        Me.mnuConIva.Index = 0
        Me.mnuConIva.Text = "&Consultar tablas de iva"
        '
        'Label15
        '
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Location = New System.Drawing.Point(322, 16)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(40, 16)
        Me.Label15.TabIndex = 90
        Me.Label15.Text = "Iva"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label15, "Porcentaje de iva")
        '
        'chkTabla
        '
        Me.chkTabla.Location = New System.Drawing.Point(424, 19)
        Me.chkTabla.Name = "chkTabla"
        Me.chkTabla.Size = New System.Drawing.Size(16, 16)
        Me.chkTabla.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.chkTabla, "Asignar última tabla de iva")
        '
        'Label14
        '
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Location = New System.Drawing.Point(536, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(72, 16)
        Me.Label14.TabIndex = 71
        Me.Label14.Text = "Clasificación"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label14, "Tipo de materia prima")
        '
        'cmbIns
        '
        Me.cmbIns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbIns.Location = New System.Drawing.Point(536, 189)
        Me.cmbIns.Name = "cmbIns"
        Me.cmbIns.Size = New System.Drawing.Size(152, 21)
        Me.cmbIns.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cmbIns, "Imagen del insumo")
        '
        'picIns
        '
        Me.picIns.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picIns.Location = New System.Drawing.Point(536, 61)
        Me.picIns.Name = "picIns"
        Me.picIns.Size = New System.Drawing.Size(152, 128)
        Me.picIns.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picIns.TabIndex = 61
        Me.picIns.TabStop = False
        Me.ToolTip1.SetToolTip(Me.picIns, "Clic para maximizar imágen")
        '
        'cmbTip
        '
        Me.cmbTip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTip.Location = New System.Drawing.Point(536, 37)
        Me.cmbTip.Name = "cmbTip"
        Me.cmbTip.Size = New System.Drawing.Size(72, 21)
        Me.cmbTip.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.cmbTip, "Tipo de materia prima")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.txtUniSat)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.txtEmp)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txtUem)
        Me.GroupBox2.Controls.Add(Me.txtPco)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txtUco)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.dtpFec)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Location = New System.Drawing.Point(80, 121)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(448, 54)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        '
        'Label43
        '
        Me.Label43.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label43.ForeColor = System.Drawing.Color.Red
        Me.Label43.Location = New System.Drawing.Point(160, 11)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(33, 16)
        Me.Label43.TabIndex = 68
        Me.Label43.Text = "Sat"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label43, "Unidad Sat")
        '
        'txtUniSat
        '
        Me.txtUniSat.Location = New System.Drawing.Point(160, 27)
        Me.txtUniSat.MaxLength = 3
        Me.txtUniSat.Name = "txtUniSat"
        Me.txtUniSat.Size = New System.Drawing.Size(33, 20)
        Me.txtUniSat.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.txtUniSat, "Unidad Sat")
        '
        'Label28
        '
        Me.Label28.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label28.Location = New System.Drawing.Point(316, 11)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(56, 16)
        Me.Label28.TabIndex = 66
        Me.Label28.Text = "Empaque"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label28, "Unidades por empaque.  Piezas por unidad de compra")
        '
        'txtEmp
        '
        Me.txtEmp.Location = New System.Drawing.Point(316, 27)
        Me.txtEmp.MaxLength = 4
        Me.txtEmp.Name = "txtEmp"
        Me.txtEmp.Size = New System.Drawing.Size(56, 20)
        Me.txtEmp.TabIndex = 3
        Me.txtEmp.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtEmp, "Unidades por empaque. Piezas por unidad de compra.")
        '
        'Label25
        '
        Me.Label25.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label25.Location = New System.Drawing.Point(372, 11)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(64, 16)
        Me.Label25.TabIndex = 64
        Me.Label25.Text = "Unidad"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label25, "Unidad del empaque")
        '
        'txtUem
        '
        Me.txtUem.Location = New System.Drawing.Point(372, 27)
        Me.txtUem.MaxLength = 8
        Me.txtUem.Name = "txtUem"
        Me.txtUem.Size = New System.Drawing.Size(64, 20)
        Me.txtUem.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtUem, "Unidad del empaque")
        '
        'txtPco
        '
        Me.txtPco.Location = New System.Drawing.Point(8, 27)
        Me.txtPco.MaxLength = 12
        Me.txtPco.Name = "txtPco"
        Me.txtPco.Size = New System.Drawing.Size(88, 20)
        Me.txtPco.TabIndex = 0
        Me.txtPco.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.txtPco, "Precio de compra. ")
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Location = New System.Drawing.Point(96, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Unidad"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label4, "Unidad de compra.  Unidad de control")
        '
        'txtUco
        '
        Me.txtUco.Location = New System.Drawing.Point(96, 27)
        Me.txtUco.MaxLength = 8
        Me.txtUco.Name = "txtUco"
        Me.txtUco.Size = New System.Drawing.Size(64, 20)
        Me.txtUco.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtUco, "Unidad de compra.  Unidad de control.")
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 16)
        Me.Label1.TabIndex = 50
        Me.Label1.Text = "Precio compra.  "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label1, "Precio de compra")
        '
        'dtpFec
        '
        Me.dtpFec.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpFec.Location = New System.Drawing.Point(212, 27)
        Me.dtpFec.Name = "dtpFec"
        Me.dtpFec.Size = New System.Drawing.Size(88, 20)
        Me.dtpFec.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de vigencia.  Fecha de última compra.")
        '
        'Label11
        '
        Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label11.Location = New System.Drawing.Point(212, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(88, 16)
        Me.Label11.TabIndex = 60
        Me.Label11.Text = "Fecha"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label11, "Fecha de vigencia.  Fecha de última compra.")
        '
        'txtDes
        '
        Me.txtDes.Location = New System.Drawing.Point(80, 37)
        Me.txtDes.MaxLength = 80
        Me.txtDes.Name = "txtDes"
        Me.txtDes.Size = New System.Drawing.Size(440, 20)
        Me.txtDes.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtDes, "Descripción del insumo de materia prima")
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Blue
        Me.Label5.Location = New System.Drawing.Point(16, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 46
        Me.Label5.Text = "Insumo"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label5, "Clave del insumo")
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Location = New System.Drawing.Point(80, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(440, 16)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "Descripción del insumo"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label2, "Descripción del insumo")
        '
        'txtIns
        '
        Me.txtIns.ContextMenu = Me.cmnuIns
        Me.txtIns.Location = New System.Drawing.Point(32, 37)
        Me.txtIns.MaxLength = 5
        Me.txtIns.Name = "txtIns"
        Me.txtIns.Size = New System.Drawing.Size(40, 20)
        Me.txtIns.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtIns, "Clic derecho para consultar insumos")
        '
        'cmnuIns
        '
        Me.cmnuIns.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIns, Me.mnuAsigIns})
        '
        'mnuConIns
        '
        Me.mnuConIns.Index = 0
        Me.mnuConIns.Text = "&Consultar insumos"
        '
        'mnuAsigIns
        '
        Me.mnuAsigIns.Index = 1
        Me.mnuAsigIns.Text = "&Asignar número de insumo"
        '
        'txtTip
        '
        Me.txtTip.ContextMenu = Me.cmnuIns2
        Me.txtTip.Location = New System.Drawing.Point(16, 37)
        Me.txtTip.MaxLength = 1
        Me.txtTip.Name = "txtTip"
        Me.txtTip.Size = New System.Drawing.Size(16, 20)
        Me.txtTip.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtTip, "Clic derecho para consultar insumos")
        '
        'cmnuIns2
        '
        Me.cmnuIns2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIns2})
        '
        'mnuConIns2
        '
        Me.mnuConIns2.Index = 0
        Me.mnuConIns2.Text = "&Consultar insumos"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lblGpo)
        Me.GroupBox6.Controls.Add(Me.Label19)
        Me.GroupBox6.Controls.Add(Me.txtGpo)
        Me.GroupBox6.Controls.Add(Me.Label17)
        Me.GroupBox6.Controls.Add(Me.fraSel)
        Me.GroupBox6.Controls.Add(Me.Label21)
        Me.GroupBox6.Controls.Add(Me.grdSel)
        Me.GroupBox6.Location = New System.Drawing.Point(80, 178)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(448, 114)
        Me.GroupBox6.TabIndex = 3
        Me.GroupBox6.TabStop = False
        '
        'lblGpo
        '
        Me.lblGpo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGpo.Location = New System.Drawing.Point(40, 27)
        Me.lblGpo.Name = "lblGpo"
        Me.lblGpo.Size = New System.Drawing.Size(144, 19)
        Me.lblGpo.TabIndex = 80
        Me.lblGpo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.lblGpo, "Descripción del grupo")
        '
        'Label19
        '
        Me.Label19.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label19.Location = New System.Drawing.Point(40, 11)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(144, 16)
        Me.Label19.TabIndex = 79
        Me.Label19.Text = "Descripción del grupo"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label19, "Descripción del grupo")
        '
        'txtGpo
        '
        Me.txtGpo.ContextMenu = Me.cmnuConGpo
        Me.txtGpo.Location = New System.Drawing.Point(8, 27)
        Me.txtGpo.MaxLength = 3
        Me.txtGpo.Name = "txtGpo"
        Me.txtGpo.Size = New System.Drawing.Size(32, 20)
        Me.txtGpo.TabIndex = 0
        Me.txtGpo.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtGpo, "Clic derecho para consultar grupos")
        '
        'cmnuConGpo
        '
        Me.cmnuConGpo.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmnuGpo, Me.mnuAltGpo})
        '
        'cmnuGpo
        '
        Me.cmnuGpo.Index = 0
        Me.cmnuGpo.Text = "&Consultar grupos"
        '
        'mnuAltGpo
        '
        Me.mnuAltGpo.Index = 1
        Me.mnuAltGpo.Text = "&Alta de grupos"
        '
        'Label17
        '
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Location = New System.Drawing.Point(8, 11)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(32, 16)
        Me.Label17.TabIndex = 76
        Me.Label17.Text = "Gpo"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ToolTip1.SetToolTip(Me.Label17, "Grupo")
        '
        'fraSel
        '
        Me.fraSel.Controls.Add(Me.CheckBox10)
        Me.fraSel.Controls.Add(Me.CheckBox9)
        Me.fraSel.Controls.Add(Me.CheckBox8)
        Me.fraSel.Controls.Add(Me.CheckBox7)
        Me.fraSel.Controls.Add(Me.CheckBox6)
        Me.fraSel.Controls.Add(Me.CheckBox5)
        Me.fraSel.Controls.Add(Me.CheckBox4)
        Me.fraSel.Controls.Add(Me.CheckBox3)
        Me.fraSel.Controls.Add(Me.CheckBox2)
        Me.fraSel.Controls.Add(Me.CheckBox1)
        Me.fraSel.Location = New System.Drawing.Point(8, 75)
        Me.fraSel.Name = "fraSel"
        Me.fraSel.Size = New System.Drawing.Size(176, 32)
        Me.fraSel.TabIndex = 11
        Me.fraSel.TabStop = False
        '
        'CheckBox10
        '
        Me.CheckBox10.Location = New System.Drawing.Point(152, 8)
        Me.CheckBox10.Name = "CheckBox10"
        Me.CheckBox10.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox10.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CheckBox10, "Centro de costo")
        '
        'CheckBox9
        '
        Me.CheckBox9.Location = New System.Drawing.Point(136, 8)
        Me.CheckBox9.Name = "CheckBox9"
        Me.CheckBox9.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox9.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CheckBox9, "Centro de costo")
        '
        'CheckBox8
        '
        Me.CheckBox8.Location = New System.Drawing.Point(120, 8)
        Me.CheckBox8.Name = "CheckBox8"
        Me.CheckBox8.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox8.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CheckBox8, "Centro de costo")
        '
        'CheckBox7
        '
        Me.CheckBox7.Location = New System.Drawing.Point(104, 8)
        Me.CheckBox7.Name = "CheckBox7"
        Me.CheckBox7.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox7.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.CheckBox7, "Centro de costo")
        '
        'CheckBox6
        '
        Me.CheckBox6.Location = New System.Drawing.Point(88, 8)
        Me.CheckBox6.Name = "CheckBox6"
        Me.CheckBox6.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox6.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CheckBox6, "Centro de costo")
        '
        'CheckBox5
        '
        Me.CheckBox5.Location = New System.Drawing.Point(72, 8)
        Me.CheckBox5.Name = "CheckBox5"
        Me.CheckBox5.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox5.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CheckBox5, "Centro de costo")
        '
        'CheckBox4
        '
        Me.CheckBox4.Location = New System.Drawing.Point(56, 8)
        Me.CheckBox4.Name = "CheckBox4"
        Me.CheckBox4.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox4.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.CheckBox4, "Centro de costo")
        '
        'CheckBox3
        '
        Me.CheckBox3.Location = New System.Drawing.Point(40, 8)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox3.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.CheckBox3, "Centro de costo")
        '
        'CheckBox2
        '
        Me.CheckBox2.Location = New System.Drawing.Point(24, 8)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox2.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.CheckBox2, "Centro de costo")
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(8, 8)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(16, 16)
        Me.CheckBox1.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.CheckBox1, "Centro de costo")
        '
        'Label21
        '
        Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label21.Location = New System.Drawing.Point(8, 59)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(176, 16)
        Me.Label21.TabIndex = 85
        Me.Label21.Text = "   1   2    3   4   5    6   7   8    9  10"
        '
        'grdSel
        '
        Me.grdSel.CaptionForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.grdSel.CaptionVisible = False
        Me.grdSel.ContextMenu = Me.cmnuSel
        Me.grdSel.DataMember = ""
        Me.grdSel.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdSel.Location = New System.Drawing.Point(192, 11)
        Me.grdSel.Name = "grdSel"
        Me.grdSel.ReadOnly = True
        Me.grdSel.SelectionBackColor = System.Drawing.SystemColors.ActiveBorder
        Me.grdSel.Size = New System.Drawing.Size(248, 96)
        Me.grdSel.TabIndex = 86
        Me.grdSel.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
        '
        'cmnuSel
        '
        Me.cmnuSel.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuAltSel})
        '
        'mnuAltSel
        '
        Me.mnuAltSel.Index = 0
        Me.mnuAltSel.Text = "&Alta de selección"
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.grdSel
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.Zcve, Me.Zdes})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "grdSel"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'Zcve
        '
        Me.Zcve.Alignment = System.Windows.Forms.HorizontalAlignment.Center
        Me.Zcve.Format = ""
        Me.Zcve.FormatInfo = Nothing
        Me.Zcve.HeaderText = "Clave"
        Me.Zcve.MappingName = "aCve"
        Me.Zcve.NullText = ""
        Me.Zcve.ReadOnly = True
        Me.Zcve.Width = 40
        '
        'Zdes
        '
        Me.Zdes.Format = ""
        Me.Zdes.FormatInfo = Nothing
        Me.Zdes.HeaderText = "          Selección"
        Me.Zdes.MappingName = "aDes"
        Me.Zdes.NullText = ""
        Me.Zdes.ReadOnly = True
        Me.Zdes.Width = 150
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(80, 295)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(608, 8)
        Me.GroupBox5.TabIndex = 87
        Me.GroupBox5.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(61, 334)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox1.TabIndex = 128
        Me.PictureBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox1, "El precio de venta se actualiza automáticamente por la interfase argus")
        '
        'cmnuConCatSat
        '
        Me.cmnuConCatSat.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConsultarCatalogoDeProductosSATToolStripMenuItem, Me.BuscadorDeClavesYProductosToolStripMenuItem, Me.TutorialToolStripMenuItem})
        Me.cmnuConCatSat.Name = "cmnuConCatSat"
        Me.cmnuConCatSat.Size = New System.Drawing.Size(343, 70)
        '
        'ConsultarCatalogoDeProductosSATToolStripMenuItem
        '
        Me.ConsultarCatalogoDeProductosSATToolStripMenuItem.Name = "ConsultarCatalogoDeProductosSATToolStripMenuItem"
        Me.ConsultarCatalogoDeProductosSATToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.ConsultarCatalogoDeProductosSATToolStripMenuItem.Text = "&Consultar catálogo de productos SAT"
        '
        'BuscadorDeClavesYProductosToolStripMenuItem
        '
        Me.BuscadorDeClavesYProductosToolStripMenuItem.Name = "BuscadorDeClavesYProductosToolStripMenuItem"
        Me.BuscadorDeClavesYProductosToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.BuscadorDeClavesYProductosToolStripMenuItem.Text = "&Buscador de claves y productos"
        '
        'TutorialToolStripMenuItem
        '
        Me.TutorialToolStripMenuItem.Name = "TutorialToolStripMenuItem"
        Me.TutorialToolStripMenuItem.Size = New System.Drawing.Size(342, 22)
        Me.TutorialToolStripMenuItem.Text = "&Tutorial catálogo de productos para emitir facturas"
        '
        'tbaPrincipal
        '
        Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ttbaSep1, Me.ToolBarButton10, Me.ConsultarTipos, Me.ToolBarButton6, Me.ToolBarButton7, Me.ToolBarButton8, Me.ToolBarButton9, Me.ToolBarButton1, Me.Grabar, Me.ToolBarButton11, Me.Cancelar, Me.ToolBarButton13, Me.Borrar, Me.ToolBarButton2, Me.ToolBarButton3, Me.ToolBarButton4, Me.ToolBarButton5, Me.ToolBarButton12, Me.Seleccion, Me.ToolBarButton14, Me.LimpiarImagen, Me.ToolBarButton15, Me.Fotos, Me.ToolBarButton16, Me.AltaSku, Me.ToolBarButton17, Me.ToolBarButton18, Me.ToolBarButton19, Me.CatSat, Me.ToolBarButton20, Me.Buscado, Me.ToolBarButton21, Me.Tutorial, Me.ToolBarButton22, Me.CatUniSat, Me.ToolBarButton23, Me.CveSat})
        Me.tbaPrincipal.DropDownArrows = True
        Me.tbaPrincipal.ImageList = Me.imlToolBar
        Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
        Me.tbaPrincipal.Name = "tbaPrincipal"
        Me.tbaPrincipal.ShowToolTips = True
        Me.tbaPrincipal.Size = New System.Drawing.Size(710, 28)
        Me.tbaPrincipal.TabIndex = 46
        '
        'ttbaSep1
        '
        Me.ttbaSep1.Name = "ttbaSep1"
        Me.ttbaSep1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton10
        '
        Me.ToolBarButton10.Name = "ToolBarButton10"
        Me.ToolBarButton10.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ConsultarTipos
        '
        Me.ConsultarTipos.ImageIndex = 15
        Me.ConsultarTipos.Name = "ConsultarTipos"
        Me.ConsultarTipos.ToolTipText = "Consultar insumos de materia prima"
        '
        'ToolBarButton6
        '
        Me.ToolBarButton6.Name = "ToolBarButton6"
        Me.ToolBarButton6.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton7
        '
        Me.ToolBarButton7.Name = "ToolBarButton7"
        Me.ToolBarButton7.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton8
        '
        Me.ToolBarButton8.Name = "ToolBarButton8"
        Me.ToolBarButton8.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton9
        '
        Me.ToolBarButton9.Name = "ToolBarButton9"
        Me.ToolBarButton9.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton1
        '
        Me.ToolBarButton1.Name = "ToolBarButton1"
        Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Cancelar
        '
        Me.Cancelar.ImageIndex = 6
        Me.Cancelar.Name = "Cancelar"
        Me.Cancelar.ToolTipText = "Cancelar"
        '
        'ToolBarButton13
        '
        Me.ToolBarButton13.Name = "ToolBarButton13"
        Me.ToolBarButton13.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Borrar
        '
        Me.Borrar.ImageIndex = 7
        Me.Borrar.Name = "Borrar"
        Me.Borrar.ToolTipText = "Borrar"
        '
        'ToolBarButton2
        '
        Me.ToolBarButton2.Name = "ToolBarButton2"
        Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton3
        '
        Me.ToolBarButton3.Name = "ToolBarButton3"
        Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton4
        '
        Me.ToolBarButton4.Name = "ToolBarButton4"
        Me.ToolBarButton4.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton5
        '
        Me.ToolBarButton5.Name = "ToolBarButton5"
        Me.ToolBarButton5.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton12
        '
        Me.ToolBarButton12.Name = "ToolBarButton12"
        Me.ToolBarButton12.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Seleccion
        '
        Me.Seleccion.ImageIndex = 16
        Me.Seleccion.Name = "Seleccion"
        Me.Seleccion.ToolTipText = "Asignar selección (mas de 10)"
        '
        'ToolBarButton14
        '
        Me.ToolBarButton14.Name = "ToolBarButton14"
        Me.ToolBarButton14.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'LimpiarImagen
        '
        Me.LimpiarImagen.ImageIndex = 17
        Me.LimpiarImagen.Name = "LimpiarImagen"
        Me.LimpiarImagen.ToolTipText = "Limpiar imágen"
        '
        'ToolBarButton15
        '
        Me.ToolBarButton15.Name = "ToolBarButton15"
        Me.ToolBarButton15.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Fotos
        '
        Me.Fotos.ImageIndex = 18
        Me.Fotos.Name = "Fotos"
        Me.Fotos.ToolTipText = "Tomar fotos"
        '
        'ToolBarButton16
        '
        Me.ToolBarButton16.Name = "ToolBarButton16"
        Me.ToolBarButton16.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'AltaSku
        '
        Me.AltaSku.ImageIndex = 19
        Me.AltaSku.Name = "AltaSku"
        Me.AltaSku.ToolTipText = "Alta automática de UPCs / SKUs"
        '
        'ToolBarButton17
        '
        Me.ToolBarButton17.Name = "ToolBarButton17"
        Me.ToolBarButton17.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton18
        '
        Me.ToolBarButton18.Name = "ToolBarButton18"
        Me.ToolBarButton18.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'ToolBarButton19
        '
        Me.ToolBarButton19.Name = "ToolBarButton19"
        Me.ToolBarButton19.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CatSat
        '
        Me.CatSat.ImageIndex = 20
        Me.CatSat.Name = "CatSat"
        Me.CatSat.ToolTipText = "Catálogo de productos SAT"
        '
        'ToolBarButton20
        '
        Me.ToolBarButton20.Name = "ToolBarButton20"
        Me.ToolBarButton20.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Buscado
        '
        Me.Buscado.ImageIndex = 3
        Me.Buscado.Name = "Buscado"
        Me.Buscado.ToolTipText = "Buscador de claves y productos"
        '
        'ToolBarButton21
        '
        Me.ToolBarButton21.Name = "ToolBarButton21"
        Me.ToolBarButton21.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'Tutorial
        '
        Me.Tutorial.ImageIndex = 21
        Me.Tutorial.Name = "Tutorial"
        Me.Tutorial.ToolTipText = "Tutorial catálogo de productos para emitir facturas"
        '
        'ToolBarButton22
        '
        Me.ToolBarButton22.Name = "ToolBarButton22"
        Me.ToolBarButton22.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CatUniSat
        '
        Me.CatUniSat.ImageIndex = 23
        Me.CatUniSat.Name = "CatUniSat"
        Me.CatUniSat.ToolTipText = "Catálogo de unidades SAT"
        '
        'ToolBarButton23
        '
        Me.ToolBarButton23.Name = "ToolBarButton23"
        Me.ToolBarButton23.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'CveSat
        '
        Me.CveSat.ImageIndex = 22
        Me.CveSat.Name = "CveSat"
        Me.CveSat.ToolTipText = "Actualizar clave SAT por grupo"
        '
        'imlToolBar
        '
        Me.imlToolBar.ImageStream = CType(resources.GetObject("imlToolBar.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlToolBar.TransparentColor = System.Drawing.Color.Transparent
        Me.imlToolBar.Images.SetKeyName(0, "")
        Me.imlToolBar.Images.SetKeyName(1, "")
        Me.imlToolBar.Images.SetKeyName(2, "")
        Me.imlToolBar.Images.SetKeyName(3, "")
        Me.imlToolBar.Images.SetKeyName(4, "")
        Me.imlToolBar.Images.SetKeyName(5, "")
        Me.imlToolBar.Images.SetKeyName(6, "")
        Me.imlToolBar.Images.SetKeyName(7, "")
        Me.imlToolBar.Images.SetKeyName(8, "")
        Me.imlToolBar.Images.SetKeyName(9, "")
        Me.imlToolBar.Images.SetKeyName(10, "")
        Me.imlToolBar.Images.SetKeyName(11, "")
        Me.imlToolBar.Images.SetKeyName(12, "")
        Me.imlToolBar.Images.SetKeyName(13, "")
        Me.imlToolBar.Images.SetKeyName(14, "")
        Me.imlToolBar.Images.SetKeyName(15, "")
        Me.imlToolBar.Images.SetKeyName(16, "")
        Me.imlToolBar.Images.SetKeyName(17, "")
        Me.imlToolBar.Images.SetKeyName(18, "")
        Me.imlToolBar.Images.SetKeyName(19, "BARCD00A.ICO")
        Me.imlToolBar.Images.SetKeyName(20, "Sat.gif")
        Me.imlToolBar.Images.SetKeyName(21, "YouTube.jpg")
        Me.imlToolBar.Images.SetKeyName(22, "ATLConsumer.ico")
        Me.imlToolBar.Images.SetKeyName(23, "Sat2.jpg")
        '
        'ErrorProv
        '
        Me.ErrorProv.ContainerControl = Me
        '
        'lblMsgBD
        '
        Me.lblMsgBD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMsgBD.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMsgBD.ForeColor = System.Drawing.Color.Red
        Me.lblMsgBD.Location = New System.Drawing.Point(536, 668)
        Me.lblMsgBD.Name = "lblMsgBD"
        Me.lblMsgBD.Size = New System.Drawing.Size(168, 27)
        Me.lblMsgBD.TabIndex = 114
        Me.lblMsgBD.Text = "Interfase a Contabilidad inactivada.  BDCnt_000999_2008 sin conexión."
        Me.ToolTip1.SetToolTip(Me.lblMsgBD, "Interfase a Contabilidad inactivada.")
        '
        'PBar1
        '
        Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PBar1.Location = New System.Drawing.Point(0, 698)
        Me.PBar1.Name = "PBar1"
        Me.PBar1.Size = New System.Drawing.Size(710, 16)
        Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PBar1.TabIndex = 116
        Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
        Me.PBar1.Visible = False
        '
        'PictureBox3
        '
        Me.PictureBox3.Image = CType(resources.GetObject("PictureBox3.Image"), System.Drawing.Image)
        Me.PictureBox3.Location = New System.Drawing.Point(512, 676)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(16, 16)
        Me.PictureBox3.TabIndex = 115
        Me.PictureBox3.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox3, "Interfase con Base de Datos de Contabilidad")
        '
        'PicLogo
        '
        Me.PicLogo.Location = New System.Drawing.Point(8, 663)
        Me.PicLogo.Name = "PicLogo"
        Me.PicLogo.Size = New System.Drawing.Size(96, 32)
        Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicLogo.TabIndex = 47
        Me.PicLogo.TabStop = False
        '
        'frmPre_AltaInsMp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(710, 714)
        Me.Controls.Add(Me.PBar1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tbaPrincipal)
        Me.Controls.Add(Me.lblMsgBD)
        Me.Controls.Add(Me.PicLogo)
        Me.Controls.Add(Me.PictureBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPre_AltaInsMp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Sistema de Presupuestos - Alta de Insumos"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.fraInsBas.ResumeLayout(False)
        Me.fraInsBas.PerformLayout()
        Me.cmsInsBas.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.fraCtaContabx.ResumeLayout(False)
        Me.fraCom2.ResumeLayout(False)
        Me.fraCom2.PerformLayout()
        Me.fraCom.ResumeLayout(False)
        Me.fraCuentaX.ResumeLayout(False)
        Me.fraCuentaX.PerformLayout()
        Me.cmsConCatCtaVta.ResumeLayout(False)
        Me.fraCtaContab.ResumeLayout(False)
        Me.fraCta2.ResumeLayout(False)
        Me.fraCta2.PerformLayout()
        Me.fraCta.ResumeLayout(False)
        Me.fraCuenta.ResumeLayout(False)
        Me.fraCuenta.PerformLayout()
        Me.cmsConCatCta.ResumeLayout(False)
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fraForCve.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.cmsTablaIesp.ResumeLayout(False)
        CType(Me.picIns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.fraSel.ResumeLayout(False)
        CType(Me.grdSel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmnuConCatSat.ResumeLayout(False)
        CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
