// Stand-in for CrystalDecisions.ReportSource.ICachedReport of the Crystal Reports runtime: the members a generated
// cached-report class (Report/CachedThermoReport.vb) implements.
using System;
using CrystalDecisions.CrystalReports.Engine;
using CrystalDecisions.Shared;

namespace CrystalDecisions.ReportSource
{
    /// <summary>
    /// A report that can be kept in a cache: whether it may be, for how long, and how a new copy is made.
    /// </summary>
    public interface ICachedReport
    {
        bool IsCacheable { get; set; }

        bool ShareDBLogonInfo { get; set; }

        TimeSpan CacheTimeOut { get; set; }

        ReportDocument CreateReport();

        string GetCustomizedCacheKey(RequestContext request);
    }
}
