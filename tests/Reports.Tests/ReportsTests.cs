/*
 * Checks two report classes and their cached counterparts: each report keeps a fixed resource name
 * and exposes its layout's sections and parameter fields under the expected names, while each
 * cached report ignores its setters, keeps the default timeout, gives no custom cache key, and
 * creates a new report per call that shares the cached report's Site.
 */
using System;
using System.ComponentModel;
using System.Linq;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using Xunit;

public class ReportsTests
{
    // Used as a viewer uses it: assignments are ignored, and each CreateReport gives a new
    // report of TReport that carries the cached report's Site.
    private static void AssertHandsOutNewReports<TReport>(ICachedReport cached)
    {
        // Each value set is the opposite of what is asserted next, so a setter that took effect
        // would fail the check.
        cached.IsCacheable = false;
        cached.ShareDBLogonInfo = true;
        cached.CacheTimeOut = TimeSpan.Zero;
        Assert.True(cached.IsCacheable);
        Assert.False(cached.ShareDBLogonInfo);
        Assert.Equal(CachedReportConstants.DEFAULT_TIMEOUT, cached.CacheTimeOut);
        Assert.Null(cached.GetCustomizedCacheKey(new RequestContext()));

        // Adding the cached report to a Container gives it a Site; without this both Sites would
        // be null and the NotNull check would fail.
        new Container().Add((IComponent)cached);
        ReportDocument report = cached.CreateReport();
        Assert.IsType<TReport>(report);
        // A second call must yield a different instance, so handing back one shared report would
        // fail here.
        Assert.NotSame(report, cached.CreateReport());
        Assert.NotNull(report.Site);
        Assert.Same(((IComponent)cached).Site, report.Site);
    }

    [Fact]
    public void DefineFieldsReportGivesTheSectionsAndParameterFieldsOfItsLayout()
    {
        var report = new CR_DefineFields.CrystalReport1();
        // The report is expected to ignore this assignment, which the next assertion checks.
        report.ResourceName = "Other.rpt";

        Assert.Equal("CrystalReport1.rpt", report.ResourceName);
        Assert.Equal(new[] { "ReportHeaderSection1", "PageHeaderSection1", "DetailSection1", "ReportFooterSection1", "PageFooterSection1" },
            new[] { report.ReportHeaderSection1, report.PageHeaderSection1, report.DetailSection1, report.ReportFooterSection1, report.PageFooterSection1 }.Select(s => s.Name));
        Assert.Equal(new[] { "myParaField1", "myParaField2", "myParaField3", "myParaField4", "myParaField5", "myParaField6" },
            new[] { report.Parameter_myParaField1, report.Parameter_myParaField2, report.Parameter_myParaField3, report.Parameter_myParaField4, report.Parameter_myParaField5, report.Parameter_myParaField6 }.Select(f => f.Name));
    }

    [Fact]
    public void DefineFieldsCachedReportHandsOutNewReports()
    {
        AssertHandsOutNewReports<CR_DefineFields.CrystalReport1>(new CR_DefineFields.CachedCrystalReport1());
    }

    [Fact]
    public void ConsoleTesterReportGivesTheSectionsOfItsLayout()
    {
        var report = new ConsoleTester.CrystalReport1();
        // Same check as above: the assigned name must not replace the report's own.
        report.ResourceName = "Other.rpt";

        Assert.Equal("CrystalReport1.rpt", report.ResourceName);
        // Names are compared in the order listed, matched by position.
        Assert.Equal(new[] { "Section1", "Section2", "Section3", "Section4", "Section5" },
            new[] { report.Section1, report.Section2, report.Section3, report.Section4, report.Section5 }.Select(s => s.Name));
    }

    [Fact]
    public void ConsoleTesterCachedReportHandsOutNewReports()
    {
        AssertHandsOutNewReports<ConsoleTester.CrystalReport1>(new ConsoleTester.CachedCrystalReport1());
    }
}
