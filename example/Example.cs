// Does a report viewer's part: takes each cached report as a report source, prints what it says
// of caching, asks it for a fresh report and prints the report's layout.
using System;
using System.Linq;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.ReportSource;

class Example
{
    static void Main()
    {
        ICachedReport[] sources =
        {
            new CR_DefineFields.CachedCrystalReport1(),
            new ConsoleTester.CachedCrystalReport1(),
            new WindowsApplication1.CachedCrystal_Report1(),
        };
        foreach (ICachedReport source in sources)
        {
            Console.WriteLine(source.GetType().FullName);
            Console.WriteLine("  cacheable: {0}, shares logon info: {1}, cache timeout: {2}",
                source.IsCacheable, source.ShareDBLogonInfo, source.CacheTimeOut);
            Console.WriteLine("  cache key: " + (source.GetCustomizedCacheKey(new RequestContext()) ?? "(default key)"));
            var report = (ReportClass)source.CreateReport();
            Console.WriteLine("  report: " + report.GetType().FullName);
            Console.WriteLine("  sections: " + string.Join(", ", report.ReportDefinition.Sections.Select(s => s.Name)));
            Console.WriteLine("  parameter fields: " + string.Join(", ", report.DataDefinition.ParameterFields.Select(f => f.Name)));
        }
    }
}
