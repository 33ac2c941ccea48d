// Stand-in for the maker's chart library PCLinkMSChart (MS Chart based, not available; replaced with ZedGraph):
// the chart of readings by weekday, with the average of each day.
using System;
using System.Collections.Generic;
using System.Linq;
using ZedGraph;

namespace PCLinkMSChart
{
    /// <summary>
    /// Readings placed by weekday, Monday first (the order of setWeekList), spread across their day's column by
    /// time of day, with a line through each weekday's average.
    /// </summary>
    public class LinearTrendByWeek : TrendChart
    {
        private List<string> weekList = Enumerable.Range(1, 7).Select(d => System.Globalization.DateTimeFormatInfo.CurrentInfo.AbbreviatedDayNames[d % 7]).ToList();
        private string averageName = "AVG";
        private bool showAverage;

        public LinearTrendByWeek(string dateFormat, string timeFormat, Chart_Color colors) : base(dateFormat, timeFormat, colors) { }

        /// <summary>The seven weekday names, Monday to Sunday.</summary>
        public List<string> setWeekList { set => weekList = value; }

        /// <summary>Legend name of the average line.</summary>
        public string setShowAverage { set => averageName = value; }

        /// <summary>Shows para in unit; showPoints draws each reading, showAverage the weekday averages.</summary>
        public void ExeQuery(LTParaEnum para, MPUnitEnum unit, string unitName, bool showPoints, bool showAverage)
        {
            ShowPoints = showPoints;
            this.showAverage = showAverage;
            Query(para, unit, unitName);
        }

        private static int Column(ChartRecord reading) => ((int)reading.MeasureTime.DayOfWeek + 6) % 7 + 1;

        protected override void SetXAxis(Axis xAxis)
        {
            xAxis.Type = AxisType.Linear;
            xAxis.Scale.Min = 0.5;
            xAxis.Scale.Max = 7.5;
            xAxis.Scale.MajorStep = 1;
            xAxis.Scale.MinorStep = 1;
            xAxis.ScaleFormatEvent -= DayName;
            xAxis.ScaleFormatEvent += DayName;
        }

        private string DayName(GraphPane pane, Axis axis, double value, int index) => weekList.ElementAtOrDefault((int)Math.Round(value) - 1) ?? "";

        protected override double[] XPositions(IList<ChartRecord> readings) =>
            readings.Select(r => Column(r) + (r.MeasureTime.TimeOfDay.TotalDays - 0.5) * 0.7).ToArray();

        protected override void AddExtras(GraphPane pane, IList<ChartRecord> readings, double[] x, double[] y)
        {
            if (!showAverage || readings.Count == 0) return;
            var points = new PointPairList();
            foreach (var day in Enumerable.Range(0, readings.Count).GroupBy(i => Column(readings[i])).OrderBy(g => g.Key))
            {
                double mean = day.Average(i => y[i]);
                points.Add(day.Key, mean, averageName + " " + weekList.ElementAtOrDefault(day.Key - 1) + "  " + Format(mean));
            }
            LineItem curve = pane.AddCurve(averageName, points, AverageColor, SymbolType.Diamond);
            curve.Line.Width = 2;
            curve.Symbol.Fill = new Fill(AverageColor);
        }
    }
}
