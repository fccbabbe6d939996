''' <summary>
''' Tests a report class and its cached wrapper. The report must return a fixed resource name and
''' expose five named sections. The wrapper must ignore assignments to its cache settings, return no
''' custom key, and create a new report on each call that takes the wrapper's site.
''' </summary>
Public Class ReportTests
    <Fact>
    Public Sub ReportGivesTheSectionsOfItsLayout()
        Dim report As New WindowsApplication1.Crystal_Report1()
        report.ResourceName = "CrystalReport1.rpt"

        ' The expected name differs from the one assigned, so the getter must return its own
        ' value, not the one set.
        Assert.Equal("Crystal Report1.rpt", report.ResourceName)
        Assert.Equal({"Section1", "Section2", "Section3", "Section4", "Section5"},
            {report.Section1, report.Section2, report.Section3, report.Section4, report.Section5}.Select(Function(s) s.Name))
    End Sub

    <Fact>
    Public Sub CachedReportHandsOutNewReports()
        Dim cached As ICachedReport = New WindowsApplication1.CachedCrystal_Report1()
        ' These three assignments must have no effect; the asserts below check that the defaults
        ' remain.
        cached.IsCacheable = False
        cached.ShareDBLogonInfo = True
        cached.CacheTimeOut = TimeSpan.Zero
        Assert.True(cached.IsCacheable)
        Assert.False(cached.ShareDBLogonInfo)
        Assert.Equal(CachedReportConstants.DEFAULT_TIMEOUT, cached.CacheTimeOut)
        Assert.Null(cached.GetCustomizedCacheKey(New RequestContext()))

        ' Adding the wrapper to a Container gives it a Site, which each created report must then
        ' share.
        Call New Container().Add(CType(cached, IComponent))
        Dim report = cached.CreateReport()
        Assert.IsType(Of WindowsApplication1.Crystal_Report1)(report)
        Assert.NotSame(report, cached.CreateReport())
        Assert.NotNull(report.Site)
        Assert.Same(CType(cached, IComponent).Site, report.Site)
    End Sub
End Class
