// Stand-in for CrystalDecisions.ReportSource.CachedReportConstants of the Crystal Reports runtime: the default time
// a cached report is kept.
using System;

namespace CrystalDecisions.ReportSource
{
    public class CachedReportConstants
    {
        public static readonly TimeSpan DEFAULT_TIMEOUT = TimeSpan.FromMinutes(10);
    }
}
