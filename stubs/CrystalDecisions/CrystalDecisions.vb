' Stand-in for the Crystal Reports engine and its Windows Forms viewer, a renderer that no package
' registry here serves. It holds only the members 002_MineTia uses; the viewer renders nothing and
' shows which report it was handed.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace CrystalDecisions.Shared
    Public Interface IParameterField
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
        Public ReadOnly Property Sections As New List(Of Section)
    End Class

    Public Class DataDefinition
        Public ReadOnly Property ParameterFields As New List(Of CrystalDecisions.Shared.IParameterField)
    End Class

    Public Class ReportDocument
        Inherits Component
        Public ReadOnly Property ReportDefinition As New ReportDefinition
        Public ReadOnly Property DataDefinition As New DataDefinition
    End Class

    ''' <summary>
    ''' A report compiled into the program; the generated classes name its embedded .rpt.
    ''' </summary>
    Public MustInherit Class ReportClass
        Inherits ReportDocument
        Public Overridable Property ResourceName As String
        Public Overridable Property NewGenerator As Boolean
        Public Overridable Property FullResourceName As String
    End Class
End Namespace

Namespace CrystalDecisions.ReportSource
    Public Interface ICachedReport
        Property IsCacheable As Boolean
        Property ShareDBLogonInfo As Boolean
        Property CacheTimeOut As TimeSpan
        Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument
        Function GetCustomizedCacheKey(request As CrystalDecisions.Shared.RequestContext) As String
    End Interface

    Public Class CachedReportConstants
        Public Shared ReadOnly DEFAULT_TIMEOUT As TimeSpan = TimeSpan.FromHours(6)
    End Class
End Namespace

Namespace CrystalDecisions.Windows.Forms
    ''' <summary>
    ''' Shows the name of the report in ReportSource instead of rendering it.
    ''' </summary>
    Public Class CrystalReportViewer
        Inherits Panel
        Private ReadOnly caption As New Label With {.Dock = DockStyle.Fill, .TextAlign = Drawing.ContentAlignment.MiddleCenter}
        Private source As Object

        Public Sub New()
            Controls.Add(caption)
        End Sub

        Public Property ActiveViewIndex As Integer
        Public Property ToolPanelWidth As Integer

        Public Property ReportSource As Object
            Get
                Return source
            End Get
            Set(value As Object)
                source = value
                Dim report = TryCast(value, CrystalDecisions.CrystalReports.Engine.ReportClass)
                caption.Text = If(report Is Nothing, "", "Report: " & report.ResourceName)
            End Set
        End Property
    End Class
End Namespace
