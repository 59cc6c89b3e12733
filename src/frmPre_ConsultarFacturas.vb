' Lists invoices and sales notes for a date range and lets the user narrow the list by name,
' document type, client selection and group. From there it either returns the picked document key
' through modClave or prints one of several reports chosen by modRep. Load fills the type combo
' and resets the filters, which also bounds the date pickers by the earliest and latest document
' date; it then reads vwDoc into davCdx and binds it to grdCdx. After that, filtering happens in
' memory: the change handlers call Procesa_grid, which rebuilds davCdx.RowFilter through
' Ejecuta_Filtro. For printing, the toolbar handler sets strCdx or strCdxIns, reads it with
' Leer_Facturas or Leer_Cdx, hands the view to frmPre_ImpReportes through modDataView, and then
' puts the grid's earlier view back. The readers take their SQL text from fields, so each field
' must be set before its reader runs.
Option Strict Off
Option Explicit On 
Imports System.Data.SqlClient
Imports ControlTextBoxEntero
Imports System.Management
Imports System.IO

Public Class frmPre_ConsultarFacturas
    Private claExhibeLogo As claseExhibeLogo = New claseExhibeLogo

    ''' <summary>
    ''' The readers below open one of these connections with modstrcnnBDOpe and close and dispose it
    ''' when they finish. The connection string is assigned again before every Open, because the
    ''' previous call ended by disposing the connection.
    ''' </summary>
    Private cnnBDOpe As SqlConnection = New SqlConnection
    Private cnnBDOpeCdxIns As SqlConnection = New SqlConnection
    Private cnnBDOpeCdx As SqlConnection = New SqlConnection
    Private cnnBDOpeMov As SqlConnection = New SqlConnection
    Private cnnBDOpeGpo As SqlConnection = New SqlConnection
    Private cnnBDOpeSel As SqlConnection = New SqlConnection
    Private cnnBDOpeFec As SqlConnection = New SqlConnection
    Private cnnBDOpePrv As SqlConnection = New SqlConnection

    ''' <summary>
    ''' Command and text for the per-document SUM query that Carga_Subtotal runs once for each
    ''' listed row.
    ''' </summary>
    Private cmdSum As SqlCommand = New SqlCommand
    Private strSum As String
    ''' <summary>
    ''' Each group of dap/das/cmd/str/dav/dat fields belongs to one query. The reader methods
    ''' replace the DataSet, table and view on every run, so any reference taken before a reread
    ''' points at the old data.
    ''' </summary>
    Private dapTip As SqlDataAdapter = New SqlDataAdapter
    Private dasTip As DataSet = New DataSet
    Private cmdTip As SqlCommand = New SqlCommand
    Private strTip As String
    Private davTip As DataView = New DataView
    Private datTip As DataTable = New DataTable
    Private dapIns As SqlDataAdapter = New SqlDataAdapter
    Private dasIns As DataSet = New DataSet
    Private cmdIns As SqlCommand = New SqlCommand
    Private strIns As String
    Private davIns As DataView = New DataView
    Private datIns As DataTable = New DataTable
    Private dapPrv As SqlDataAdapter = New SqlDataAdapter
    Private dasPrv As DataSet = New DataSet
    Private cmdPrv As SqlCommand = New SqlCommand
    Private strPrv As String
    Private davPrv As DataView = New DataView
    Private datPrv As DataTable = New DataTable
    Private dapFec As SqlDataAdapter = New SqlDataAdapter
    Private dasFec As DataSet = New DataSet
    Private cmdFec As SqlCommand = New SqlCommand
    Private strFec As String
    Private davFec As DataView = New DataView
    Private datFec As DataTable = New DataTable
    ''' <summary>
    ''' davCdx is the view bound to grdCdx and the one Ejecuta_Filtro filters. datCdx is the table
    ''' under it after each read.
    ''' </summary>
    Private dapCdx As SqlDataAdapter = New SqlDataAdapter
    Private dasCdx As DataSet = New DataSet
    Private cmdCdx As SqlCommand = New SqlCommand
    Private strCdx As String
    Private davCdx As DataView = New DataView
    Private datCdx As DataTable = New DataTable
    Private darCdx As SqlDataReader
    ''' <summary>
    ''' Holds the grid's view while a detail report temporarily replaces davCdx with its own query.
    ''' It is put back once the report dialog closes.
    ''' </summary>
    Private davCdxA As DataView
    Private dapMov As SqlDataAdapter = New SqlDataAdapter
    Private dasMov As DataSet = New DataSet
    Private cmdMov As SqlCommand = New SqlCommand
    Private strMov As String
    Private davMov As DataView = New DataView
    Private datMov As DataTable = New DataTable
    Private darMov As SqlDataReader
    Private dapGpo As SqlDataAdapter = New SqlDataAdapter
    Private cmdGpo As SqlCommand = New SqlCommand
    Private darGpo As SqlDataReader
    Private dasGpo As DataSet = New DataSet
    Private strGpo As String
    Private dapSel As SqlDataAdapter = New SqlDataAdapter
    Private cmdSel As SqlCommand = New SqlCommand
    Private darSel As SqlDataReader
    Private dasSel As DataSet = New DataSet
    Private strSel As String
    ''' <summary>
    ''' Rows for the summary reports, read by Leer_Cdx. The Carga_* methods write computed columns
    ''' into these rows in place.
    ''' </summary>
    Private dapCdxIns As SqlDataAdapter = New SqlDataAdapter
    Private dasCdxIns As DataSet = New DataSet
    Private cmdCdxIns As SqlCommand = New SqlCommand
    Private strCdxIns As String
    Private davCdxIns As DataView = New DataView
    Private datCdxIns As DataTable = New DataTable

    Private claRegSeg As claseRegistraSeguridad = New claseRegistraSeguridad
    ''' <summary>
    ''' Shared row cursors reused by several loops. A loop must not call a method that moves dr1
    ''' while it still needs its own row.
    ''' </summary>
    Private dr1, dr2 As DataRow
    Private bolExisteIns, BolExisteBas As Boolean
    Private bolExisteGpo As Boolean
    Private bolExisteSel As Boolean
    ''' <summary>
    ''' intI is the loop counter in several methods. intMes and intKmes drive the monthly loop in
    ''' Carga_ComprasMes, and intMax sizes the progress bar.
    ''' </summary>
    Private intI, intJ, intReg, intMes, intKmes, intMax As Integer
    ''' <summary>
    ''' decSub and decIvaIns hold per-document amounts in Carga_Subtotal. decMes and decAnu hold the
    ''' monthly and annual quantities in Carga_ComprasMes.
    ''' </summary>
    Private decSub, decIva, decTot, decIvaIns, decMes, decAnu As Decimal
    Private strClave As String
    Private strGpoDes, strSelDes As String
    Private strNomImg, strTip1, strTip2 As String
    ''' <summary>
    ''' Pieces of a RowFilter expression, built separately and joined with AND by Ejecuta_Filtro and
    ''' Filtrar_Vista.
    ''' </summary>
    Private strFiltro, strFilNombre, strFilTip, strFilGpo, strFilIns, strFilNum, strFilCam, strFilMes As String
    Private strFilSel, strFilZro, strFilFecha, strFilRad, strMsg As String

    Private strFechaIni, strFechaFin As String
    Private datFecha1, datFecha2 As Date
    ''' <summary>
    ''' Eight-digit year-month-day strings taken from the date pickers and passed to the stored
    ''' procedures.
    ''' </summary>
    Private strFec1, strFec2 As String
    Private strFecha1, strFecha2 As String

    ''' <summary>
    ''' The grid's first table style. Load sets its AllowSorting per report, and only report 6
    ''' leaves column sorting on.
    ''' </summary>
    Private Dg As DataGridTableStyle

    Private fs As FileStream
    Private br As BinaryReader

    ''' <summary>
    ''' True while the form is being set up. It stops the change handlers from re-filtering while
    ''' Inicializar_filtros and Limite_Fechas set the controls.
    ''' </summary>
    Private bLoad As Boolean = True

    ''' <summary>
    ''' The order matters here. The type combo must have its items before Inicializar_filtros picks
    ''' an index in it, and the data must be read before Procesa_grid can filter it.
    ''' </summary>
    Private Sub frmCom_ConsultarCompras_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        claExhibeLogo.clase_ExhibeLogo()
        PicLogo.Image = claExhibeLogo.clase_imgLogo

        ' Cleared so a caller that reads these after the dialog closes sees empty keys unless a
        ' row was picked.
        modClaveIns = ""
        modClave = ""

        ' Must run before Inicializar_filtros, which sets cmbTip.SelectedIndex to modTip and needs
        ' the items to exist.
        Cargar_CmbTip()
        ' modLoad stays 0 while the setup below runs and becomes 1 once the grid has been
        ' filtered.
        modLoad = 0
        Inicializar_filtros()
        ' Cleared before the first read. From here on, any change to a filter control re-filters
        ' the grid.
        bLoad = False
        ' Reads every document of the chosen type from vwDoc. The date and name limits are applied
        ' afterwards in memory, not in this query.
        Exhibe_Facturas()
        davCdx.Sort = "aFec, aNum, aFac"
        ' Enables the subtotal button. Button 8 turns itself off after one run until the list is
        ' read again.
        tbaPrincipal.Buttons(8).Enabled = True
        ' Applies the name, type, selection and date filter to the rows just read and refreshes
        ' the count label.
        Procesa_grid()
        modLoad = 1
        Tool_tips()
        modStrSort = ""
        strGpoDes = ""
        strSelDes = ""
        modNomGpo = ""

        ' With modStaRep at 1, button 4 (pick the row and close) is disabled, so the form can only
        ' be used to look up or print.
        If modStaRep = 1 Then tbaPrincipal.Buttons(4).Enabled = False

        Dg = Me.grdCdx.TableStyles.Item(0)

        ' Each report id shows only the frames its report uses. An id not listed keeps the frame
        ' visibility set in the designer.
        Select Case modRep
            ' Report 6 is the only one that shows fraUpc and allows sorting by column. Its print
            ' path prints davCdx exactly as the grid shows it.
            Case 6
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Importe"
                Dg.AllowSorting = True
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = True
            ' Client reports show the group and selection frames, and their tooltips describe
            ' client groups.
            Case 8
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Cliente"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = False
                FraGpoSel.Visible = True
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                ToolTip1.SetToolTip(txtGpo, "Clic derecho para consultar grupos." & vbCr & "Grupo de clientes.")
                ToolTip1.SetToolTip(txtSel, "Clic derecho para consultar selecciones." & vbCr & "Selección de clientes.")
            Case 12
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Fecha"
                Dg.AllowSorting = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                FraGpoSel.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
            ' Insumo reports show fraSel, and txtGpo's tooltip refers to groups of insumos rather
            ' than clients.
            Case 13
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Insumo"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = True
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                ToolTip1.SetToolTip(txtGpo, "Clic derecho para consultar grupos." & vbCr & "Grupos de insumos.")
            Case 14
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Documento"
                Dg.AllowSorting = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraSel.Visible = False
                FraGpoSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
            ' Reports 20, 21 and 45 also hide fraTipo and fraNombre, because their stored
            ' procedures take only dates, types and an optional group.
            Case 20
                Me.Text = "Sistema de Facturación - Imprimir Clientes por Insumo"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraSel.Visible = False
                FraGpoSel.Visible = True
                fraOrd2.Visible = False
                fraRes.Visible = False
                fraTip.Visible = False
                fraTipo.Visible = False
                fraUpc.Visible = False
                fraNombre.Visible = False
            Case 21
                Me.Text = "Sistema de Facturación - Imprimir Insumos por Cliente"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraRes.Visible = False
                fraSel.Visible = False
                FraGpoSel.Visible = True
                fraTip.Visible = False
                fraTipo.Visible = False
                fraUpc.Visible = False
                fraNombre.Visible = False
            ' Reports 22 and 23 show fraOrd2, whose rad11/rad12 choice selects one of three stored
            ' procedures when printing.
            Case 22
                Me.Text = "Sistema de Facturación - Imprimir Facturación por Grupo"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = True
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
            Case 23
                Me.Text = "Sistema de Facturación - Imprimir Facturación por Tipo"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = True
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
            Case 38
                Me.Text = "Sistema de Facturación - Imprimir Facturación por Tipo de Iva"
                Dg.AllowSorting = False
                fraRes.Visible = False
                FraGpoSel.Visible = False
                fraNombre.Visible = False
                fraOrd.Visible = False
                fraOrd2.Visible = False
                fraSel.Visible = False
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
            Case 39
                Me.Text = "Sistema de Facturación - Imprimir Facturas por Agente"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraOrd2.Visible = False
                fraSel.Visible = False
                FraGpoSel.Visible = True
                fraTip.Visible = False
                fraUpc.Visible = False
                ToolTip1.SetToolTip(grdCdx, "")
                ToolTip1.SetToolTip(txtGpo, "Clic derecho para consultar grupos." & vbCr & "Grupo de clientes.")
                ToolTip1.SetToolTip(txtSel, "Clic derecho para consultar selecciones." & vbCr & "Selección de clientes.")
            Case 45
                Me.Text = "Sistema de Facturación - Imprimir Clientes por Agente"
                Dg.AllowSorting = False
                fraOrd.Visible = True
                fraSel.Visible = False
                FraGpoSel.Visible = True
                fraOrd2.Visible = False
                fraRes.Visible = False
                fraTip.Visible = False
                fraTipo.Visible = False
                fraUpc.Visible = False
                fraNombre.Visible = False
                ' Report 45 is the only case that sets cmbTipo visible.
                cmbTipo.Visible = True
        End Select

        txtNombre.Focus()
    End Sub

    ''' <summary>
    ''' The handler branches on the position of the clicked button in the toolbar: 2 refreshes, 4
    ''' picks and closes, 6 prints and 8 recomputes subtotals.
    ''' </summary>
    Private Sub tbaPrincipal_ButtonClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles tbaPrincipal.ButtonClick
        Select Case tbaPrincipal.Buttons.IndexOf(e.Button)
            ' Refresh resets every filter, reads vwDoc again and re-enables the subtotal button.
            Case 2
                Cursor.Current = Cursors.WaitCursor
                Inicializar_filtros()
                Exhibe_Facturas()
                tbaPrincipal.Buttons(8).Enabled = True
                Procesa_grid()
                Cursor.Current = Cursors.Default

            Case 4
                ' Asigna_campos throws when no row is current, because the DataView is indexed
                ' with -1. The empty Catch then keeps the form open instead of closing it.
                Try
                    Asigna_campos()
                    Close()
                Catch ex As Exception
                End Try

            Case 6
                Cursor.Current = Cursors.WaitCursor
                ' Defaults for the print branch are both F and K. The summary paths call
                ' Asignar_Tipo, which overrides them from cmbTipo.
                strTip = "F"
                strTip1 = "F"
                strTip2 = "K"
                ' Formatted as yyyyMMdd so the stored procedures receive an unambiguous date
                ' string whatever the machine's culture.
                strFec1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd").ToString
                strFec2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd").ToString
                ' modFiltros becomes the report's header line. Each choice that narrowed the data
                ' is appended to it, separated by "  -  ".
                modFiltros = "Del " & dtpFechaIni.Value.ToShortDateString & " al " & dtpFechaFin.Value.ToShortDateString

                Select Case cmbTipo.SelectedIndex
                    Case 0
                        modFiltros = modFiltros & "  -  Facturas"
                    Case 1
                        modFiltros = modFiltros & "  -  Notas de Venta"
                    Case 2
                        modFiltros = modFiltros & "  -  Todas"
                End Select

                ' The group is shown as G plus its key and the description Leer_Gpo found. The
                ' selection follows the same pattern with S.
                If Len(txtGpo.Text) <> 0 Then modFiltros = modFiltros & "  -  G" & txtGpo.Text & " " & strGpoDes.Trim
                If Len(txtSel.Text) <> 0 Then modFiltros = modFiltros & "  -  S" & txtSel.Text & " " & strSelDes.Trim

                Select Case modRep
                    Case 6, 8, 12, 13, 14, 20, 21, 22, 23    'No agregar
                    Case Else
                        If cmbTip.SelectedIndex <> 5 Then modFiltros = modFiltros & "  -  " & cmbTip.Text
                End Select

                Select Case modRep
                    ' The report form is shown with modRep switched to 8 so it uses that layout.
                    ' modRep is set back to 6 after the dialog closes, so the form keeps behaving
                    ' as report 6.
                    Case 6
                        strMsg = "Facturas por importe"
                        modDataView = davCdx
                        modRep = 8
                        Dim frmImpRep6 As New frmPre_ImpReportes
                        frmImpRep6.ShowDialog()
                        modRep = 6

                    Case 8
                        ' The grid's view is saved because Leer_Facturas replaces davCdx with the
                        ' report query's rows.
                        davCdxA = davCdx
                        If Not chkRes.Checked Then
                            strMsg = "Facturas por cliente"
                            ' rad1 orders by client number. The other option orders by client
                            ' name. In both, each client's documents follow in date and document
                            ' order.
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    Select Case cmbTipo.SelectedIndex
                                        Case 0
                                            ' vwDocCli is used instead of vwDoc because these
                                            ' reports filter or order by client fields such as
                                            ' aGpo.
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("F") & " ORDER BY aNum, aFec, aFac"
                                        Case 1
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("K") & " ORDER BY aNum, aFec, aFac"
                                        Case 2
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNum, aFec, aFac"
                                    End Select
                                Else
                                    Select Case cmbTipo.SelectedIndex
                                        Case 0
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " ORDER BY aNum, aFec, aFac"
                                        Case 1
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("k") & " ORDER BY aNum, aFec, aFac"
                                        Case 2
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNum, aFec, aFac"
                                    End Select
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    Select Case cmbTipo.SelectedIndex
                                        Case 0
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("F") & " ORDER BY aNom, aFec, aFac"
                                        Case 1
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("K") & " ORDER BY aNom, aFec, aFac"
                                        Case 2
                                            strCdx = "SELECT * FROM vwDocCli WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNom, aFec, aFac"
                                    End Select
                                Else
                                    Select Case cmbTipo.SelectedIndex
                                        Case 0
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " ORDER BY aNom, aFec, aFac"
                                        Case 1
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("K") & " ORDER BY aNom, aFec, aFac"
                                        Case 2
                                            strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNom, aFec, aFac"
                                    End Select
                                End If
                            End If
                            ' The server query only chooses type, group and order. Ejecuta_Filtro
                            ' then applies the on-screen name, selection and date filters, so the
                            ' report matches what the grid showed.
                            Leer_Facturas()
                            tbaPrincipal.Buttons(8).Enabled = True
                            Ejecuta_Filtro()
                            modDataView = davCdx
                            Dim frmImpRep8a As New frmPre_ImpReportes
                            frmImpRep8a.ShowDialog()

                        Else
                            strMsg = "Facturas por cliente resumen"
                            ' Sets strTip1 and strTip2 from cmbTipo. For example, index 0 gives F
                            ' and an empty strTip2, which PreparaStr sends as NULL.
                            Asignar_Tipo()
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    ' The summary procedures take the date range and the two
                                    ' types, plus the trimmed group key when one is entered. Group
                                    ' and order choose among four procedure names.
                                    strCdxIns = "EXEC sp_ComPrvRes " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_FacCliRes3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    strCdxIns = "EXEC sp_ComPrvRes2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_FacCliRes4 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            End If
                            ' Fills davCdxIns from strCdxIns. The grid is not touched, so it keeps
                            ' showing the documents.
                            Leer_Cdx()
                            modDataView = davCdxIns
                            ' The summary is printed with layout 16 and modRep is set back to 8
                            ' afterwards. The detail and summary paths share report id 8 on this
                            ' form.
                            modRep = 16
                            Dim frmImpRep8b As New frmPre_ImpReportes
                            frmImpRep8b.ShowDialog()
                            modRep = 8
                        End If
                        ' Restores the view saved before the report and rebinds the grid. The
                        ' saved view still carries its RowFilter, so the list looks as it did
                        ' before printing.
                        davCdx = davCdxA
                        grdCdx.DataSource = davCdx

                    ' By-date report: reads vwDoc ordered by date, then client number and
                    ' document, and applies the on-screen filters.
                    Case 12
                        davCdxA = davCdx
                        If Not chkRes.Checked Then
                            strMsg = "Facturas por fecha"
                            Select Case cmbTipo.SelectedIndex
                                Case 0
                                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " ORDER BY aFec, aNum, aFac"
                                Case 1
                                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("K") & " ORDER BY aFec, aNum, aFac"
                                Case 2
                                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aFec, aNum, aFac"
                            End Select

                            Leer_Facturas()
                            tbaPrincipal.Buttons(8).Enabled = True
                            Ejecuta_Filtro()
                            modDataView = davCdx
                            Dim frmImpRep12a As New frmPre_ImpReportes
                            frmImpRep12a.ShowDialog()

                        Else
                            strMsg = "Facturas por cliente resumen"
                            ' Asignar_Tipo is not called on this path, so the types sent are the F
                            ' and K set at the top of the print branch.
                            strCdxIns = "EXEC sp_ComFecRes " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Leer_Cdx()
                            modDataView = davCdxIns
                            modRep = 19
                            Dim frmImpRep12b As New frmPre_ImpReportes
                            frmImpRep12b.ShowDialog()
                            modRep = 12
                        End If

                        davCdx = davCdxA
                        grdCdx.DataSource = davCdx

                    ' Insumo reports read line rows from vwMov instead of document rows. The order
                    ' is by insumo key (rad1) or description, then date and document.
                    Case 13
                        davCdxA = davCdx
                        If Not chkRes.Checked Then
                            strMsg = "Facturas por insumo"
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aIns, aFec, aFac"
                                Else
                                    strCdx = "SELECT * FROM vwMov WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aIns, aFec, aFac"
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aDes, aFec, aFac"
                                Else
                                    strCdx = "SELECT * FROM vwMov WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aDes, aFec, aFac"
                                End If
                            End If
                            Leer_Facturas()
                            Ejecuta_Filtro()
                            modDataView = davCdx
                            Dim frmImpRep13a As New frmPre_ImpReportes
                            frmImpRep13a.ShowDialog()

                        Else
                            strMsg = "Facturas por insumo resumen"
                            Asignar_Tipo()
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    strCdxIns = "EXEC sp_ComInsRes " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_ComInsRes3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    strCdxIns = "EXEC sp_ComInsRes2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_ComInsRes4 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            End If
                            Leer_Cdx()
                            modDataView = davCdxIns
                            modRep = 17
                            Dim frmImpRep13b As New frmPre_ImpReportes
                            frmImpRep13b.ShowDialog()
                            modRep = 13
                        End If
                        davCdx = davCdxA
                        grdCdx.DataSource = davCdx

                    Case 14
                        davCdxA = davCdx
                        If Not chkRes.Checked Then
                            strMsg = "Facturas por documento"
                            ' By-document report: each document's lines are ordered by aCon within
                            ' aFac.
                            strCdx = "SELECT * FROM vwMov WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aFac, aCon"
                            Leer_Facturas()
                            Ejecuta_Filtro()
                            modDataView = davCdx
                            Dim frmImpRep14a As New frmPre_ImpReportes
                            frmImpRep14a.ShowDialog()

                        Else
                            strMsg = "Facturas por documento resumen"
                            Asignar_Tipo()
                            strCdxIns = "EXEC sp_ComFacRes " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Leer_Cdx()
                            modDataView = davCdxIns
                            modRep = 18
                            Dim frmImpRep14b As New frmPre_ImpReportes
                            frmImpRep14b.ShowDialog()
                            modRep = 14
                        End If

                        davCdx = davCdxA
                        grdCdx.DataSource = davCdx

                    ' Reports 20 and 21 print only the procedure's rows. davCdx is not replaced,
                    ' so no view needs restoring.
                    Case 20
                        strMsg = "Clientes por insumo"
                        Asignar_Tipo()
                        If rad1.Checked Then
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_CliPorIns " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_CliPorIns3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        Else
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_CliPorIns2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_CliPorIns4 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        End If
                        Leer_Cdx()
                        modDataView = davCdxIns
                        Dim frmImpRep20 As New frmPre_ImpReportes
                        frmImpRep20.ShowDialog()
                    Case 21
                        strMsg = "Insumos por cliente"
                        Asignar_Tipo()
                        If rad1.Checked Then
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_InsPorCli " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_InsPorCli3x " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        Else
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_InsPorCli2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_InsPorCli4x " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        End If
                        Leer_Cdx()
                        modDataView = davCdxIns
                        Dim frmImpRep21 As New frmPre_ImpReportes
                        frmImpRep21.ShowDialog()

                    Case 22
                        strMsg = "Facturación por grupo"
                        Asignar_Tipo()
                        ' rad11 and rad12 choose the first two procedures. Any other state of
                        ' fraOrd2 chooses the third.
                        If rad11.Checked Then
                            strCdxIns = "EXEC sp_ComPorGpo " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        ElseIf rad12.Checked Then
                            strCdxIns = "EXEC sp_ComPorGpo2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComPorGpo3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        End If
                        Leer_Cdx()
                        ' modDecTot receives the sum of aTot over all rows returned, with an empty
                        ' filter, for the report to print as its grand total.
                        modDecTot = datCdxIns.Compute("SUM(aTot)", "")
                        modDataView = davCdxIns
                        Dim frmImpRep22 As New frmPre_ImpReportes
                        frmImpRep22.ShowDialog()

                    Case 23
                        strMsg = "Facturas por tipo"
                        Asignar_Tipo()
                        If rad11.Checked Then
                            strCdxIns = "EXEC sp_ComPorTip " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        ElseIf rad12.Checked Then
                            strCdxIns = "EXEC sp_ComPorTip2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        Else
                            strCdxIns = "EXEC sp_ComPorTip3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        End If
                        Leer_Cdx()
                        modDecTot = datCdxIns.Compute("SUM(aTot)", "")
                        modDataView = davCdxIns
                        Dim frmImpRep23 As New frmPre_ImpReportes
                        frmImpRep23.ShowDialog()

                    Case 38
                        strMsg = "Facturación por tipo de iva"
                        Asignar_Tipo()
                        strCdxIns = "EXEC sp_ComPorIva " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                        Leer_Cdx()
                        modDecTot = datCdxIns.Compute("SUM(aTot)", "")
                        modDataView = davCdxIns
                        Dim frmImpRep38 As New frmPre_ImpReportes
                        frmImpRep38.ShowDialog()

                    Case 39
                        ' Agent report: rad1 orders by aAge, otherwise by aNag. A group switches
                        ' the source to vwDocCli, which carries aGpo.
                        davCdxA = davCdx
                        If Not chkRes.Checked Then
                            strMsg = "Facturas por agente"
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aAge, aFec, aFac"
                                Else
                                    strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aAge, aFec, aFac"
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNag, aFec, aFac"
                                Else
                                    strCdx = "SELECT * FROM vwDocCli WHERE aGpo = " & PreparaStr(txtGpo.Text) & " AND aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " ORDER BY aNag, aFec, aFac"
                                End If
                            End If
                            Leer_Facturas()
                            tbaPrincipal.Buttons(8).Enabled = True
                            Ejecuta_Filtro()
                            modDataView = davCdx
                            Dim frmImpRep39a As New frmPre_ImpReportes
                            frmImpRep39a.ShowDialog()
                        Else
                            strMsg = "Facturas por agente resumen"
                            Asignar_Tipo()
                            If rad1.Checked Then
                                If Len(txtGpo.Text) = 0 Then
                                    strCdxIns = "EXEC sp_ComAgeRes " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_ComAgeRes3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            Else
                                If Len(txtGpo.Text) = 0 Then
                                    strCdxIns = "EXEC sp_ComAgeRes2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                                Else
                                    strCdxIns = "EXEC sp_ComAgeRes4 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                                End If
                            End If
                            Leer_Cdx()
                            modDataView = davCdxIns
                            ' The agent summary is printed with layout 42, and modRep is set back
                            ' to 39 afterwards.
                            modRep = 42
                            Dim frmImpRep39b As New frmPre_ImpReportes
                            frmImpRep39b.ShowDialog()
                            modRep = 39
                        End If

                        davCdx = davCdxA
                        grdCdx.DataSource = davCdx

                    Case 45
                        strMsg = "Clientes por agente"
                        Asignar_Tipo()
                        If rad1.Checked Then
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_CliPorAge " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_CliPorAge3 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        Else
                            If Len(txtGpo.Text) = 0 Then
                                strCdxIns = "EXEC sp_CliPorAge2 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2)
                            Else
                                strCdxIns = "EXEC sp_CliPorAge4 " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(txtGpo.Text.Trim)
                            End If
                        End If
                        Leer_Cdx()
                        modDataView = davCdxIns
                        Dim frmImpRep45 As New frmPre_ImpReportes
                        frmImpRep45.ShowDialog()

                End Select

                ' Every print is recorded with type R and an activity text built from strMsg,
                ' which the case taken has just set.
                strTipo = "R"
                strActividad = "Reporte: Facturas , " & strMsg
                Registra_seguridad()
                Cursor.Current = Cursors.Default

            Case 8
                Cursor.Current = Cursors.WaitCursor
                ' Recomputes aSub and aTot in the grid's rows. Button 8 is then disabled until a
                ' refresh or a detail report enables it again.
                Carga_Subtotal()
                tbaPrincipal.Buttons(8).Enabled = False
                Cursor.Current = Cursors.Default
        End Select
    End Sub

    ''' <summary>
    ''' Maps cmbTipo to the type pair the stored procedures expect: 0 gives F only, 1 gives K only,
    ''' and 2 gives F and K. An index outside 0 to 2 leaves both values as they were.
    ''' </summary>
    Private Sub Asignar_Tipo()
        Select Case cmbTipo.SelectedIndex
            Case 0
                strTip1 = "F"
                strTip2 = ""
            Case 1
                strTip1 = "K"
                strTip2 = ""
            Case 2
                strTip1 = "F"
                strTip2 = "K"
        End Select
    End Sub

    Private Sub chkUpc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpc.CheckedChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    ''' <summary>
    ''' Builds the base query for the grid. With chkUpc checked, rows of type Z are also read so
    ''' Ejecuta_Filtro can decide which of them to show.
    ''' </summary>
    Private Sub Exhibe_Facturas()
        If chkUpc.Checked Then
            Select Case cmbTipo.SelectedIndex
                Case 0
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("Z")
                Case 1
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("Z")
                Case 2
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K") & " OR aTip = " & PreparaStr("Z")
            End Select
        Else
            Select Case cmbTipo.SelectedIndex
                Case 0
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F")
                Case 1
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("K")
                Case 2
                    strCdx = "SELECT * FROM vwDoc WHERE aTip = " & PreparaStr("F") & " OR aTip = " & PreparaStr("K")
            End Select
        End If
        ' Runs strCdx, replaces davCdx with the result and binds it to the grid.
        Exhibe_grid()
    End Sub

    ''' <summary>
    ''' For each summary row, sums quantity per month through sp_CompraMes into the Ene to Dic
    ''' columns. It also stores the annual total in aTot and the average over months with movement
    ''' in aPrm. For example, months of 10, 0 and 20 with the rest 0 give aTot 30, two active months
    ''' and aPrm 15.
    ''' </summary>
    Private Sub Carga_ComprasMes()
        strMov = "SELECT * FROM vwMov "
        ' Preloads all of vwMov into datMov. The monthly loop then replaces datMov on each
        ' Leer_Mov call.
        Carga_Movs()
        strFilTip = "(aTip = " & PreparaStr("F") & " OR  aTip = " & PreparaStr("K") & ")"
        If davCdxIns.Count > 0 Then
            ' The bar gets one step per summary row. Parametros_ProgressBar reads intMax, so
            ' intMax must be set first.
            intMax = davCdxIns.Count
            Parametros_ProgressBar()
            For intI = 0 To davCdxIns.Count - 1
                PBar1.PerformStep()
                Try
                    ' Rows are taken from the table by position while the loop counts the view, so
                    ' the two line up only while the view has no filter or sort.
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1("aCve")
                        strFilIns = "(aIns = " & PreparaStr(strClave) & ")"
                        decAnu = 0
                        intKmes = 0
                        For intMes = 1 To 12
                            ' The month number is converted to text by PreparaStr, so month 3 is
                            ' sent as '3'.
                            strMov = "EXEC sp_CompraMes " & PreparaStr(strTip) & ", " & PreparaStr(strClave) & ", " & PreparaStr(intMes)
                            Leer_Mov()
                            Try
                                ' A month with no rows yields DBNull from Compute. Converting that
                                ' to Decimal throws, and the Catch turns it into 0.
                                decMes = datMov.Compute("SUM(aCan)", "")
                            Catch ex As Exception
                                decMes = 0
                            End Try
                            Asigna_decMes()
                            decAnu = decAnu + decMes
                            ' Only months with a non-zero total count toward the average, so quiet
                            ' months do not lower aPrm.
                            If decMes <> 0 Then intKmes = intKmes + 1
                        Next
                        dr1("aTot") = decAnu
                        ' Guards the division: an insumo with no movement in any month gets aPrm
                        ' 0.
                        If intKmes <> 0 Then
                            dr1("aPrm") = decAnu / intKmes
                        Else
                            dr1("aPrm") = 0
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
            PBar1.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Writes decMes into the column for month intMes, using Spanish month abbreviations from Ene
    ''' to Dic. An intMes outside 1 to 12 writes nothing.
    ''' </summary>
    Private Sub Asigna_decMes()
        Select Case intMes
            Case 1
                dr1("Ene") = decMes
            Case 2
                dr1("Feb") = decMes
            Case 3
                dr1("Mar") = decMes
            Case 4
                dr1("Abr") = decMes
            Case 5
                dr1("May") = decMes
            Case 6
                dr1("Jun") = decMes
            Case 7
                dr1("Jul") = decMes
            Case 8
                dr1("Ago") = decMes
            Case 9
                dr1("Sep") = decMes
            Case 10
                dr1("Oct") = decMes
            Case 11
                dr1("Nov") = decMes
            Case 12
                dr1("Dic") = decMes
        End Select
    End Sub

    ''' <summary>
    ''' Builds the RowFilter for the summary view from the group, selection, type index and
    ''' changed-only check box. For example, group 002 with cmbTip index 3 and chkRes checked gives
    ''' (aGpo = '002') AND (aTip = '3') AND (aCam = '1').
    ''' </summary>
    Private Sub Filtrar_Vista()
        strFiltro = ""
        strFilGpo = "(aGpo = " & PreparaStr(txtGpo.Text) & ")"
        ' The combo's index itself, as text, is compared with aTip, so the order of the combo
        ' items must match the aTip codes.
        strFilTip = "(aTip = " & PreparaStr(cmbTip.SelectedIndex.ToString) & ")"
        strFilCam = "(aCam = " & PreparaStr(1) & ")"
        ' aSel holds one flag character per selection. SUBSTRING in a DataView expression counts
        ' from 1, so selection 004 keeps rows whose fourth character is 1.
        strFilSel = "(SUBSTRING(aSel," & Val(txtSel.Text) & ",1) = " & PreparaStr(1) & ")"
        If Len(txtGpo.Text) > 0 Then strFiltro = strFilGpo
        If Len(txtSel.Text) > 0 Then
            If strFiltro = "" Then
                strFiltro = strFilSel
            Else
                strFiltro = strFiltro & " AND " & strFilSel
            End If
        End If
        If cmbTip.SelectedIndex <> 5 Then
            If strFiltro = "" Then
                strFiltro = strFilTip
            Else
                strFiltro = strFiltro & " AND " & strFilTip
            End If
        End If
        If chkRes.Checked Then
            If strFiltro = "" Then
                strFiltro = strFilCam
            Else
                strFiltro = strFiltro & " AND " & strFilCam
            End If
        End If
        davCdxIns.RowFilter = strFiltro
    End Sub

    ''' <summary>
    ''' For each summary row, fetches the lowest and highest cost in the range and stores them with
    ''' their dates in aPr1/aFe1 and aPr2/aFe2. It then stores the difference, the percentage change
    ''' and aCam = 1 when they differ. For example, 80 and 100 give aDif 20 and aPor 25.
    ''' </summary>
    Private Sub Carga_Costos()
        If davCdxIns.Count > 0 Then
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1("aCve")
                        strMov = "EXEC sp_CamEnCtoMin " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(strClave)
                        ' Carga_Movs replaces datMov, so the first row is read before the next
                        ' procedure call overwrites it.
                        Carga_Movs()
                        ' When a procedure returns no rows, the row keeps whatever aPr and aFe
                        ' values it already had.
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1("aPr1") = dr2("aTot")
                            dr1("aFe1") = dr2("aFec")
                        End If

                        strMov = "EXEC sp_CamEnCtoMax " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(strClave)
                        Carga_Movs()
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1("aPr2") = dr2("aTot")
                            dr1("aFe2") = dr2("aFec")
                        End If

                        ' aCam is only ever set to 1 here, never reset to 0. Filtrar_Vista uses it
                        ' to show only changed rows.
                        dr1("aDif") = dr1("aPr2") - dr1("aPr1")
                        If dr1("aDif") <> 0 Then dr1("aCam") = 1

                        ' A zero starting cost would divide by zero, so the percentage is recorded
                        ' as 0 instead.
                        If dr1("aPr1") = 0 Then
                            dr1("aPor") = 0
                        Else
                            dr1("aPor") = dr1("aDif") / dr1("aPr1") * 100
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If
    End Sub

    ''' <summary>
    ''' sp_UltCamEnCto returns the latest costs first: row 0 becomes aPr2/aFe2 and row 1 becomes
    ''' aPr1/aFe1. For example, 40 then 50 give aDif -10 and aPor -20. With a single row, only the
    ''' latest cost is filled in.
    ''' </summary>
    Private Sub Carga_UltCostos()
        If davCdxIns.Count > 0 Then
            For intI = 0 To davCdxIns.Count - 1
                Try
                    dr1 = dasCdxIns.Tables("tblCdxIns").Rows(intI)
                    Try
                        strClave = dr1("aCve")
                        strMov = "EXEC sp_UltCamEnCto " & PreparaStr(strFec1) & ", " & PreparaStr(strFec2) & ", " & PreparaStr(strTip1) & ", " & PreparaStr(strTip2) & ", " & PreparaStr(strClave)
                        Carga_Movs()
                        If datMov.Rows.Count > 0 Then
                            dr2 = dasMov.Tables("tblMov").Rows(0)
                            dr1("aPr2") = dr2("aTot")
                            dr1("aFe2") = dr2("aFec")
                            If datMov.Rows.Count > 1 Then
                                dr2 = dasMov.Tables("tblMov").Rows(1)
                                dr1("aPr1") = dr2("aTot")
                                dr1("aFe1") = dr2("aFec")
                            End If
                        End If
                        dr1("aDif") = dr1("aPr2") - dr1("aPr1")
                        If dr1("aDif") <> 0 Then dr1("aCam") = 1
                        If dr1("aPr1") = 0 Then
                            dr1("aPor") = 0
                        Else
                            dr1("aPor") = dr1("aDif") / dr1("aPr1") * 100
                        End If
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
        End If

    End Sub


    ''' <summary>
    ''' Runs strMov into a fresh DataSet and exposes it through datMov and davMov. The connection is
    ''' opened for the call and closed and disposed in Finally.
    ''' </summary>
    Private Sub Carga_Movs()
        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()

            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dasMov = New DataSet
            ' If the query fails, a message is shown and datMov and davMov keep the results of the
            ' previous call.
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            ' Disposing the DataSet does not clear its tables, so datMov and davMov stay readable
            ' by the caller after this.
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' The name, date and type handlers all re-filter the in-memory rows. On refresh,
    ''' Inicializar_filtros changes these controls with bLoad already False, so they filter the
    ''' current view before Exhibe_Facturas reads it again.
    ''' </summary>
    Private Sub txtNombre_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombre.TextChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    Private Sub dtpFechaIni_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaIni.ValueChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    Private Sub dtpFechaFin_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpFechaFin.ValueChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    Private Sub cmbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTipo.SelectedIndexChanged
        If Not bLoad Then Procesa_grid()
    End Sub

    ''' <summary>
    ''' The group key is looked up only once it reaches the box's full length. A shorter entry is
    ''' left unchecked until KeyDown pads it.
    ''' </summary>
    Private Sub txtGpo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGpo.TextChanged

        If Len(txtGpo.Text) = txtGpo.MaxLength Then
            Leer_Gpo()
            If Not bolExisteGpo Then
                Beep()
                ErrorProv.SetError(txtGpo, "No existe el grupo")
                txtGpo.Focus()
            Else
                ' For the listed report ids, a valid group re-filters the grid and focus moves on.
                ' Other ids only clear the error.
                Select Case modRep
                    Case 6, 8, 12, 14, 20, 21, 22, 23, 38, 39, 45
                        Procesa_grid()
                End Select
                ErrorProv.SetError(txtGpo, "")
                txtNombre.Focus()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enter or Down left-pads the key with zeros to three characters. For example, 7 becomes 007,
    ''' which reaches full length and triggers the lookup in TextChanged.
    ''' </summary>
    Private Sub txtGpo_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtGpo.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtGpo.Text) <> 0 Then txtGpo.Text = StrDup(3 - Len(txtGpo.Text), "0") & txtGpo.Text
        End If
    End Sub
    Private Sub txtGpo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGpo.KeyPress
        ' Enter, Tab and Escape are swallowed so they add nothing to the text. KeyDown has already
        ' handled Enter.
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or _
               Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the group box: the selection is checked only at full length, and an unknown key
    ''' keeps focus in the box with an error shown.
    ''' </summary>
    Private Sub txtSel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSel.TextChanged

        If Len(txtSel.Text) = txtSel.MaxLength Then
            Leer_Sel()
            If Not bolExisteSel Then
                Beep()
                ErrorProv.SetError(txtSel, "No existe la selección")
                txtSel.Focus()
            Else
                Select Case modRep
                    Case 6, 8, 12, 14, 20, 21, 22, 23, 38, 39, 45
                        Procesa_grid()
                End Select
                ErrorProv.SetError(txtSel, "")
                txtNombre.Focus()
            End If

        End If
    End Sub

    ''' <summary>
    ''' Pads the selection key to three digits, as the group box does.
    ''' </summary>
    Private Sub txtSel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtSel.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Down Then
            If Len(txtSel.Text) <> 0 Then txtSel.Text = StrDup(3 - Len(txtSel.Text), "0") & txtSel.Text
        End If
    End Sub

    Private Sub txtSel_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSel.KeyPress
        If e.KeyChar = Chr(13) Or e.KeyChar = Chr(9) Or e.KeyChar = Chr(27) Then
            e.Handled = True
        ElseIf Char.IsNumber(e.KeyChar) Or _
               Char.IsControl(e.KeyChar) Then
        Else
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' The group lookup form reports its choice in modClaveGpo, and an empty value means nothing
    ''' was chosen. Setting txtGpo.Text starts the same validation as typing the key.
    ''' </summary>
    Private Sub cmnuGpo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmnuGpo.Click
        Dim frmConGpo As New frmPre_ConsultaGrupos
        frmConGpo.ShowDialog()
        If modClaveGpo = "" Then
            txtGpo.Focus()
        Else
            txtGpo.Text = modClaveGpo
            txtNombre.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The selection lookup reports through modClaveSel. A chosen key is validated by
    ''' txtSel_TextChanged and focus moves to the group box.
    ''' </summary>
    Private Sub mnuConSel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSel.Click
        modAc = 0
        Dim frmConSel As New frmPre_ConsultaSelecciones
        frmConSel.ShowDialog()
        If modClaveSel = "" Then
            txtSel.Focus()
        Else
            txtSel.Text = modClaveSel
            txtGpo.Focus()
        End If
    End Sub


    ''' <summary>
    ''' On a click or a move to another cell, the whole current row is highlighted, so the row that
    ''' will be returned is visible.
    ''' </summary>
    Private Sub grdCdx_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCdx.Click, _
            grdCdx.CurrentCellChanged
        If grdCdx.CurrentRowIndex <> -1 Then grdCdx.Select(grdCdx.CurrentRowIndex)
    End Sub

    ''' <summary>
    ''' Double-click returns the current document key and closes the form. The check skips an empty
    ''' grid.
    ''' </summary>
    Private Sub grdCdx_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdCdx.DoubleClick

        If grdCdx.CurrentRowIndex <> -1 Then
            Asigna_campos()
            Me.Close()
        End If
    End Sub

    Private Sub Procesa_grid()
        grdCdx.DataSource = Nothing  ' Mono's read-only DataGrid takes no more clicks once its view goes from no rows to some.
        Ejecuta_Filtro()
        ' The grid is rebound only when the filter leaves rows. With none, it stays unbound and
        ' the label shows 0.
        If davCdx.Count > 0 Then grdCdx.DataSource = davCdx
        If grdCdx.CurrentRowIndex <> -1 AndAlso davCdx.Count > 0 Then grdCdx.Select(0)
        ' The label counts the rows left after the filter, not the rows read.
        lblDoc.Text = davCdx.Count.ToString
    End Sub

    ''' <summary>
    ''' Builds davCdx.RowFilter from the on-screen controls, in this order: name prefix, document
    ''' type, optional Z rows, selection, then the date range. The result is also copied to
    ''' modStrFiltro.
    ''' </summary>
    Private Sub Ejecuta_Filtro()
        ' strTip is reset to F on every pass. Carga_ComprasMes passes strTip to sp_CompraMes.
        strTip = "F"
        ' Matches names that start with the typed text. For example, AB becomes aNom LIKE 'AB*'.
        strFilNombre = "(aNom LIKE " & PreparaStr(Escapa_Comodines(txtNombre.Text) & "*") & ")"
        Select Case cmbTipo.SelectedIndex
            Case 0
                strFilTip = "(aTip = " & PreparaStr("F") & ")"
            Case 1
                strFilTip = "(aTip = " & PreparaStr("K") & ")"
            Case 2
                strFilTip = "(aTip = " & PreparaStr("F") & " OR  aTip = " & PreparaStr("K") & ")"
        End Select

        ' Which Z rows are added depends on cmbTipo. Index 0 takes those whose aNum is not
        ' modCliPub, index 1 only those whose aNum is modCliPub, and index 2 all of them.
        If chkUpc.Checked Then
            Select Case cmbTipo.SelectedIndex
                Case 0
                    strFilZro = "(aTip = " & PreparaStr("Z") & " AND aNum <> " & PreparaStr(modCliPub) & ")"
                Case 1
                    strFilZro = "(aTip = " & PreparaStr("Z") & " AND aNum = " & PreparaStr(modCliPub) & ")"
                Case 2
                    strFilZro = "(aTip = " & PreparaStr("Z") & ")"
            End Select
        Else
            strFilZro = ""
        End If

        strFecha1 = Format(dtpFechaIni.Value.Date, "yyyyMMdd")
        strFecha2 = Format(dtpFechaFin.Value.Date, "yyyyMMdd")
        ' Both ends of the range are included. The bounds are written as short date strings in the
        ' machine's culture for the DataView to compare with aFec.
        strFilFecha = "(aFec >= " & PreparaStr(dtpFechaIni.Value.ToShortDateString) & " AND aFec <= " & PreparaStr(dtpFechaFin.Value.ToShortDateString) & ")"
        strFilSel = "(SUBSTRING(aSel," & Val(txtSel.Text) & ",1) = " & PreparaStr(1) & ")"

        strFiltro = ""
        If txtNombre.Text <> "" Then strFiltro = strFilNombre
        If strFiltro = "" Then
            strFiltro = strFilTip
        Else
            strFiltro = strFiltro & " AND " & strFilTip
        End If

        ' The parentheses let Z rows bypass the name and type parts only. For example, name AB
        ' with index 0 gives ((aNom LIKE 'AB*') AND (aTip = 'F') OR (aTip = 'Z' AND aNum <>
        ' modCliPub)). The selection and date parts added next then apply to every row.
        If strFilZro <> "" Then strFiltro = "(" & strFiltro & " OR " & strFilZro & ")"

        If Len(txtSel.Text) > 0 Then
            If strFiltro = "" Then
                strFiltro = strFilSel
            Else
                strFiltro = strFiltro & " AND " & strFilSel
            End If
        End If

        If strFiltro = "" Then
            strFiltro = strFilFecha
        Else
            strFiltro = strFiltro & " AND " & strFilFecha
        End If
        ' Setting RowFilter re-filters the view at once, and the bound grid follows it.
        davCdx.RowFilter = strFiltro

        modStrFiltro = strFiltro
    End Sub

    Private Sub Asigna_campos()
        ' The grid's row index is used directly as a DataView index. This holds because the grid
        ' is bound to davCdx, and sorting from the grid sorts that same view.
        modClave = davCdx(grdCdx.CurrentRowIndex)("aCve").ToString.Trim
    End Sub

    Private Sub Tool_tips()
        ToolTip1.SetToolTip(grdCdx, "Doble click en registro para insertar" & vbCr & "Click en columna para ordenar")
    End Sub

    ''' <summary>
    ''' Reads strCdx, replaces davCdx with the new rows, binds it to the grid and selects the first
    ''' row. No in-memory filter is applied here.
    ''' </summary>
    Private Sub Exhibe_grid()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
                grdCdx.DataSource = davCdx
                If grdCdx.CurrentRowIndex <> -1 AndAlso davCdx.Count > 0 Then grdCdx.Select(0)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        ' Runs after Finally. If the read failed, the label shows the count of the previous view.
        lblDoc.Text = davCdx.Count.ToString
    End Sub

    ''' <summary>
    ''' Reads strCdxIns into table tblCdxIns and exposes it as datCdxIns and davCdxIns for the
    ''' reports and the Carga_* loops. On failure a message is shown and the previous rows stay in
    ''' place.
    ''' </summary>
    Private Sub Leer_Cdx()
        Try
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tblCdxIns")
            datCdxIns = dasCdxIns.Tables("tblCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tblCdxIns").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
        End Try
    End Sub

    Private Sub Leer_Mov()
        Try
            cnnBDOpeMov.ConnectionString = modstrcnnBDOpe
            cnnBDOpeMov.Open()
            dapMov.SelectCommand = New SqlCommand(strMov, cnnBDOpeMov)
            dasMov = New DataSet
            dapMov.Fill(dasMov, "tblMov")
            datMov = dasMov.Tables("tblMov")
            If Not dasMov Is Nothing Then
                davMov = New DataView
                davMov = dasMov.Tables("tblMov").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapMov.Dispose()
            dasMov.Dispose()
            cnnBDOpeMov.Close()
            cnnBDOpeMov.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Checks that the typed group key exists in OpeGpo. It sets bolExisteGpo and keeps the group's
    ''' description from column 1 for the report header.
    ''' </summary>
    Private Sub Leer_Gpo()
        bolExisteGpo = False
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strGpo = "SELECT * FROM OpeGpo WHERE OpeGpo_Clave = " & PreparaStr(txtGpo.Text)
            cmdGpo = New SqlCommand(strGpo, cnnBDOpe)
            dapGpo.SelectCommand = New SqlCommand(strGpo, cnnBDOpe)
            darGpo = cmdGpo.ExecuteReader()
            If darGpo.HasRows Then
                If darGpo.Read() Then
                    Try
                        ' A null or non-text second column throws, and the description falls back
                        ' to empty. The group still counts as existing.
                        strGpoDes = darGpo.GetString(1).Trim
                    Catch ex As Exception
                        strGpoDes = ""
                    End Try
                    bolExisteGpo = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdGpo IsNot Nothing Then cmdGpo.Dispose()
            dapGpo.Dispose()
            If darGpo IsNot Nothing Then darGpo.Close()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same check against OpeSel. bolExisteSel becomes True whenever rows come back, even if the
    ''' first row could not be read.
    ''' </summary>
    Private Sub Leer_Sel()
        bolExisteSel = False
        Try
            cnnBDOpeSel.ConnectionString = modstrcnnBDOpe
            cnnBDOpeSel.Open()
            strSel = "SELECT * FROM OpeSel WHERE OpeSel_Clave = " & PreparaStr(txtSel.Text)
            cmdSel = New SqlCommand(strSel, cnnBDOpeSel)
            dapSel.SelectCommand = New SqlCommand(strSel, cnnBDOpeSel)
            darSel = cmdSel.ExecuteReader()
            If darSel.HasRows Then
                If darSel.Read() Then
                    Try
                        strSelDes = darSel.GetString(1).Trim
                    Catch ex As Exception
                        strSelDes = ""
                    End Try
                End If
                bolExisteSel = True
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
        Finally
            If cmdSel IsNot Nothing Then cmdSel.Dispose()
            dapSel.Dispose()
            If darSel IsNot Nothing Then darSel.Close()
            cnnBDOpeSel.Close()
            cnnBDOpeSel.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Same read as Exhibe_grid, but the grid is not rebound. The print paths bind or restore the
    ''' grid themselves after the report.
    ''' </summary>
    Private Sub Leer_Facturas()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            dapCdx.SelectCommand = New SqlCommand(strCdx, cnnBDOpe)
            dasCdx = New DataSet
            dapCdx.Fill(dasCdx, "tabCdx")
            datCdx = dasCdx.Tables("tabCdx")
            If Not dasCdx Is Nothing Then
                davCdx = New DataView
                davCdx = dasCdx.Tables("tabCdx").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdx.Dispose()
            dasCdx.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Sets both pickers' allowed range and values to the first and last dates of F and K
    ''' documents, so a fresh list covers every document.
    ''' </summary>
    Private Sub Limite_Fechas()
        Try
            cnnBDOpeFec.ConnectionString = modstrcnnBDOpe
            cnnBDOpeFec.Open()
            strFec = "SELECT MIN(OpeDoc_Fec) FROM OpeDoc WHERE OpeDoc_Tip = " & PreparaStr("F") & " OR OpeDoc_Tip = " & PreparaStr("K")
            cmdFec = New SqlCommand(strFec, cnnBDOpeFec)
            Try
                ' With no documents, MIN returns DBNull. Converting it to Date throws, and the
                ' picker falls back to today's date.
                datFecha1 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha1 = Today
            End Try
            strFec = "SELECT MAX(OpeDoc_Fec) FROM OpeDoc WHERE OpeDoc_Tip = " & PreparaStr("F") & " OR OpeDoc_Tip = " & PreparaStr("K")
            cmdFec = New SqlCommand(strFec, cnnBDOpeFec)
            Try
                datFecha2 = cmdFec.ExecuteScalar
            Catch ex As Exception
                datFecha2 = Today
            End Try
            dtpFechaIni.MinDate = datFecha1
            dtpFechaIni.MaxDate = datFecha2
            dtpFechaFin.MinDate = datFecha1
            dtpFechaFin.MaxDate = datFecha2
            ' Setting Text moves the pickers and raises ValueChanged. During load, bLoad keeps
            ' that from re-filtering.
            dtpFechaIni.Text = datFecha1.ToShortDateString
            dtpFechaFin.Text = datFecha2.ToShortDateString
        Catch ex As Exception
        Finally
            cnnBDOpeFec.Close()
            cnnBDOpeFec.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Recomputes aSub and aTot for every listed document (the rows of davCdx) from its lines. aSub is SUM(aExt) in
    ''' vwMov for the document key aCve, and aTot is aSub plus the aIva already in the row. For
    ''' example, lines of 100.00 and 50.50 with aIva 24.08 give aSub 150.50 and aTot 174.58. Only
    ''' the in-memory table changes; nothing is written back.
    ''' </summary>
    Private Sub Carga_Subtotal()
        If davCdx.Count > 0 Then
            ' One connection stays open for the whole loop, so each document's SUM query reuses it
            ' instead of reconnecting.
            cnnBDOpeCdxIns.ConnectionString = modstrcnnBDOpe
            cnnBDOpeCdxIns.Open()
            intMax = davCdx.Count
            ' intMax is the count before the loop, so the bar takes one step per listed document.
            Parametros_ProgressBar()
            ' A list sorted by an amount would reorder as its rows are rewritten, so the sort is set
            ' aside for the loop and put back after it.
            Dim strOrden As String = davCdx.Sort
            davCdx.Sort = ""
            For intI = 0 To davCdx.Count - 1
                PBar1.PerformStep()
                Try
                    ' Rows are taken through the view, so only the documents that pass the current
                    ' filter are recomputed.
                    dr1 = davCdx(intI).Row
                    Try
                        strClave = dr1("aCve")
                        Try
                            decIvaIns = dr1("aIva")
                        Catch ex As Exception
                            decIvaIns = 0
                        End Try

                        strSum = "SELECT SUM(aExt) FROM vwMov WHERE aCve = " & PreparaStr(strClave)
                        cmdSum = New SqlCommand(strSum, cnnBDOpeCdxIns)
                        Try
                            ' A document with no lines returns DBNull, which fails to convert and
                            ' becomes 0. Its aTot then equals its aIva.
                            decSub = cmdSum.ExecuteScalar()
                        Catch ex As Exception
                            decSub = 0
                        End Try

                        dr1("aSub") = decSub
                        dr1("aIva") = decIvaIns
                        dr1("aTot") = decSub + decIvaIns
                    Catch ex As Exception
                    End Try
                Catch ex As Exception
                    MessageBox.Show(ex.Message.ToString)
                End Try
            Next
            ' Put back only after every row is rewritten, so positions stay fixed while the loop
            ' runs.
            davCdx.Sort = strOrden

            cnnBDOpeCdxIns.Close()
            cnnBDOpeCdxIns.Dispose()
            PBar1.Visible = False

        End If
    End Sub

    ''' <summary>
    ''' Reads the lines of the document in strClave from vwMov. Fill opens the connection itself
    ''' when it is closed and leaves it as it found it. The table is named tabCdxIns, so a lookup of
    ''' tblCdxIns by name does not see these rows.
    ''' </summary>
    Private Sub Carga_RegsFactura()
        Try
            strCdxIns = "SELECT * FROM vwMov WHERE aCve = " & PreparaStr(strClave)
            dapCdxIns.SelectCommand = New SqlCommand(strCdxIns, cnnBDOpeCdxIns)
            dasCdxIns = New DataSet
            dapCdxIns.Fill(dasCdxIns, "tabCdxIns")
            datCdxIns = dasCdxIns.Tables("tabCdxIns")
            If Not dasCdxIns Is Nothing Then
                davCdxIns = New DataView
                davCdxIns = dasCdxIns.Tables("tabCdxIns").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapCdxIns.Dispose()
            dasCdxIns.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Reads vwTipos and then fills cmbTip from it. If the read fails, a message is shown and the
    ''' combo is built from whatever davTip held before.
    ''' </summary>
    Private Sub Cargar_CmbTip()
        Try
            cnnBDOpe.ConnectionString = modstrcnnBDOpe
            cnnBDOpe.Open()
            strTip = "SELECT * FROM vwTipos "
            dapTip.SelectCommand = New SqlCommand(strTip, cnnBDOpe)
            dasTip = New DataSet
            dapTip.Fill(dasTip, "tblTip")
            datTip = dasTip.Tables("tblTip")
            If Not dasTip Is Nothing Then
                davTip = New DataView
                davTip = dasTip.Tables("tblTip").DefaultView
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            dapTip.Dispose()
            dasTip.Dispose()
            cnnBDOpe.Close()
            cnnBDOpe.Dispose()
        End Try
        Carga_CmbTip()
    End Sub

    Private Sub Carga_CmbTip()
        cmbTip.Items.Clear()

        For intI = 0 To davTip.Count - 1
            Try
                dr1 = dasTip.Tables("tblTip").Rows(intI)
                cmbTip.Items.Add(dr1("ades"))
            Catch ex As Exception
            End Try
        Next
        cmbTip.Items.Add("Todos")
    End Sub

    Private Sub Inicializar_filtros()
        ' cmbTipo is set to 0 and disabled, so from this form's own controls the type choice stays
        ' F only.
        cmbTipo.SelectedIndex = 0
        cmbTipo.Enabled = False
        txtNombre.Text = ""
        txtGpo.Text = ""
        txtSel.Text = ""
        modGpo = ""
        modNomGpo = ""
        ' Z rows are shown by default. Ejecuta_Filtro adds them to the filter while this box is
        ' checked.
        chkUpc.Checked = True
        cmbTip.SelectedIndex = modTip
        chkRes.Checked = False
        rad1.Checked = True
        ' Runs last, so the pickers already span every document when the first filter is built.
        Limite_Fechas()
    End Sub

    ''' <summary>
    ''' Turns a value into an SQL or RowFilter literal. Blank or whitespace-only text becomes the
    ''' bare word NULL. Anything else has its quotes doubled, is trimmed and is wrapped in single
    ''' quotes, so AB'C  becomes 'AB''C'.
    ''' </summary>
    Private Function PreparaStr(ByVal strValor As String) As String
        If strValor.Trim = "" Then
            PreparaStr = "NULL"
        Else
            strValor = Replace(strValor, "'", "''")
            PreparaStr = "'" & strValor.Trim & "'"
        End If
    End Function

    ''' <summary>
    ''' Shows the bar and sets its range to 0 through intMax with a step of 1. One PerformStep per
    ''' row therefore fills it exactly, provided intMax was set just before the call.
    ''' </summary>
    Private Sub Parametros_ProgressBar()
        PBar1.Visible = True
        PBar1.Minimum = 0
        PBar1.Maximum = intMax
        PBar1.Value = 0
        PBar1.Step = 1
    End Sub

End Class
