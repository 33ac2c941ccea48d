' Presents the thermo report as a design-time component that a cached-report consumer can query
' through ICachedReport: the consumer reads the caching settings and calls CreateReport to get a
' fresh report document. Each setting is fixed by its getter, and each setter discards the
' assigned value, so changing one means overriding the property in a subclass.
Imports System.ComponentModel
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Namespace Report
''' <summary>
''' The toolbox icon is the "report.bmp" resource looked up beside the ExportOptions type.
''' </summary>
<ToolboxBitmap(GetType(ExportOptions), "report.bmp")> _
Public Class CachedThermoReport
    Inherits Component
    Implements ICachedReport

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Hidden from the property grid and not serialized by the designer, since assigned values are
    ''' never kept.
    ''' </summary>
    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property IsCacheable() As Boolean Implements ICachedReport.IsCacheable
        Get
            Return True
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property ShareDBLogonInfo() As Boolean Implements ICachedReport.ShareDBLogonInfo
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    <BrowsableAttribute(False), DesignerSerializationVisibilityAttribute(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property CacheTimeOut() As TimeSpan Implements ICachedReport.CacheTimeOut
        Get
            ' Always the shared default timeout, whatever was assigned.
            Return CachedReportConstants.DEFAULT_TIMEOUT
        End Get
        Set(ByVal Value As TimeSpan)

        End Set
    End Property

    Public Overridable Function CreateReport() As ReportDocument Implements ICachedReport.CreateReport
        Dim rpt As New ThermoReport
        ' The new report gets this component's site, so it sees the same container services as its
        ' host.
        rpt.Site = Me.Site
        Return rpt
    End Function

    ''' <summary>
    ''' Returns Nothing for every request; no key is built from the request context.
    ''' </summary>
    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements ICachedReport.GetCustomizedCacheKey
        Dim key As String = Nothing
        Return key
    End Function

End Class
End Namespace
