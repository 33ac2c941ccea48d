// Stand-in for the maker's chart library PCLinkMSChart (MS Chart based, not available; replaced with ZedGraph):
// what LinearTrend, LinearTrendByTime and LinearTrendByWeek share, drawn on a ZedGraph pane.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using ZedGraph;

namespace PCLinkMSChart
{
    /// <summary>
    /// A chart control. The caller hands in the readings (Para1DataList), slot, names, titles and target band,
    /// picks parameter and unit with ExeQuery, then draws with showChart; getImage gives the drawn chart as PNG.
    /// </summary>
    public abstract class TrendChart : UserControl
    {
        private static readonly Color[] SlotColors = { Color.FromArgb(0, 112, 192), Color.FromArgb(237, 125, 49), Color.FromArgb(84, 150, 50), Color.FromArgb(128, 100, 162) };
        protected static readonly Color AverageColor = Color.FromArgb(200, 30, 30);

        protected readonly string DateFormat;
        protected readonly string TimeFormat;
        private readonly Chart_Color colors;
        private readonly ZedGraphControl graph = new ZedGraphControl { Dock = DockStyle.Fill };

        private int slot = 99;
        private string[] slotNames = { "Gen", "AC", "PC" };
        private string[] hiLoNames = { "Lo", "Hi" };
        private string xTitle = "", yTitle = "";
        private int[] xTitleMargin = new int[4], yTitleMargin = new int[4];
        private PublicFunction.ChartOrientation yOrientation = PublicFunction.ChartOrientation.chartVertic;
        private PublicFunction.ChartOrientation xOrientation = PublicFunction.ChartOrientation.chartHorizontal0;
        private string p1Para;
        private float targetLow, targetHigh;
        private string targetLabel;
        private LTParaEnum? para;

        protected MPUnitEnum Unit;
        protected string UnitName = "";
        /// <summary>Whether each reading is drawn, and whether a slot's readings are joined by a line.</summary>
        protected bool ShowPoints = true, JoinPoints;

        protected TrendChart(string dateFormat, string timeFormat, Chart_Color colors)
        {
            DateFormat = dateFormat;
            TimeFormat = timeFormat;
            this.colors = colors ?? new Chart_Color();
            Size = new Size(684, 398);
            graph.IsShowPointValues = true;
            graph.PointValueEvent += (sender, pane, curve, index) => curve[index].Tag as string;
            Controls.Add(graph);
        }

        /// <summary>All readings the page fetched; ExeQuery picks the parameter to show.</summary>
        public List<ChartRecord> Para1DataList { get; set; } = new List<ChartRecord>();

        /// <summary>99 draws each slot as its own series; any other value draws only that slot.</summary>
        public void setSlotisAll(int slot) => this.slot = slot;

        /// <summary>Series names for slots 0, 1, 2 (Gen, AC, PC).</summary>
        public void setSlotName(params string[] names) => slotNames = names;

        /// <summary>Legend names for Lo and Hi readings.</summary>
        public void setHiLoName(params string[] names) => hiLoNames = names;

        /// <summary>Axis titles, each with its margins in pixels (left, top, right, bottom).</summary>
        public void setAxisTitle(string xTitle, int xLeft, int xTop, int xRight, int xBottom, string yTitle, int yLeft, int yTop, int yRight, int yBottom)
        {
            this.xTitle = xTitle;
            this.yTitle = yTitle;
            xTitleMargin = new[] { xLeft, xTop, xRight, xBottom };
            yTitleMargin = new[] { yLeft, yTop, yRight, yBottom };
        }

        public void setAxisTitle_Orientation(PublicFunction.ChartOrientation yOrientation, PublicFunction.ChartOrientation xOrientation)
        {
            this.yOrientation = yOrientation;
            this.xOrientation = xOrientation;
        }

        /// <summary>The parameter name: the chart's title. The target band is drawn only once it is set.</summary>
        public string setShowP1Para { set => p1Para = value; }

        /// <summary>Target band in the unit ExeQuery shows; low = high = 0 draws none.</summary>
        public void setPara1TargetRange(float low, float high, string label)
        {
            targetLow = low;
            targetHigh = high;
            targetLabel = label;
        }

        protected void Query(LTParaEnum para, MPUnitEnum unit, string unitName)
        {
            this.para = para;
            Unit = unit;
            UnitName = unitName ?? "";
        }

        public void showChart()
        {
            Build(graph.GraphPane);
            graph.Invalidate();
        }

        /// <summary>The chart as drawn by showChart, as PNG bytes of the control's size.</summary>
        public byte[] getImage()
        {
            using (Bitmap image = graph.GraphPane.GetImage(Width, Height, 96f))
            using (var stream = new MemoryStream())
            {
                image.Save(stream, ImageFormat.Png);
                return stream.ToArray();
            }
        }

        /// <summary>Sets the X axis and its range.</summary>
        protected abstract void SetXAxis(Axis xAxis);

        /// <summary>Readings of the queried parameter that fall in the chart's range, oldest first.</summary>
        protected virtual IEnumerable<ChartRecord> InRange(IEnumerable<ChartRecord> readings) => readings;

        /// <summary>X position of each reading, in the order given.</summary>
        protected abstract double[] XPositions(IList<ChartRecord> readings);

        /// <summary>Adds what the chart draws beside the readings (averages), from the plain values.</summary>
        protected virtual void AddExtras(GraphPane pane, IList<ChartRecord> readings, double[] x, double[] y) { }

        protected string Format(double value) => value.ToString(Unit == MPUnitEnum.mg_dL || Unit == MPUnitEnum.umol_L || Unit == MPUnitEnum.mmHg ? "F0" : "F1") + " " + UnitName;

        protected string PointText(ChartRecord reading, string text) =>
            reading.MeasureTime.ToString(DateFormat) + " " + reading.MeasureTime.ToString(TimeFormat) + "  " + text;

        /// <summary>Base unit to the unit asked for (mg/dL to mmol/L or umol/L, Celsius to Fahrenheit).</summary>
        protected double Convert(double value)
        {
            switch (Unit)
            {
                case MPUnitEnum.mmol_L when para == LTParaEnum.Glucose: return value / 18.0;
                case MPUnitEnum.mmol_L when para == LTParaEnum.Cholesterol: return value / 38.67;
                case MPUnitEnum.mmol_L when para == LTParaEnum.UricAcid: return value / 16.81;
                case MPUnitEnum.umol_L when para == LTParaEnum.UricAcid: return value * 59.48;
                case MPUnitEnum.Fahrenheit: return value * 9 / 5 + 32;
                default: return value;
            }
        }

        private void Build(GraphPane pane)
        {
            pane.CurveList.Clear();
            pane.GraphObjList.Clear();
            if (Width > 0 && Height > 0) pane.Rect = new RectangleF(0, 0, Width, Height);
            Style(pane);

            IList<ChartRecord> readings = para == null ? new List<ChartRecord>() :
                InRange((Para1DataList ?? new List<ChartRecord>()).Where(r => r.Para == para && (slot == 99 || r.Slot == slot)).OrderBy(r => r.MeasureTime)).ToList();
            double[] x = XPositions(readings);
            var values = new List<double>();
            var plain = new List<int>();
            for (int i = 0; i < readings.Count; i++)
                if (readings[i].Status != 1 && readings[i].Status != 2) plain.Add(i);

            foreach (var group in plain.GroupBy(i => readings[i].Slot).OrderBy(g => g.Key))
            {
                string name = group.Key >= 0 && group.Key < slotNames.Length ? slotNames[group.Key] : group.Key.ToString();
                var points = new PointPairList();
                foreach (int i in group)
                {
                    double y = Convert(readings[i].Value);
                    values.Add(y);
                    points.Add(x[i], y, PointText(readings[i], Format(y)));
                }
                LineItem curve = pane.AddCurve(name, points, SlotColors[Math.Abs(group.Key) % SlotColors.Length], SymbolType.Circle);
                curve.Symbol.Fill = new Fill(curve.Color);
                curve.Symbol.Size = 6;
                curve.Symbol.IsVisible = ShowPoints;
                curve.Line.IsVisible = JoinPoints;
                if (!ShowPoints && !JoinPoints) curve.Label.IsVisible = false;
            }
            AddExtras(pane, plain.Select(i => readings[i]).ToList(), plain.Select(i => x[i]).ToArray(), plain.Select(i => Convert(readings[i].Value)).ToArray());

            bool band = !string.IsNullOrEmpty(p1Para) && targetHigh > targetLow;
            double low = targetLow, high = targetHigh;
            if (band) values.AddRange(new[] { low, high });
            double min = values.Count > 0 ? values.Min() : 0, max = values.Count > 0 ? values.Max() : 1;
            double pad = max > min ? (max - min) * 0.1 : Math.Max(Math.Abs(max) * 0.1, 1);
            min = min >= 0 && min - pad < 0 ? 0 : min - pad;
            max += pad;
            pane.YAxis.Scale.Min = min;
            pane.YAxis.Scale.Max = max;

            if (band)
            {
                var box = new BoxObj(0, high, 1, high - low, Color.Empty, Color.FromArgb(110, colors.TargetRange_1)) { ZOrder = ZOrder.E_BehindCurves, IsClippedToChartRect = true };
                box.Location.CoordinateFrame = CoordType.XChartFractionYScale;
                pane.GraphObjList.Add(box);
                foreach (double edge in new[] { low, high })
                {
                    var line = new LineObj(colors.TargetRange_2, 0, edge, 1, edge) { ZOrder = ZOrder.E_BehindCurves, IsClippedToChartRect = true };
                    line.Location.CoordinateFrame = CoordType.XChartFractionYScale;
                    line.Line.Width = 2;
                    pane.GraphObjList.Add(line);
                }
                LineItem key = pane.AddCurve(targetLabel, new PointPairList(), colors.TargetRange_1, SymbolType.None);
                key.Line.Width = 8;
            }

            // Lo and Hi readings have no value to plot: they sit just inside the bottom and top edges.
            for (int status = 1; status <= 2; status++)
            {
                var points = new PointPairList();
                for (int i = 0; i < readings.Count; i++)
                    if (readings[i].Status == status)
                        points.Add(x[i], status == 1 ? min + (max - min) * 0.03 : max - (max - min) * 0.03, PointText(readings[i], hiLoNames.ElementAtOrDefault(status - 1)));
                if (points.Count == 0) continue;
                LineItem curve = pane.AddCurve(hiLoNames.ElementAtOrDefault(status - 1), points, Color.FromArgb(150, 0, 0), status == 1 ? SymbolType.TriangleDown : SymbolType.Triangle);
                curve.Symbol.Fill = new Fill(curve.Color);
                curve.Symbol.Size = 8;
                curve.Line.IsVisible = false;
            }

            pane.AxisChange();
        }

        private void Style(GraphPane pane)
        {
            pane.IsFontsScaled = false;
            bool page = colors.BorderSkinPage_Color.A > 0;
            pane.Fill = colors.Border_Skin_Style_3D ? new Fill(Color.White, page ? colors.BorderSkinPage_Color : colors.Background, 90f) : new Fill(page ? colors.BorderSkinPage_Color : colors.Background);
            pane.Border.IsVisible = colors.Border_line.A > 0;
            pane.Border.Color = colors.Border_line;
            pane.Border.Width = colors.Border_Skin_Style_3D ? 3 : 1;
            pane.Chart.Fill = new Fill(colors.Background);
            pane.Chart.Border.Color = colors.Border_Color;
            pane.Title.Text = p1Para ?? "";
            pane.Title.IsVisible = !string.IsNullOrEmpty(p1Para);
            pane.Title.FontSpec.Size = 12;
            pane.Legend.Position = LegendPos.Bottom;
            pane.Legend.FontSpec.Size = 9;
            pane.Legend.Border.IsVisible = false;
            pane.Legend.Fill = new Fill(Color.Transparent);
            pane.Margin.Left = 10 + yTitleMargin[0];
            pane.Margin.Bottom = 10 + xTitleMargin[3];

            Axis[] axes = { pane.XAxis, pane.YAxis };
            foreach (Axis axis in axes)
            {
                bool isX = axis == pane.XAxis;
                axis.Title.Text = isX ? xTitle : yTitle;
                axis.Title.FontSpec.Size = 10;
                axis.Title.FontSpec.FontColor = isX ? colors.X_axis_Title : colors.Y_axis_Title;
                // The axis title is drawn in the axis' own frame, where the Y title already reads bottom to top.
                bool vertical = (isX ? xOrientation : yOrientation) == PublicFunction.ChartOrientation.chartVertic;
                axis.Title.FontSpec.Angle = vertical == isX ? 90 : 0;
                // The margin that faces the axis widens the gap between title and tick labels.
                axis.Title.Gap = 0.3f + (isX ? xTitleMargin[1] : yTitleMargin[2]) / (axis.Title.FontSpec.Size * 96f / 72f);
                axis.Color = isX ? colors.X_axis_Line : colors.Y_axis_Line;
                axis.MajorTic.Color = axis.Color;
                axis.MinorTic.Color = axis.Color;
                axis.Scale.FontSpec.Size = 9;
                axis.Scale.FontSpec.FontColor = isX ? colors.X_axis_Fore : colors.Y_axis_Fore;
                axis.MajorGrid.IsVisible = true;
                axis.MajorGrid.Color = Color.FromArgb(210, 210, 210);
            }
            pane.YAxis.Scale.MinAuto = pane.YAxis.Scale.MaxAuto = false;
            pane.YAxis.Scale.MagAuto = false;
            SetXAxis(pane.XAxis);
        }
    }
}
