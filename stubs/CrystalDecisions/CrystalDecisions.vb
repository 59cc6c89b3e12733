' STAND-IN for the Crystal Reports runtime and viewer, which cannot be had here (a report renderer).
' Only the namespaces, types and members that the program names. A report keeps the layout name it
' was loaded from, its data source and its parameter values; the viewer shows them on the screen.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared
    Public Interface IParameterField
        ReadOnly Property Name As String
    End Interface

    Public Class ExportOptions
    End Class

    Public Class RequestContext
    End Class
End Namespace

Namespace CrystalDecisions.CrystalReports.Engine
    Public Class Section
    End Class

    Public Class ReportDefinition
        ''' <summary>
        ''' This list is always empty, since no layout is ever read; in Crystal Reports it holds the
        ''' sections of the loaded report.
        ''' </summary>
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class ParameterFieldDefinition
        Implements CrystalDecisions.Shared.IParameterField
        Public Property Name As String Implements CrystalDecisions.Shared.IParameterField.Name
        Public Property CurrentValue As Object
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of ParameterFieldDefinition)
    End Class

    Public Class ReportDocument
        Inherits Component

        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
        Public ReadOnly Property FileName As String
        Public ReadOnly Property DataSource As Object
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition

        ''' <summary>Takes the layout's name; the stand-in has no layout to read.</summary>
        Public Sub Load(ByVal filename As String)
            _FileName = filename
        End Sub

        Public Sub SetDataSource(ByVal dataSource As Object)
            _DataSource = dataSource
        End Sub

        Public Sub SetParameterValue(ByVal name As String, ByVal val As Object)
            ' A name the report does not yet hold is added here as a new parameter, whereas
            ' Crystal Reports throws for a parameter that the loaded layout does not define.
            Dim par = DataDefinition.ParameterFields.Find(Function(p) p.Name = name)
            If par Is Nothing Then
                par = New ParameterFieldDefinition With {.Name = name}
                DataDefinition.ParameterFields.Add(par)
            End If
            par.CurrentValue = val
        End Sub
    End Class

    Public Class ReportClass
        Inherits ReportDocument
    End Class
End Namespace

Namespace CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    ''' <summary>Shows a report: its layout name, its parameters and its rows.</summary>
    Public Class CrystalReportViewer
        Inherits UserControl

        Public Property ActiveViewIndex As Integer
        ''' <summary>
        ''' The viewer stores this but never applies it, so every row of the data source is shown;
        ''' Crystal's viewer filters the records by this formula.
        ''' </summary>
        Public Property SelectionFormula As String
        Public Property ViewTimeSelectionFormula As String
        Friend ReadOnly lblReporte As New Label With {.Dock = DockStyle.Top, .Height = 24}
        Friend ReadOnly txtParametros As New TextBox With {.Dock = DockStyle.Top, .Height = 90, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Vertical}
        Friend ReadOnly grdFilas As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False}
        Private rptFuente As Object

        Public Sub New()
            Controls.Add(grdFilas)
            Controls.Add(txtParametros)
            Controls.Add(lblReporte)
        End Sub

        Public Property ReportSource As Object
            Get
                Return rptFuente
            End Get
            Set(ByVal value As Object)
                rptFuente = value
                Dim rpt = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportDocument)
                If rpt Is Nothing Then Return
                lblReporte.Text = rpt.FileName
                txtParametros.Lines = rpt.DataDefinition.ParameterFields.ConvertAll(Function(p) p.Name & ": " & Convert.ToString(p.CurrentValue)).ToArray()
                grdFilas.DataSource = rpt.DataSource
            End Set
        End Property
    End Class
End Namespace
