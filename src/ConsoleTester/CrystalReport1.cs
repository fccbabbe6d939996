/*
 * Wraps an embedded Crystal report resource as a report class that exposes its first five sections
 * by position, and adds a component the Crystal caching layer can use to build that report. The
 * cached wrapper returns fixed caching settings, ignores any assignment to them, and creates a
 * fresh report on each CreateReport call.
 */
using System;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;
using CrystalDecisions.Shared;

namespace ConsoleTester
{
    // Report class
    public class CrystalReport1 : ReportClass
    {
        public CrystalReport1()
        {
        }
        public override string ResourceName
        {
            // ReportClass loads the layout from this resource name; the empty setter keeps it
            // fixed.
            get { return "CrystalReport1.rpt"; }
            set {}
        }
        public Section Section1
        {
            // Sections are indexed from zero, so Section1 reads index 0; each getter needs the
            // report to have at least that many sections.
            get { return ReportDefinition.Sections[0]; }
        }
        public Section Section2
        {
            get { return ReportDefinition.Sections[1]; }
        }
        public Section Section3
        {
            get { return ReportDefinition.Sections[2]; }
        }
        public Section Section4
        {
            get { return ReportDefinition.Sections[3]; }
        }
        public Section Section5
        {
            get { return ReportDefinition.Sections[4]; }
        }
    }

    // Strongly-typed cached report class
    public class CachedCrystalReport1 : System.ComponentModel.Component, ICachedReport
    {
        public CachedCrystalReport1()
        {
        }
        public virtual bool IsCacheable
        {
            get { return true; }
            set {}
        }
        public virtual bool ShareDBLogonInfo
        {
            get { return false; }
            set {}
        }
        public virtual TimeSpan CacheTimeOut
        {
            get { return CachedReportConstants.DEFAULT_TIMEOUT; }
            set {}
        }
        // Create a new instance of the strongly-typed report
        public virtual ReportDocument CreateReport()
        {
            CrystalReport1 report;
            report = new CrystalReport1();
            // Passing Site on places the new report in this wrapper's component container.
            report.Site = Site;
            return report;
        }
        // Override to provide customized caching behavior
        public virtual string GetCustomizedCacheKey(RequestContext request)
        {
            // No custom key is supplied here; subclasses can override to return one.
            return null;
        }
    }
}
