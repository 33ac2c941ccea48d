// Stand-in for CrystalDecisions.CrystalReports.Engine.ReportDocument of the Crystal Reports runtime: it keeps the data
// and parameter values a page hands in, for CrystalReportViewer to show; there is no report layout.
using System.Collections.Specialized;
using System.ComponentModel;
using System.Data;

namespace CrystalDecisions.CrystalReports.Engine
{
    /// <summary>
    /// A report: the data set it is bound to and its parameter values, kept in the order they were first set.
    /// </summary>
    public class ReportDocument : Component
    {
        internal DataSet DataSource { get; private set; }

        internal OrderedDictionary ParameterValues { get; } = new OrderedDictionary();

        /// <summary>
        /// Binds the report to the tables of dataSet; a later call replaces the earlier data.
        /// </summary>
        public void SetDataSource(DataSet dataSet)
        {
            DataSource = dataSet;
        }

        /// <summary>
        /// Sets the parameter name to val; setting a name again replaces its value and keeps its place.
        /// </summary>
        public void SetParameterValue(string name, object val)
        {
            ParameterValues[name] = val;
        }
    }
}
