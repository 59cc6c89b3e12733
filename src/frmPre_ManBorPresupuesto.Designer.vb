Option Strict Off
Option Explicit On

Imports System.Data.SqlClient

Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Partial Public Class frmPre_ManBorPresupuesto
	Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPre_ManBorPresupuesto))
    Me.tbaPrincipal = New System.Windows.Forms.ToolBar
    Me.ToolBarButton8 = New System.Windows.Forms.ToolBarButton
    Me.ToolBarButton9 = New System.Windows.Forms.ToolBarButton
    Me.Borrar = New System.Windows.Forms.ToolBarButton
    Me.ToolBarButton1 = New System.Windows.Forms.ToolBarButton
    Me.Imprimir = New System.Windows.Forms.ToolBarButton
    Me.ToolBarButton2 = New System.Windows.Forms.ToolBarButton
    Me.Calcular = New System.Windows.Forms.ToolBarButton
    Me.ToolBarButton3 = New System.Windows.Forms.ToolBarButton
    Me.BorrarTodos = New System.Windows.Forms.ToolBarButton
    Me.imlToolBar = New System.Windows.Forms.ImageList(Me.components)
    Me.ErrorProv = New System.Windows.Forms.ErrorProvider(Me.components)
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.lblPrv = New System.Windows.Forms.Label
    Me.chkIva = New System.Windows.Forms.CheckBox
    Me.radD = New System.Windows.Forms.RadioButton
    Me.radP = New System.Windows.Forms.RadioButton
    Me.lblIva = New System.Windows.Forms.Label
    Me.lblPorIva = New System.Windows.Forms.Label
    Me.lblDom = New System.Windows.Forms.Label
    Me.lblCiu = New System.Windows.Forms.Label
    Me.grdCdx = New System.Windows.Forms.DataGrid
    Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTextBoxColumn8 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn9 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn10 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn11 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn12 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn13 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn14 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn15 = New DataGridTextBoxColumnNoActiveCell
    Me.lblReg = New System.Windows.Forms.Label
    Me.Label5 = New System.Windows.Forms.Label
    Me.lblNomMes = New System.Windows.Forms.Label
    Me.txtFac = New System.Windows.Forms.Label
    Me.txtPrv = New System.Windows.Forms.Label
    Me.txtTabIva = New System.Windows.Forms.Label
    Me.txtTca = New System.Windows.Forms.Label
    Me.cmbTip = New System.Windows.Forms.Label
    Me.dtpFec = New System.Windows.Forms.Label
    Me.txtIva = New System.Windows.Forms.Label
    Me.txtNombre = New System.Windows.Forms.TextBox
    Me.Label13 = New System.Windows.Forms.Label
    Me.cmbTipo = New System.Windows.Forms.ComboBox
    Me.dtpFechaIni = New System.Windows.Forms.DateTimePicker
    Me.dtpFechaFin = New System.Windows.Forms.DateTimePicker
    Me.Label21 = New System.Windows.Forms.Label
    Me.txtFactura = New System.Windows.Forms.TextBox
    Me.chkR = New System.Windows.Forms.CheckBox
    Me.Label1 = New System.Windows.Forms.Label
    Me.chkFac = New System.Windows.Forms.CheckBox
    Me.Label3 = New System.Windows.Forms.Label
    Me.PBar1 = New System.Windows.Forms.ProgressBar
    Me.lblDoc = New System.Windows.Forms.Label
    Me.cmnuAlm = New System.Windows.Forms.ContextMenu
    Me.mnuConAlm = New System.Windows.Forms.MenuItem
    Me.mnuAltAlm = New System.Windows.Forms.MenuItem
    Me.cmnuIva = New System.Windows.Forms.ContextMenu
    Me.mnuConIva = New System.Windows.Forms.MenuItem
    Me.mnuAltIva = New System.Windows.Forms.MenuItem
    Me.cmnuCom = New System.Windows.Forms.ContextMenu
    Me.mnuConCom = New System.Windows.Forms.MenuItem
    Me.cmnuPrv = New System.Windows.Forms.ContextMenu
    Me.mncPrv = New System.Windows.Forms.MenuItem
    Me.mnuAltPrv = New System.Windows.Forms.MenuItem
    Me.cmnuIns = New System.Windows.Forms.ContextMenu
    Me.mnuConIns = New System.Windows.Forms.MenuItem
    Me.GroupBox1 = New System.Windows.Forms.GroupBox
    Me.PictureBox1 = New System.Windows.Forms.PictureBox
    Me.lblImporteTexto = New System.Windows.Forms.Label
    Me.Label8 = New System.Windows.Forms.Label
    Me.Label15 = New System.Windows.Forms.Label
    Me.Label7 = New System.Windows.Forms.Label
    Me.fraMon = New System.Windows.Forms.GroupBox
    Me.Label6 = New System.Windows.Forms.Label
    Me.Label16 = New System.Windows.Forms.Label
    Me.Label4 = New System.Windows.Forms.Label
    Me.Label18 = New System.Windows.Forms.Label
    Me.GroupBox4 = New System.Windows.Forms.GroupBox
    Me.lblTot = New System.Windows.Forms.Label
    Me.Label20 = New System.Windows.Forms.Label
    Me.Label19 = New System.Windows.Forms.Label
    Me.Label11 = New System.Windows.Forms.Label
    Me.lblSub = New System.Windows.Forms.Label
    Me.lblMon = New System.Windows.Forms.Label
    Me.PicLogo = New System.Windows.Forms.PictureBox
    Me.GroupBox2 = New System.Windows.Forms.GroupBox
    Me.GroupBox9 = New System.Windows.Forms.GroupBox
    Me.GroupBox8 = New System.Windows.Forms.GroupBox
    Me.GroupBox7 = New System.Windows.Forms.GroupBox
    Me.Label14 = New System.Windows.Forms.Label
    Me.Label17 = New System.Windows.Forms.Label
    Me.fraTipo = New System.Windows.Forms.GroupBox
    Me.GroupBox5 = New System.Windows.Forms.GroupBox
    Me.Label9 = New System.Windows.Forms.Label
    Me.grdDoc = New System.Windows.Forms.DataGrid
    Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
    Me.DataGridTextBoxColumn1 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn2 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn3 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn4 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn5 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn6 = New DataGridTextBoxColumnNoActiveCell
    Me.DataGridTextBoxColumn7 = New DataGridTextBoxColumnNoActiveCell
    Me.GroupBox3 = New System.Windows.Forms.GroupBox
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox1.SuspendLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.fraMon.SuspendLayout()
    Me.GroupBox4.SuspendLayout()
    CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox9.SuspendLayout()
    Me.GroupBox8.SuspendLayout()
    Me.GroupBox7.SuspendLayout()
    Me.fraTipo.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    CType(Me.grdDoc, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tbaPrincipal
    '
    Me.tbaPrincipal.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.ToolBarButton8, Me.ToolBarButton9, Me.Borrar, Me.ToolBarButton1, Me.Imprimir, Me.ToolBarButton2, Me.Calcular, Me.ToolBarButton3, Me.BorrarTodos})
    Me.tbaPrincipal.DropDownArrows = True
    Me.tbaPrincipal.ImageList = Me.imlToolBar
    Me.tbaPrincipal.Location = New System.Drawing.Point(0, 0)
    Me.tbaPrincipal.Name = "tbaPrincipal"
    Me.tbaPrincipal.ShowToolTips = True
    Me.tbaPrincipal.Size = New System.Drawing.Size(822, 28)
    Me.tbaPrincipal.TabIndex = 31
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
    'Borrar
    '
    Me.Borrar.ImageIndex = 16
    Me.Borrar.Name = "Borrar"
    Me.Borrar.ToolTipText = "Borrar presupuesto"
    '
    'ToolBarButton1
    '
    Me.ToolBarButton1.Name = "ToolBarButton1"
    Me.ToolBarButton1.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'Imprimir
    '
    Me.Imprimir.ImageIndex = 13
    Me.Imprimir.Name = "Imprimir"
    Me.Imprimir.ToolTipText = "Imprimir presupuesto seleccionado"
    '
    'ToolBarButton2
    '
    Me.ToolBarButton2.Name = "ToolBarButton2"
    Me.ToolBarButton2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'Calcular
    '
    Me.Calcular.ImageIndex = 18
    Me.Calcular.Name = "Calcular"
    Me.Calcular.ToolTipText = "Calcular"
    '
    'ToolBarButton3
    '
    Me.ToolBarButton3.Name = "ToolBarButton3"
    Me.ToolBarButton3.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
    '
    'BorrarTodos
    '
    Me.BorrarTodos.ImageIndex = 17
    Me.BorrarTodos.Name = "BorrarTodos"
    Me.BorrarTodos.ToolTipText = "Borrar todos los presupuestos surtidos"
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
    '
    'ErrorProv
    '
    Me.ErrorProv.ContainerControl = Me
    '
    'lblPrv
    '
    Me.lblPrv.Location = New System.Drawing.Point(128, 50)
    Me.lblPrv.Name = "lblPrv"
    Me.lblPrv.Size = New System.Drawing.Size(320, 20)
    Me.lblPrv.TabIndex = 19
    Me.lblPrv.Text = "COMERCIAL EJEMPLO"
    Me.lblPrv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.lblPrv, "Nombre del proveedor")
    '
    'chkIva
    '
    Me.chkIva.Location = New System.Drawing.Point(560, 80)
    Me.chkIva.Name = "chkIva"
    Me.chkIva.Size = New System.Drawing.Size(16, 16)
    Me.chkIva.TabIndex = 40
    Me.chkIva.TabStop = False
    Me.ToolTip1.SetToolTip(Me.chkIva, "Calcular el iva de acuerdo a la tabla asignada al insumo")
    '
    'radD
    '
    Me.radD.Location = New System.Drawing.Point(8, 28)
    Me.radD.Name = "radD"
    Me.radD.Size = New System.Drawing.Size(32, 16)
    Me.radD.TabIndex = 1
    Me.radD.Text = "D"
    Me.ToolTip1.SetToolTip(Me.radD, "Dólares")
    '
    'radP
    '
    Me.radP.Checked = True
    Me.radP.Location = New System.Drawing.Point(8, 11)
    Me.radP.Name = "radP"
    Me.radP.Size = New System.Drawing.Size(32, 16)
    Me.radP.TabIndex = 0
    Me.radP.TabStop = True
    Me.radP.Text = "P"
    Me.ToolTip1.SetToolTip(Me.radP, "Pesos")
    '
    'lblIva
    '
    Me.lblIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblIva.Location = New System.Drawing.Point(600, 80)
    Me.lblIva.Name = "lblIva"
    Me.lblIva.Size = New System.Drawing.Size(48, 20)
    Me.lblIva.TabIndex = 41
    Me.lblIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.lblIva, "Porcentaje de iva")
    '
    'lblPorIva
    '
    Me.lblPorIva.Location = New System.Drawing.Point(32, 36)
    Me.lblPorIva.Name = "lblPorIva"
    Me.lblPorIva.Size = New System.Drawing.Size(48, 20)
    Me.lblPorIva.TabIndex = 38
    Me.lblPorIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.lblPorIva, "Porcentaje de iva")
    '
    'lblDom
    '
    Me.lblDom.Location = New System.Drawing.Point(128, 66)
    Me.lblDom.Name = "lblDom"
    Me.lblDom.Size = New System.Drawing.Size(320, 20)
    Me.lblDom.TabIndex = 61
    Me.lblDom.Text = "DIRECCION"
    Me.lblDom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.lblDom, "Domicilio")
    '
    'lblCiu
    '
    Me.lblCiu.Location = New System.Drawing.Point(128, 82)
    Me.lblCiu.Name = "lblCiu"
    Me.lblCiu.Size = New System.Drawing.Size(320, 20)
    Me.lblCiu.TabIndex = 62
    Me.lblCiu.Text = "MEXICALI"
    Me.lblCiu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.lblCiu, "Ciudad")
    '
    'grdCdx
    '
    Me.grdCdx.CaptionForeColor = System.Drawing.Color.White
    Me.grdCdx.CaptionText = "Insumos"
    Me.grdCdx.DataMember = ""
    Me.grdCdx.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.grdCdx.Location = New System.Drawing.Point(8, 120)
    Me.grdCdx.Name = "grdCdx"
    Me.grdCdx.ReadOnly = True
    Me.grdCdx.Size = New System.Drawing.Size(792, 224)
    Me.grdCdx.TabIndex = 0
    Me.grdCdx.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle1})
    Me.ToolTip1.SetToolTip(Me.grdCdx, "Clic o doble clic en registro para modificar")
    '
    'DataGridTableStyle1
    '
    Me.DataGridTableStyle1.DataGrid = Me.grdCdx
    Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn8, Me.DataGridTextBoxColumn9, Me.DataGridTextBoxColumn10, Me.DataGridTextBoxColumn11, Me.DataGridTextBoxColumn12, Me.DataGridTextBoxColumn13, Me.DataGridTextBoxColumn14, Me.DataGridTextBoxColumn15})
    Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle1.MappingName = "tblCdxIns"
    Me.DataGridTableStyle1.ReadOnly = True
    '
    'DataGridTextBoxColumn8
    '
    Me.DataGridTextBoxColumn8.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.DataGridTextBoxColumn8.Format = ""
    Me.DataGridTextBoxColumn8.FormatInfo = Nothing
    Me.DataGridTextBoxColumn8.HeaderText = "Insumo"
    Me.DataGridTextBoxColumn8.MappingName = "aIns"
    Me.DataGridTextBoxColumn8.NullText = ""
    Me.DataGridTextBoxColumn8.ReadOnly = True
    Me.DataGridTextBoxColumn8.Width = 50
    '
    'DataGridTextBoxColumn9
    '
    Me.DataGridTextBoxColumn9.Format = ""
    Me.DataGridTextBoxColumn9.FormatInfo = Nothing
    Me.DataGridTextBoxColumn9.HeaderText = "         Descripción del insumo"
    Me.DataGridTextBoxColumn9.MappingName = "aDes"
    Me.DataGridTextBoxColumn9.NullText = ""
    Me.DataGridTextBoxColumn9.ReadOnly = True
    Me.DataGridTextBoxColumn9.Width = 198
    '
    'DataGridTextBoxColumn10
    '
    Me.DataGridTextBoxColumn10.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn10.Format = "##0.0000"
    Me.DataGridTextBoxColumn10.FormatInfo = Nothing
    Me.DataGridTextBoxColumn10.HeaderText = "Cantidad  ."
    Me.DataGridTextBoxColumn10.MappingName = "aCan"
    Me.DataGridTextBoxColumn10.NullText = ""
    Me.DataGridTextBoxColumn10.ReadOnly = True
    Me.DataGridTextBoxColumn10.Width = 95
    '
    'DataGridTextBoxColumn11
    '
    Me.DataGridTextBoxColumn11.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn11.Format = "##0.0000"
    Me.DataGridTextBoxColumn11.FormatInfo = Nothing
    Me.DataGridTextBoxColumn11.HeaderText = "Surtido  ."
    Me.DataGridTextBoxColumn11.MappingName = "aSur"
    Me.DataGridTextBoxColumn11.NullText = ""
    Me.DataGridTextBoxColumn11.ReadOnly = True
    Me.DataGridTextBoxColumn11.Width = 95
    '
    'DataGridTextBoxColumn12
    '
    Me.DataGridTextBoxColumn12.Format = ""
    Me.DataGridTextBoxColumn12.FormatInfo = Nothing
    Me.DataGridTextBoxColumn12.HeaderText = " Unidad"
    Me.DataGridTextBoxColumn12.MappingName = "aUco"
    Me.DataGridTextBoxColumn12.NullText = ""
    Me.DataGridTextBoxColumn12.ReadOnly = True
    Me.DataGridTextBoxColumn12.Width = 64
    '
    'DataGridTextBoxColumn13
    '
    Me.DataGridTextBoxColumn13.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn13.Format = "#,##0.0000"
    Me.DataGridTextBoxColumn13.FormatInfo = Nothing
    Me.DataGridTextBoxColumn13.HeaderText = "Unitario  ."
    Me.DataGridTextBoxColumn13.MappingName = "aUni"
    Me.DataGridTextBoxColumn13.NullText = ""
    Me.DataGridTextBoxColumn13.ReadOnly = True
    Me.DataGridTextBoxColumn13.Width = 105
    '
    'DataGridTextBoxColumn14
    '
    Me.DataGridTextBoxColumn14.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn14.Format = "#,##0.0000"
    Me.DataGridTextBoxColumn14.FormatInfo = Nothing
    Me.DataGridTextBoxColumn14.HeaderText = "Extensión  ."
    Me.DataGridTextBoxColumn14.MappingName = "aExt"
    Me.DataGridTextBoxColumn14.NullText = ""
    Me.DataGridTextBoxColumn14.ReadOnly = True
    Me.DataGridTextBoxColumn14.Width = 105
    '
    'DataGridTextBoxColumn15
    '
    Me.DataGridTextBoxColumn15.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.DataGridTextBoxColumn15.Format = ""
    Me.DataGridTextBoxColumn15.FormatInfo = Nothing
    Me.DataGridTextBoxColumn15.HeaderText = "I"
    Me.DataGridTextBoxColumn15.MappingName = "aTiv"
    Me.DataGridTextBoxColumn15.NullText = ""
    Me.DataGridTextBoxColumn15.ReadOnly = True
    Me.DataGridTextBoxColumn15.Width = 24
    '
    'lblReg
    '
    Me.lblReg.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblReg.Location = New System.Drawing.Point(51, 347)
    Me.lblReg.Name = "lblReg"
    Me.lblReg.Size = New System.Drawing.Size(32, 16)
    Me.lblReg.TabIndex = 98
    Me.lblReg.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.lblReg, "Número de insumos en el presupuesto")
    '
    'Label5
    '
    Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label5.Location = New System.Drawing.Point(560, 64)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(16, 16)
    Me.Label5.TabIndex = 64
    Me.Label5.Text = "S"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label5, "Calcular el iva de acuerdo a la tabla asignada al insumo")
    '
    'lblNomMes
    '
    Me.lblNomMes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblNomMes.ForeColor = System.Drawing.Color.Red
    Me.lblNomMes.Location = New System.Drawing.Point(328, 363)
    Me.lblNomMes.Name = "lblNomMes"
    Me.lblNomMes.Size = New System.Drawing.Size(128, 24)
    Me.lblNomMes.TabIndex = 99
    Me.lblNomMes.Text = "Septiembre"
    Me.lblNomMes.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.lblNomMes, "Mes de operación")
    '
    'txtFac
    '
    Me.txtFac.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtFac.ForeColor = System.Drawing.Color.Blue
    Me.txtFac.Location = New System.Drawing.Point(444, 16)
    Me.txtFac.Name = "txtFac"
    Me.txtFac.Size = New System.Drawing.Size(120, 20)
    Me.txtFac.TabIndex = 66
    Me.txtFac.Text = "00000000"
    Me.txtFac.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.txtFac, "Factura")
    '
    'txtPrv
    '
    Me.txtPrv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtPrv.Location = New System.Drawing.Point(72, 48)
    Me.txtPrv.Name = "txtPrv"
    Me.txtPrv.Size = New System.Drawing.Size(40, 20)
    Me.txtPrv.TabIndex = 67
    Me.txtPrv.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.txtPrv, "Proveedor")
    '
    'txtTabIva
    '
    Me.txtTabIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtTabIva.Location = New System.Drawing.Point(584, 80)
    Me.txtTabIva.Name = "txtTabIva"
    Me.txtTabIva.Size = New System.Drawing.Size(16, 20)
    Me.txtTabIva.TabIndex = 68
    Me.txtTabIva.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.txtTabIva, "Tabla de iva")
    '
    'txtTca
    '
    Me.txtTca.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtTca.Location = New System.Drawing.Point(664, 80)
    Me.txtTca.Name = "txtTca"
    Me.txtTca.Size = New System.Drawing.Size(72, 20)
    Me.txtTca.TabIndex = 69
    Me.txtTca.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.txtTca, "Tipo de cambio")
    '
    'cmbTip
    '
    Me.cmbTip.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.cmbTip.Location = New System.Drawing.Point(736, 80)
    Me.cmbTip.Name = "cmbTip"
    Me.cmbTip.Size = New System.Drawing.Size(64, 20)
    Me.cmbTip.TabIndex = 70
    Me.cmbTip.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.ToolTip1.SetToolTip(Me.cmbTip, "Tipo de movimiento: Compra, Entrada.")
    '
    'dtpFec
    '
    Me.dtpFec.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.dtpFec.Location = New System.Drawing.Point(712, 16)
    Me.dtpFec.Name = "dtpFec"
    Me.dtpFec.Size = New System.Drawing.Size(88, 20)
    Me.dtpFec.TabIndex = 73
    Me.dtpFec.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    Me.ToolTip1.SetToolTip(Me.dtpFec, "Fecha de vigencia. ")
    '
    'txtIva
    '
    Me.txtIva.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtIva.Location = New System.Drawing.Point(104, 36)
    Me.txtIva.Name = "txtIva"
    Me.txtIva.Size = New System.Drawing.Size(80, 20)
    Me.txtIva.TabIndex = 100
    Me.txtIva.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.ToolTip1.SetToolTip(Me.txtIva, "Iva")
    '
    'txtNombre
    '
    Me.txtNombre.Location = New System.Drawing.Point(8, 24)
    Me.txtNombre.MaxLength = 60
    Me.txtNombre.Name = "txtNombre"
    Me.txtNombre.Size = New System.Drawing.Size(128, 20)
    Me.txtNombre.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtNombre, "Nombre")
    '
    'Label13
    '
    Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label13.Location = New System.Drawing.Point(8, 8)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(72, 16)
    Me.Label13.TabIndex = 72
    Me.Label13.Text = "Tipo"
    Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label13, "Tipo: Compras / Entradas")
    '
    'cmbTipo
    '
    Me.cmbTipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbTipo.Items.AddRange(New Object() {"Facturas", "Ventas", "Todo"})
    Me.cmbTipo.Location = New System.Drawing.Point(8, 24)
    Me.cmbTipo.Name = "cmbTipo"
    Me.cmbTipo.Size = New System.Drawing.Size(72, 21)
    Me.cmbTipo.TabIndex = 2
    Me.ToolTip1.SetToolTip(Me.cmbTipo, "Tipo: Compras / Entradas")
    '
    'dtpFechaIni
    '
    Me.dtpFechaIni.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpFechaIni.Location = New System.Drawing.Point(8, 24)
    Me.dtpFechaIni.Name = "dtpFechaIni"
    Me.dtpFechaIni.Size = New System.Drawing.Size(88, 20)
    Me.dtpFechaIni.TabIndex = 67
    Me.ToolTip1.SetToolTip(Me.dtpFechaIni, "Fecha inicial")
    Me.dtpFechaIni.Value = New Date(2000, 1, 1, 10, 39, 0, 0)
    '
    'dtpFechaFin
    '
    Me.dtpFechaFin.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.dtpFechaFin.Location = New System.Drawing.Point(96, 24)
    Me.dtpFechaFin.Name = "dtpFechaFin"
    Me.dtpFechaFin.Size = New System.Drawing.Size(88, 20)
    Me.dtpFechaFin.TabIndex = 68
    Me.ToolTip1.SetToolTip(Me.dtpFechaFin, "Fecha final")
    Me.dtpFechaFin.Value = New Date(2099, 12, 31, 17, 8, 0, 0)
    '
    'Label21
    '
    Me.Label21.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label21.Location = New System.Drawing.Point(8, 8)
    Me.Label21.Name = "Label21"
    Me.Label21.Size = New System.Drawing.Size(88, 16)
    Me.Label21.TabIndex = 2
    Me.Label21.Text = "Presupuesto"
    Me.Label21.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label21, "Búsqueda por número de presupuesto")
    '
    'txtFactura
    '
    Me.txtFactura.Location = New System.Drawing.Point(8, 24)
    Me.txtFactura.MaxLength = 60
    Me.txtFactura.Name = "txtFactura"
    Me.txtFactura.Size = New System.Drawing.Size(88, 20)
    Me.txtFactura.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.txtFactura, "Número de presupuesto")
    '
    'chkR
    '
    Me.chkR.Location = New System.Drawing.Point(9, 24)
    Me.chkR.Name = "chkR"
    Me.chkR.Size = New System.Drawing.Size(16, 16)
    Me.chkR.TabIndex = 0
    Me.ToolTip1.SetToolTip(Me.chkR, "Imprimir solo insumos pendientes de surtir")
    '
    'Label1
    '
    Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label1.Location = New System.Drawing.Point(8, 8)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(16, 16)
    Me.Label1.TabIndex = 101
    Me.Label1.Text = "R"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label1, "Imprimir solo insumos pendientes de surtir")
    '
    'chkFac
    '
    Me.chkFac.Location = New System.Drawing.Point(26, 24)
    Me.chkFac.Name = "chkFac"
    Me.chkFac.Size = New System.Drawing.Size(16, 16)
    Me.chkFac.TabIndex = 102
    Me.ToolTip1.SetToolTip(Me.chkFac, "Solo Presupuestos a Facturar")
    '
    'Label3
    '
    Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label3.ForeColor = System.Drawing.Color.Red
    Me.Label3.Location = New System.Drawing.Point(24, 8)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(16, 16)
    Me.Label3.TabIndex = 103
    Me.Label3.Text = "F"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.Label3, "Solo Presupuestos a Facturar")
    '
    'PBar1
    '
    Me.PBar1.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.PBar1.Location = New System.Drawing.Point(0, 652)
    Me.PBar1.Name = "PBar1"
    Me.PBar1.Size = New System.Drawing.Size(822, 16)
    Me.PBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
    Me.PBar1.TabIndex = 102
    Me.ToolTip1.SetToolTip(Me.PBar1, "Avance")
    Me.PBar1.Visible = False
    '
    'lblDoc
    '
    Me.lblDoc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblDoc.Location = New System.Drawing.Point(11, 347)
    Me.lblDoc.Name = "lblDoc"
    Me.lblDoc.Size = New System.Drawing.Size(32, 16)
    Me.lblDoc.TabIndex = 101
    Me.lblDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
    Me.ToolTip1.SetToolTip(Me.lblDoc, "Número de presupuestos")
    '
    'cmnuAlm
    '
    Me.cmnuAlm.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConAlm, Me.mnuAltAlm})
    '
    'mnuConAlm
    '
    Me.mnuConAlm.Index = 0
    Me.mnuConAlm.Text = "&Consultar almacenes"
    '
    'mnuAltAlm
    '
    Me.mnuAltAlm.Index = 1
    Me.mnuAltAlm.Text = "&Alta de almacenes"
    '
    'cmnuIva
    '
    Me.cmnuIva.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIva, Me.mnuAltIva})
    '
    'mnuConIva
    '
    Me.mnuConIva.Index = 0
    Me.mnuConIva.Text = "&Consultar tablas de iva"
    '
    'mnuAltIva
    '
    Me.mnuAltIva.Index = 1
    Me.mnuAltIva.Text = "&Alta de tablas de iva"
    '
    'cmnuCom
    '
    Me.cmnuCom.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConCom})
    '
    'mnuConCom
    '
    Me.mnuConCom.Index = 0
    Me.mnuConCom.Text = "Consultar facturas de compra"
    '
    'cmnuPrv
    '
    Me.cmnuPrv.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mncPrv, Me.mnuAltPrv})
    '
    'mncPrv
    '
    Me.mncPrv.Index = 0
    Me.mncPrv.Text = "Consultar proveedores"
    '
    'mnuAltPrv
    '
    Me.mnuAltPrv.Index = 1
    Me.mnuAltPrv.Text = "&Alta de proveedores"
    '
    'cmnuIns
    '
    Me.cmnuIns.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuConIns})
    '
    'mnuConIns
    '
    Me.mnuConIns.Index = 0
    Me.mnuConIns.Text = "&Consultar insumos"
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.PictureBox1)
    Me.GroupBox1.Controls.Add(Me.lblDoc)
    Me.GroupBox1.Controls.Add(Me.lblImporteTexto)
    Me.GroupBox1.Controls.Add(Me.dtpFec)
    Me.GroupBox1.Controls.Add(Me.cmbTip)
    Me.GroupBox1.Controls.Add(Me.txtTca)
    Me.GroupBox1.Controls.Add(Me.txtTabIva)
    Me.GroupBox1.Controls.Add(Me.txtPrv)
    Me.GroupBox1.Controls.Add(Me.txtFac)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.Label8)
    Me.GroupBox1.Controls.Add(Me.lblIva)
    Me.GroupBox1.Controls.Add(Me.Label15)
    Me.GroupBox1.Controls.Add(Me.chkIva)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.fraMon)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Controls.Add(Me.Label16)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.lblPrv)
    Me.GroupBox1.Controls.Add(Me.lblDom)
    Me.GroupBox1.Controls.Add(Me.lblCiu)
    Me.GroupBox1.Controls.Add(Me.Label18)
    Me.GroupBox1.Controls.Add(Me.grdCdx)
    Me.GroupBox1.Controls.Add(Me.GroupBox4)
    Me.GroupBox1.Controls.Add(Me.lblReg)
    Me.GroupBox1.Controls.Add(Me.lblNomMes)
    Me.GroupBox1.Controls.Add(Me.PicLogo)
    Me.GroupBox1.Location = New System.Drawing.Point(8, 200)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(808, 446)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    '
    'PictureBox1
    '
    Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
    Me.PictureBox1.Location = New System.Drawing.Point(200, 11)
    Me.PictureBox1.Name = "PictureBox1"
    Me.PictureBox1.Size = New System.Drawing.Size(248, 25)
    Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
    Me.PictureBox1.TabIndex = 107
    Me.PictureBox1.TabStop = False
    '
    'lblImporteTexto
    '
    Me.lblImporteTexto.Location = New System.Drawing.Point(120, 411)
    Me.lblImporteTexto.Name = "lblImporteTexto"
    Me.lblImporteTexto.Size = New System.Drawing.Size(448, 24)
    Me.lblImporteTexto.TabIndex = 100
    Me.lblImporteTexto.Text = "CIEN PESOS 00/100"
    '
    'Label8
    '
    Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label8.Location = New System.Drawing.Point(584, 64)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(80, 16)
    Me.Label8.TabIndex = 7
    Me.Label8.Text = "Tabla de iva"
    '
    'Label15
    '
    Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label15.Location = New System.Drawing.Point(648, 80)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(16, 20)
    Me.Label15.TabIndex = 42
    Me.Label15.Text = "%"
    Me.Label15.TextAlign = System.Drawing.ContentAlignment.BottomLeft
    '
    'Label7
    '
    Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label7.Location = New System.Drawing.Point(664, 64)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(72, 16)
    Me.Label7.TabIndex = 6
    Me.Label7.Text = "Tipo cambio"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'fraMon
    '
    Me.fraMon.Controls.Add(Me.radD)
    Me.fraMon.Controls.Add(Me.radP)
    Me.fraMon.Location = New System.Drawing.Point(480, 56)
    Me.fraMon.Name = "fraMon"
    Me.fraMon.Size = New System.Drawing.Size(48, 48)
    Me.fraMon.TabIndex = 5
    Me.fraMon.TabStop = False
    '
    'Label6
    '
    Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label6.Location = New System.Drawing.Point(736, 64)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(64, 16)
    Me.Label6.TabIndex = 2
    Me.Label6.Text = "Tipo"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Label16
    '
    Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label16.Location = New System.Drawing.Point(672, 16)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(40, 20)
    Me.Label16.TabIndex = 18
    Me.Label16.Text = "Fecha"
    Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label4.Location = New System.Drawing.Point(8, 48)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(64, 20)
    Me.Label4.TabIndex = 3
    Me.Label4.Text = "Cliente"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label18
    '
    Me.Label18.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label18.Location = New System.Drawing.Point(120, 48)
    Me.Label18.Name = "Label18"
    Me.Label18.Size = New System.Drawing.Size(336, 56)
    Me.Label18.TabIndex = 63
    '
    'GroupBox4
    '
    Me.GroupBox4.Controls.Add(Me.lblTot)
    Me.GroupBox4.Controls.Add(Me.Label20)
    Me.GroupBox4.Controls.Add(Me.Label19)
    Me.GroupBox4.Controls.Add(Me.Label11)
    Me.GroupBox4.Controls.Add(Me.lblSub)
    Me.GroupBox4.Controls.Add(Me.lblPorIva)
    Me.GroupBox4.Controls.Add(Me.lblMon)
    Me.GroupBox4.Controls.Add(Me.txtIva)
    Me.GroupBox4.Location = New System.Drawing.Point(576, 347)
    Me.GroupBox4.Name = "GroupBox4"
    Me.GroupBox4.Size = New System.Drawing.Size(216, 88)
    Me.GroupBox4.TabIndex = 2
    Me.GroupBox4.TabStop = False
    '
    'lblTot
    '
    Me.lblTot.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblTot.Location = New System.Drawing.Point(104, 56)
    Me.lblTot.Name = "lblTot"
    Me.lblTot.Size = New System.Drawing.Size(80, 20)
    Me.lblTot.TabIndex = 38
    Me.lblTot.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'Label20
    '
    Me.Label20.Location = New System.Drawing.Point(8, 60)
    Me.Label20.Name = "Label20"
    Me.Label20.Size = New System.Drawing.Size(32, 16)
    Me.Label20.TabIndex = 7
    Me.Label20.Text = "Total"
    '
    'Label19
    '
    Me.Label19.Location = New System.Drawing.Point(8, 40)
    Me.Label19.Name = "Label19"
    Me.Label19.Size = New System.Drawing.Size(24, 16)
    Me.Label19.TabIndex = 6
    Me.Label19.Text = "Iva"
    '
    'Label11
    '
    Me.Label11.Location = New System.Drawing.Point(8, 20)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(48, 16)
    Me.Label11.TabIndex = 5
    Me.Label11.Text = "Subtotal"
    '
    'lblSub
    '
    Me.lblSub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblSub.Location = New System.Drawing.Point(104, 16)
    Me.lblSub.Name = "lblSub"
    Me.lblSub.Size = New System.Drawing.Size(80, 20)
    Me.lblSub.TabIndex = 36
    Me.lblSub.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'lblMon
    '
    Me.lblMon.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblMon.Location = New System.Drawing.Point(40, 60)
    Me.lblMon.Name = "lblMon"
    Me.lblMon.Size = New System.Drawing.Size(48, 16)
    Me.lblMon.TabIndex = 36
    Me.lblMon.Text = "Pesos"
    '
    'PicLogo
    '
    Me.PicLogo.Location = New System.Drawing.Point(8, 403)
    Me.PicLogo.Name = "PicLogo"
    Me.PicLogo.Size = New System.Drawing.Size(96, 32)
    Me.PicLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
    Me.PicLogo.TabIndex = 33
    Me.PicLogo.TabStop = False
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.GroupBox9)
    Me.GroupBox2.Controls.Add(Me.GroupBox8)
    Me.GroupBox2.Controls.Add(Me.GroupBox7)
    Me.GroupBox2.Controls.Add(Me.fraTipo)
    Me.GroupBox2.Controls.Add(Me.GroupBox5)
    Me.GroupBox2.Controls.Add(Me.grdDoc)
    Me.GroupBox2.Location = New System.Drawing.Point(8, 32)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(808, 160)
    Me.GroupBox2.TabIndex = 100
    Me.GroupBox2.TabStop = False
    '
    'GroupBox9
    '
    Me.GroupBox9.Controls.Add(Me.chkFac)
    Me.GroupBox9.Controls.Add(Me.Label3)
    Me.GroupBox9.Controls.Add(Me.chkR)
    Me.GroupBox9.Controls.Add(Me.Label1)
    Me.GroupBox9.Location = New System.Drawing.Point(752, 8)
    Me.GroupBox9.Name = "GroupBox9"
    Me.GroupBox9.Size = New System.Drawing.Size(48, 48)
    Me.GroupBox9.TabIndex = 75
    Me.GroupBox9.TabStop = False
    '
    'GroupBox8
    '
    Me.GroupBox8.Controls.Add(Me.Label21)
    Me.GroupBox8.Controls.Add(Me.txtFactura)
    Me.GroupBox8.Location = New System.Drawing.Point(608, 56)
    Me.GroupBox8.Name = "GroupBox8"
    Me.GroupBox8.Size = New System.Drawing.Size(104, 48)
    Me.GroupBox8.TabIndex = 74
    Me.GroupBox8.TabStop = False
    '
    'GroupBox7
    '
    Me.GroupBox7.Controls.Add(Me.Label14)
    Me.GroupBox7.Controls.Add(Me.dtpFechaIni)
    Me.GroupBox7.Controls.Add(Me.dtpFechaFin)
    Me.GroupBox7.Controls.Add(Me.Label17)
    Me.GroupBox7.Location = New System.Drawing.Point(608, 104)
    Me.GroupBox7.Name = "GroupBox7"
    Me.GroupBox7.Size = New System.Drawing.Size(192, 48)
    Me.GroupBox7.TabIndex = 72
    Me.GroupBox7.TabStop = False
    '
    'Label14
    '
    Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label14.Location = New System.Drawing.Point(8, 8)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(88, 16)
    Me.Label14.TabIndex = 69
    Me.Label14.Text = "De fecha"
    Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label17
    '
    Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label17.Location = New System.Drawing.Point(96, 8)
    Me.Label17.Name = "Label17"
    Me.Label17.Size = New System.Drawing.Size(88, 16)
    Me.Label17.TabIndex = 70
    Me.Label17.Text = "A fecha"
    Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'fraTipo
    '
    Me.fraTipo.Controls.Add(Me.Label13)
    Me.fraTipo.Controls.Add(Me.cmbTipo)
    Me.fraTipo.Location = New System.Drawing.Point(712, 56)
    Me.fraTipo.Name = "fraTipo"
    Me.fraTipo.Size = New System.Drawing.Size(88, 48)
    Me.fraTipo.TabIndex = 2
    Me.fraTipo.TabStop = False
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.Label9)
    Me.GroupBox5.Controls.Add(Me.txtNombre)
    Me.GroupBox5.Location = New System.Drawing.Point(608, 8)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(144, 48)
    Me.GroupBox5.TabIndex = 1
    Me.GroupBox5.TabStop = False
    '
    'Label9
    '
    Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.Label9.Location = New System.Drawing.Point(8, 8)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(128, 16)
    Me.Label9.TabIndex = 2
    Me.Label9.Text = "Búsqueda por nombre"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'grdDoc
    '
    Me.grdDoc.CaptionForeColor = System.Drawing.Color.White
    Me.grdDoc.CaptionText = "Presupuestos"
    Me.grdDoc.DataMember = ""
    Me.grdDoc.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.grdDoc.Location = New System.Drawing.Point(8, 8)
    Me.grdDoc.Name = "grdDoc"
    Me.grdDoc.ReadOnly = True
    Me.grdDoc.Size = New System.Drawing.Size(600, 144)
    Me.grdDoc.TabIndex = 0
    Me.grdDoc.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2})
    '
    'DataGridTableStyle2
    '
    Me.DataGridTableStyle2.DataGrid = Me.grdDoc
    Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn1, Me.DataGridTextBoxColumn2, Me.DataGridTextBoxColumn3, Me.DataGridTextBoxColumn4, Me.DataGridTextBoxColumn5, Me.DataGridTextBoxColumn6, Me.DataGridTextBoxColumn7})
    Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
    Me.DataGridTableStyle2.MappingName = "tabDoc"
    Me.DataGridTableStyle2.ReadOnly = True
    '
    'DataGridTextBoxColumn1
    '
    Me.DataGridTextBoxColumn1.Format = ""
    Me.DataGridTextBoxColumn1.FormatInfo = Nothing
    Me.DataGridTextBoxColumn1.HeaderText = "     Fecha"
    Me.DataGridTextBoxColumn1.MappingName = "aFec"
    Me.DataGridTextBoxColumn1.NullText = ""
    Me.DataGridTextBoxColumn1.ReadOnly = True
    Me.DataGridTextBoxColumn1.Width = 70
    '
    'DataGridTextBoxColumn2
    '
    Me.DataGridTextBoxColumn2.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.DataGridTextBoxColumn2.Format = ""
    Me.DataGridTextBoxColumn2.FormatInfo = Nothing
    Me.DataGridTextBoxColumn2.HeaderText = "Presupuesto"
    Me.DataGridTextBoxColumn2.MappingName = "aFac"
    Me.DataGridTextBoxColumn2.NullText = ""
    Me.DataGridTextBoxColumn2.ReadOnly = True
    Me.DataGridTextBoxColumn2.Width = 70
    '
    'DataGridTextBoxColumn3
    '
    Me.DataGridTextBoxColumn3.Alignment = System.Windows.Forms.HorizontalAlignment.Center
    Me.DataGridTextBoxColumn3.Format = ""
    Me.DataGridTextBoxColumn3.FormatInfo = Nothing
    Me.DataGridTextBoxColumn3.HeaderText = "Clave"
    Me.DataGridTextBoxColumn3.MappingName = "aNum"
    Me.DataGridTextBoxColumn3.NullText = ""
    Me.DataGridTextBoxColumn3.ReadOnly = True
    Me.DataGridTextBoxColumn3.Width = 45
    '
    'DataGridTextBoxColumn4
    '
    Me.DataGridTextBoxColumn4.Format = ""
    Me.DataGridTextBoxColumn4.FormatInfo = Nothing
    Me.DataGridTextBoxColumn4.HeaderText = "               Nombre del cliente"
    Me.DataGridTextBoxColumn4.MappingName = "aNom"
    Me.DataGridTextBoxColumn4.NullText = ""
    Me.DataGridTextBoxColumn4.ReadOnly = True
    Me.DataGridTextBoxColumn4.Width = 250
    '
    'DataGridTextBoxColumn5
    '
    Me.DataGridTextBoxColumn5.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn5.Format = "#,##0.00"
    Me.DataGridTextBoxColumn5.FormatInfo = Nothing
    Me.DataGridTextBoxColumn5.HeaderText = "Subtotal  ."
    Me.DataGridTextBoxColumn5.MappingName = "aSub"
    Me.DataGridTextBoxColumn5.NullText = ""
    Me.DataGridTextBoxColumn5.ReadOnly = True
    Me.DataGridTextBoxColumn5.Width = 105
    '
    'DataGridTextBoxColumn6
    '
    Me.DataGridTextBoxColumn6.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn6.Format = "#,##0.00"
    Me.DataGridTextBoxColumn6.FormatInfo = Nothing
    Me.DataGridTextBoxColumn6.HeaderText = "Iva  ."
    Me.DataGridTextBoxColumn6.MappingName = "aIva"
    Me.DataGridTextBoxColumn6.NullText = ""
    Me.DataGridTextBoxColumn6.ReadOnly = True
    Me.DataGridTextBoxColumn6.Width = 105
    '
    'DataGridTextBoxColumn7
    '
    Me.DataGridTextBoxColumn7.Alignment = System.Windows.Forms.HorizontalAlignment.Right
    Me.DataGridTextBoxColumn7.Format = "#,##0.00"
    Me.DataGridTextBoxColumn7.FormatInfo = Nothing
    Me.DataGridTextBoxColumn7.HeaderText = "Total  ."
    Me.DataGridTextBoxColumn7.MappingName = "aTot"
    Me.DataGridTextBoxColumn7.NullText = ""
    Me.DataGridTextBoxColumn7.ReadOnly = True
    Me.DataGridTextBoxColumn7.Width = 105
    '
    'GroupBox3
    '
    Me.GroupBox3.Location = New System.Drawing.Point(8, 192)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(808, 8)
    Me.GroupBox3.TabIndex = 101
    Me.GroupBox3.TabStop = False
    '
    'frmPre_ManBorPresupuesto
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(822, 668)
    Me.Controls.Add(Me.PBar1)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.tbaPrincipal)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmPre_ManBorPresupuesto"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Sistema de Presupuestos - Borrar Presupuestos"
    CType(Me.ErrorProv, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.grdCdx, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox1.ResumeLayout(False)
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.fraMon.ResumeLayout(False)
    Me.GroupBox4.ResumeLayout(False)
    CType(Me.PicLogo, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox9.ResumeLayout(False)
    Me.GroupBox8.ResumeLayout(False)
    Me.GroupBox8.PerformLayout()
    Me.GroupBox7.ResumeLayout(False)
    Me.fraTipo.ResumeLayout(False)
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    CType(Me.grdDoc, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

#End Region

End Class
