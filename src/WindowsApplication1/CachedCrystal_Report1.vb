Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing
Imports CrystalDecisions
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared

Namespace WindowsApplication1
<ToolboxBitmapAttribute(GetType(CrystalDecisions.Shared.ExportOptions), "report.bmp")> Public Class CachedCrystal_Report1
      Inherits System.ComponentModel.Component
      Implements ICachedReport

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Every instance reports itself as cacheable; assigned values are ignored.
    ''' </summary>
    Public Overridable Overloads Property IsCacheable() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.IsCacheable
      Get
        Return True
      End Get
      Set(ByVal Value As Boolean)
      End Set
    End Property

    ''' <summary>
    ''' False keeps database logon details per cached report instead of sharing them across reports.
    ''' </summary>
    Public Overridable Overloads Property ShareDBLogonInfo() As Boolean Implements CrystalDecisions.ReportSource.ICachedReport.ShareDBLogonInfo
      Get
        Return False
      End Get
      Set(ByVal Value As Boolean)
      End Set
    End Property

    Public Overridable Overloads Property CacheTimeOut() As TimeSpan Implements CrystalDecisions.ReportSource.ICachedReport.CacheTimeOut
      Get
        Return CachedReportConstants.DEFAULT_TIMEOUT
      End Get
      Set(ByVal Value As TimeSpan)
      End Set
    End Property

    ''' <summary>
    ''' Called by the viewer whenever the cache holds no usable copy, so each call builds a fresh
    ''' report.
    ''' </summary>
    Public Overridable Function CreateReport() As ReportDocument Implements CrystalDecisions.ReportSource.ICachedReport.CreateReport
        Dim rpt As Crystal_Report1

        rpt = New Crystal_Report1
        ' The report takes this component's site, so it is unsited whenever this component is
        ' unsited.
        rpt.Site = Site
        Return rpt
    End Function

    Public Overridable Function GetCustomizedCacheKey(ByVal request As RequestContext) As String Implements CrystalDecisions.ReportSource.ICachedReport.GetCustomizedCacheKey
        Dim key As String
        key = Nothing

        ' The key is used by the CrystalReportViewer7 control to match
        ' a request to the cache with the cached report. The
        ' key will automatically be created based on the
        ' parameters of the request. If the reports being cached
        ' vary on factors other than the parameter fields and the
        ' current page number, than the you will need to create a
        ' key unique to the report instance. If you do not need
        ' to customize the cache, you can remove this routine.

        Return key
    End Function
End Class
End Namespace
