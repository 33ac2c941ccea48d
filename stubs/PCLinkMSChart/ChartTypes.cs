// Stand-in for the maker's chart library PCLinkMSChart (MS Chart based, not available; replaced with ZedGraph):
// the enums, the colour set and the reading type its chart controls take.
using System;
using System.Drawing;

namespace PCLinkMSChart
{
    /// <summary>
    /// The parameter a chart shows. The numbers are the ones the callers cast (0 Glucose to 6 Hemoglobin).
    /// Para_BP readings carry systolic, diastolic and pulse as slots 0, 1 and 2.
    /// </summary>
    public enum LTParaEnum
    {
        Glucose = 0,
        Ketone = 1,
        Cholesterol = 2,
        UricAcid = 3,
        Lactate = 4,
        Hematocrit = 5,
        Hemoglobin = 6,
        Para_Thermo = 7,
        Para_BP = 8,
    }

    /// <summary>
    /// The unit a chart shows its values in. The numbers are the ones the callers cast (0 mg/dL to 4 g/dL).
    /// </summary>
    public enum MPUnitEnum
    {
        mg_dL = 0,
        mmol_L = 1,
        umol_L = 2,
        Percent = 3,
        g_dL = 4,
        Celsius = 5,
        Fahrenheit = 6,
        mmHg = 7,
    }

    /// <summary>
    /// How the time-of-day chart draws its average: ByHour joins the mean of each clock hour, Avg draws the
    /// mean of all readings as one line.
    /// </summary>
    public enum MPTimeTrendEnum
    {
        ByHour = 0,
        Avg = 1,
    }

    public static class PublicFunction
    {
        /// <summary>
        /// Orientation of an axis title: chartVertic reads bottom to top, chartHorizontal0 is level text.
        /// </summary>
        public enum ChartOrientation
        {
            chartVertic = 1,
            chartHorizontal0 = 3,
        }
    }

    /// <summary>
    /// Colour set shared by every chart: Background fills the plot and the page, BorderSkinPage_Color (when not
    /// transparent) the page around the plot, Border_line the outer frame, Border_Color the plot frame;
    /// TargetRange_1 fills the target band and TargetRange_2 draws its two edges.
    /// </summary>
    public class Chart_Color
    {
        public Color Border_line { get; set; } = Color.Transparent;
        public Color BorderSkinPage_Color { get; set; } = Color.Transparent;
        public bool Border_Skin_Style_3D { get; set; }
        public Color Background { get; set; } = Color.White;
        public Color Y_axis_Title { get; set; } = Color.Black;
        public Color Y_axis_Line { get; set; } = Color.Black;
        public Color Y_axis_Fore { get; set; } = Color.Black;
        public Color X_axis_Title { get; set; } = Color.Black;
        public Color X_axis_Line { get; set; } = Color.Black;
        public Color X_axis_Fore { get; set; } = Color.Black;
        public Color Border_Color { get; set; } = Color.Black;
        public Color TargetRange_1 { get; set; } = Color.FromArgb(190, 200, 130);
        public Color TargetRange_2 { get; set; } = Color.FromArgb(190, 200, 130);
    }

    /// <summary>
    /// One reading in a chart's Para1DataList. Value is in the parameter's base unit: mg/dL for Glucose,
    /// Cholesterol and UricAcid; mmol/L for Ketone and Lactate; % for Hematocrit; g/dL for Hemoglobin; degrees
    /// Celsius for Para_Thermo; mmHg (pulse: beats a minute) for Para_BP. The chart converts it to the unit
    /// ExeQuery asks for. Slot is the meal flag (0 Gen, 1 AC, 2 PC), for Para_BP the series (0 systolic,
    /// 1 diastolic, 2 pulse); Status is the measured status, where 1 is
    /// Lo and 2 is Hi (drawn at the bottom or top edge, Value unused) and any other code is a plain value.
    /// </summary>
    public class ChartRecord
    {
        public ChartRecord(DateTime measureTime, LTParaEnum para, double value, int slot, int status)
        {
            MeasureTime = measureTime;
            Para = para;
            Value = value;
            Slot = slot;
            Status = status;
        }

        public DateTime MeasureTime { get; }
        public LTParaEnum Para { get; }
        public double Value { get; }
        public int Slot { get; }
        public int Status { get; }
    }
}
