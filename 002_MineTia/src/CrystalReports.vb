''' <summary>
''' Wraps three embedded report definitions as strongly typed report classes. Each one is paired
''' with a component that a report source can use to build and cache it. Each report class
''' hard-codes its resource names. It exposes its layout sections and parameter fields only by their
''' position in the loaded definition, so the property names stay accurate only while the .rpt
''' layout keeps that order. The cached companions return fixed caching settings and hand back a
''' fresh report carrying their own Site. They leave the choice of cache key to the report source by
''' returning Nothing. Every setter here discards assignments.
''' </summary>
Public Class CrystalReport1
Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

''' <summary>
''' Adds nothing to the base constructor; which definition gets loaded depends on the resource-name
''' overrides below.
''' </summary>
Public Sub New()
MyBase.New
End Sub

''' <summary>
''' Short file name of the embedded .rpt; the setter ignores assignments, so this value cannot be
''' changed at run time.
''' </summary>
Public Overrides Property ResourceName() As String
Get
Return "CrystalReport1.rpt"
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Fixed at True; assignments are discarded, so the base class always reads True whatever a caller
''' sets.
''' </summary>
Public Overrides Property NewGenerator() As Boolean
Get
Return true
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Manifest resource name, which is the root namespace followed by the file name; if either the
''' root namespace or the .rpt file name changes, this string must be updated to match.
''' </summary>
Public Overrides Property FullResourceName() As String
Get
Return "MineTia.CrystalReport1.rpt"
End Get
Set
'Do nothing
End Set
End Property

''' <summary>
''' Browsable(False) hides the accessor from the property grid, and Hidden keeps the designer from
''' writing it into generated code; the same pair decorates every section and parameter accessor.
''' </summary>
<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Index 0 is the first section in layout order; each accessor hard-codes its position, so
' inserting or removing a section in the .rpt shifts every later index.
Return Me.ReportDefinition.Sections(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(2)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(3)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Third of three nested group headers, which occupy indices 2 to 4.
Return Me.ReportDefinition.Sections(4)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Index 5 lies between the headers and their footers: two leading sections plus three headers
' gives 5.
Return Me.ReportDefinition.Sections(5)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Footers run in reverse nesting order, with GroupFooterSection3 at 6, 2 at 7 and 1 at 8; this
' mirrors headers 1 to 3 at indices 2 to 4.
Return Me.ReportDefinition.Sections(6)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(7)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(8)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(9)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Last of eleven sections, indices 0 to 10; a definition with fewer sections has no section at
' this position.
Return Me.ReportDefinition.Sections(10)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Job_Name() As CrystalDecisions.Shared.IParameterField
Get
' Parameter fields are also read by position: 0 is job name, 1 is start date and 2 is end date, in
' the order of the definition's parameter collection.
Return Me.DataDefinition.ParameterFields(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Start_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_End_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(2)
End Get
End Property
End Class

''' <summary>
''' Component wrapper that a report source can hold and ask for a cacheable CrystalReport1; the
''' toolbox bitmap is taken from the ExportOptions type's assembly.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport1
Inherits Global.System.ComponentModel.Component
Implements CrystalDecisions.ReportSource.ICachedReport

''' <summary>
''' Always True, so instances built by CreateReport may be kept in the report cache; the setter
''' ignores assignments.
''' </summary>
Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
Get
Return true
End Get
Set
'do nothing
End Set
End Property

''' <summary>
''' Always False; the setter ignores assignments, so logon sharing cannot be switched on through
''' this property.
''' </summary>
Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
Get
Return false
End Get
Set
'do nothing
End Set
End Property

''' <summary>
''' Uses the library's default timeout constant rather than a span of its own; assignments are
''' discarded.
''' </summary>
Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
Get
Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
End Get
Set
'do nothing
End Set
End Property

Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
' Builds a fresh CrystalReport1 on every call; any reuse of instances is left to the caching
' report source.
Dim rpt As CrystalReport1 = New CrystalReport1
' Copies this component's Site onto the new report so both belong to the same container; outside a
' container, Site is Nothing and is copied as such.
rpt.Site = Me.Site
Return rpt
End Function

Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
' The request argument is never read, so every request gets the same Nothing result.
Dim key As String = Nothing

'The default cache Key is produced by CrystalReportSource
'if the ReportDocument property is set, default implementation is to use
'ReportDocument.Name property as the cache key. In the case the Report
'Is opened using the Load method, the default key will be produced by
'CrystalReportSource.
'if you would like to have you own cache key then provide
'implementation for this method to produce the key
'return the customized cache key
Return key
End Function
End Class

''' <summary>
''' Same pattern as CrystalReport1 but with one group level, so its layout has seven sections
''' instead of eleven.
''' </summary>
Public Class CrystalReport2
Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

Public Sub New()
MyBase.New
End Sub

Public Overrides Property ResourceName() As String
Get
' Distinct resource names keep each report class tied to its own embedded definition.
Return "CrystalReport2.rpt"
End Get
Set
'Do nothing
End Set
End Property

Public Overrides Property NewGenerator() As Boolean
Get
Return true
End Get
Set
'Do nothing
End Set
End Property

Public Overrides Property FullResourceName() As String
Get
Return "MineTia.CrystalReport2.rpt"
End Get
Set
'Do nothing
End Set
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
' The only group header, at index 2.
Return Me.ReportDefinition.Sections(2)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' With one header, this section sits at index 3, two places earlier than its namesake in
' CrystalReport1.
Return Me.ReportDefinition.Sections(3)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
' The single group footer follows directly at index 4; Section4 comes next at 5 and Section5 at 6,
' the last index.
Return Me.ReportDefinition.Sections(4)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(5)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(6)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Job_Name() As CrystalDecisions.Shared.IParameterField
Get
' Uses the same parameter positions 0 to 2 as CrystalReport1, so code that fills job name, start
' date and end date by index fits both reports.
Return Me.DataDefinition.ParameterFields(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Start_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_End_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(2)
End Get
End Property
End Class

''' <summary>
''' Cache companion for CrystalReport2; it matches CachedCrystalReport1 apart from the report type
''' it creates.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport2
Inherits Global.System.ComponentModel.Component
Implements CrystalDecisions.ReportSource.ICachedReport

Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
Get
Return true
End Get
Set
'do nothing
End Set
End Property

Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
Get
Return false
End Get
Set
'do nothing
End Set
End Property

Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
Get
Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
End Get
Set
'do nothing
End Set
End Property

Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
' Builds a CrystalReport2; this line and the declared type are the only differences from the first
' companion.
Dim rpt As CrystalReport2 = New CrystalReport2
rpt.Site = Me.Site
Return rpt
End Function

Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
' Nothing is returned for every request, just as in the first companion.
Dim key As String = Nothing

'The default cache Key is produced by CrystalReportSource
'if the ReportDocument property is set, default implementation is to use
'ReportDocument.Name property as the cache key. In the case the Report
'Is opened using the Load method, the default key will be produced by
'CrystalReportSource.
'if you would like to have you own cache key then provide
'implementation for this method to produce the key
'return the customized cache key
Return key
End Function
End Class

''' <summary>
''' Same eleven-section, three-group layout as CrystalReport1, plus a fourth parameter field.
''' </summary>
Public Class CrystalReport3
Inherits CrystalDecisions.CrystalReports.Engine.ReportClass

Public Sub New()
MyBase.New
End Sub

Public Overrides Property ResourceName() As String
Get
Return "CrystalReport3.rpt"
End Get
Set
'Do nothing
End Set
End Property

Public Overrides Property NewGenerator() As Boolean
Get
Return true
End Get
Set
'Do nothing
End Set
End Property

Public Overrides Property FullResourceName() As String
Get
Return "MineTia.CrystalReport3.rpt"
End Get
Set
'Do nothing
End Set
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(2)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(3)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupHeaderSection3() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(4)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section3() As CrystalDecisions.CrystalReports.Engine.Section
Get
' As in CrystalReport1, index 5 follows the headers at 2 to 4 and precedes the footers at 6 to 8.
Return Me.ReportDefinition.Sections(5)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection3() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(6)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection2() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(7)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property GroupFooterSection1() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(8)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section4() As CrystalDecisions.CrystalReports.Engine.Section
Get
Return Me.ReportDefinition.Sections(9)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Section5() As CrystalDecisions.CrystalReports.Engine.Section
Get
' Index 10 again marks the last of eleven sections.
Return Me.ReportDefinition.Sections(10)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Job_Name() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(0)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Start_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(1)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_End_Date() As CrystalDecisions.Shared.IParameterField
Get
Return Me.DataDefinition.ParameterFields(2)
End Get
End Property

<Global.System.ComponentModel.Browsable(false),Global.System.ComponentModel.DesignerSerializationVisibility(Global.System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
Public ReadOnly Property Parameter_Filter_Path() As CrystalDecisions.Shared.IParameterField
Get
' Index 3 is one past the three parameters shared with the other reports; a definition with only
' three parameters has no field at this position.
Return Me.DataDefinition.ParameterFields(3)
End Get
End Property
End Class

''' <summary>
''' Cache companion for CrystalReport3, with the same caching settings as the other two companions.
''' </summary>
<Global.System.Drawing.ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> _
Public Class CachedCrystalReport3
Inherits Global.System.ComponentModel.Component
Implements CrystalDecisions.ReportSource.ICachedReport

Public Overridable Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
Get
Return true
End Get
Set
'do nothing
End Set
End Property

Public Overridable Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
Get
Return false
End Get
Set
'do nothing
End Set
End Property

Public Overridable Property CacheTimeOut() As System.TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
Get
Return CrystalDecisions.ReportSource.CachedReportConstants.DEFAULT_TIMEOUT
End Get
Set
'do nothing
End Set
End Property

Public Overridable Function CreateReport() As CrystalDecisions.CrystalReports.Engine.ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
Dim rpt As CrystalReport3 = New CrystalReport3
' Site is copied as in the other companions, so a Nothing Site remains Nothing.
rpt.Site = Me.Site
Return rpt
End Function

Public Overridable Function GetCustomizedCacheKey(ByVal request As CrystalDecisions.Shared.RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
' The key is Nothing for every request, so the report source's default key applies here too.
Dim key As String = Nothing

'The default cache Key is produced by CrystalReportSource
'if the ReportDocument property is set, default implementation is to use
'ReportDocument.Name property as the cache key. In the case the Report
'Is opened using the Load method, the default key will be produced by
'CrystalReportSource.
'if you would like to have you own cache key then provide
'implementation for this method to produce the key
'return the customized cache key
Return key
End Function
End Class
