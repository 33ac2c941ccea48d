// Stand-in for the maker's chart library PCLinkMSChart (MS Chart based, not available; replaced with ZedGraph):
// the chart of readings by date.
using System;
using System.Collections.Generic;
using System.Linq;
using ZedGraph;

namespace PCLinkMSChart
{
    /// <summary>
    /// Readings by date from dFrom to dTo. The readings of one day are spaced evenly across that day, in
    /// Para1MaxRecordCountByDate places (the most readings any day holds).
    /// </summary>
    public class LinearTrend : TrendChart
    {
        private DateTime from = DateTime.Today.AddMonths(-1), to = DateTime.Today;

        public LinearTrend(string dateFormat, string timeFormat, Chart_Color colors) : base(dateFormat, timeFormat, colors) { }

        public int Para1MaxRecordCountByDate { get; set; } = 1;

        /// <summary>Shows para from dFrom to dTo (whole days) in unit; joinLine joins each slot's readings.</summary>
        public void ExeQuery(LTParaEnum para, DateTime dFrom, DateTime dTo, MPUnitEnum unit, string unitName, bool joinLine)
        {
            from = dFrom.Date;
            to = dTo.Date;
            JoinPoints = joinLine;
            Query(para, unit, unitName);
        }

        protected override IEnumerable<ChartRecord> InRange(IEnumerable<ChartRecord> readings) =>
            readings.Where(r => r.MeasureTime >= from && r.MeasureTime < to.AddDays(1));

        protected override void SetXAxis(Axis xAxis)
        {
            xAxis.Type = AxisType.Date;
            xAxis.Scale.Min = new XDate(from);
            xAxis.Scale.Max = new XDate(to.AddDays(1));
            xAxis.Scale.Format = DateFormat;
            xAxis.Scale.FontSpec.Angle = 0;
        }

        protected override double[] XPositions(IList<ChartRecord> readings)
        {
            var x = new double[readings.Count];
            foreach (var day in Enumerable.Range(0, readings.Count).GroupBy(i => readings[i].MeasureTime.Date))
            {
                // Readings taken at the same time (a blood pressure's three values) share their place.
                var times = day.Select(i => readings[i].MeasureTime).Distinct().ToList();
                int places = Math.Max(Para1MaxRecordCountByDate, times.Count);
                foreach (int i in day)
                    x[i] = XDate.DateTimeToXLDate(day.Key) + (times.IndexOf(readings[i].MeasureTime) + 0.5) / places;
            }
            return x;
        }
    }
}
