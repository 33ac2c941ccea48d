// Stand-in for the maker's chart library PCLinkMSChart (MS Chart based, not available; replaced with ZedGraph):
// the chart of readings by time of day, with their average.
using System;
using System.Collections.Generic;
using System.Linq;
using ZedGraph;

namespace PCLinkMSChart
{
    /// <summary>
    /// Readings placed by time of day over 24 hours, whatever their date, with an average line (TimeStyle).
    /// </summary>
    public class LinearTrendByTime : TrendChart
    {
        private static readonly DateTime Day = new DateTime(2000, 1, 1);
        private string averageName = "AVG";
        private bool showAverage;

        public LinearTrendByTime(string dateFormat, string timeFormat, Chart_Color colors) : base(dateFormat, timeFormat, colors) { }

        public MPTimeTrendEnum TimeStyle { get; set; }

        /// <summary>Legend name of the average line.</summary>
        public string setShowAverage { set => averageName = value; }

        /// <summary>Shows para in unit; showPoints draws each reading, showAverage the average line.</summary>
        public void ExeQuery(LTParaEnum para, MPUnitEnum unit, string unitName, bool showPoints, bool showAverage)
        {
            ShowPoints = showPoints;
            this.showAverage = showAverage;
            Query(para, unit, unitName);
        }

        protected override void SetXAxis(Axis xAxis)
        {
            xAxis.Type = AxisType.Date;
            xAxis.Scale.Min = new XDate(Day);
            xAxis.Scale.Max = new XDate(Day.AddDays(1));
            xAxis.Scale.Format = TimeFormat;
            xAxis.Scale.MajorUnit = DateUnit.Hour;
            xAxis.Scale.MajorStep = 2;
            xAxis.Scale.MinorUnit = DateUnit.Hour;
            xAxis.Scale.MinorStep = 1;
        }

        protected override double[] XPositions(IList<ChartRecord> readings) =>
            readings.Select(r => XDate.DateTimeToXLDate(Day) + r.MeasureTime.TimeOfDay.TotalDays).ToArray();

        protected override void AddExtras(GraphPane pane, IList<ChartRecord> readings, double[] x, double[] y)
        {
            if (!showAverage || readings.Count == 0) return;
            var points = new PointPairList();
            if (TimeStyle == MPTimeTrendEnum.ByHour)
            {
                foreach (var hour in Enumerable.Range(0, readings.Count).GroupBy(i => readings[i].MeasureTime.Hour).OrderBy(g => g.Key))
                {
                    double mean = hour.Average(i => y[i]);
                    points.Add(new XDate(Day.AddHours(hour.Key + 0.5)), mean, averageName + " " + hour.Key.ToString("00") + "h  " + Format(mean));
                }
            }
            else
            {
                double mean = y.Average();
                points.Add(new XDate(Day), mean, averageName + "  " + Format(mean));
                points.Add(new XDate(Day.AddDays(1)), mean, averageName + "  " + Format(mean));
            }
            LineItem curve = pane.AddCurve(TimeStyle == MPTimeTrendEnum.Avg ? averageName + " " + Format(y.Average()) : averageName, points, AverageColor, SymbolType.Diamond);
            curve.Line.Width = 2;
            curve.Symbol.Fill = new Fill(AverageColor);
            curve.Symbol.IsVisible = TimeStyle == MPTimeTrendEnum.ByHour;
        }
    }
}
