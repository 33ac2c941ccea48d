// Stand-in for CrystalDecisions.Windows.Forms.CrystalReportViewer of the Crystal Reports runtime: instead of laying
// out and printing the report it shows the report's parameters, its data tables as text and its image columns as
// pictures, so a print report can be read on screen.
using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using CrystalDecisions.CrystalReports.Engine;

namespace CrystalDecisions.Windows.Forms
{
    /// <summary>
    /// A scrolling page that shows the ReportDocument set as ReportSource.
    /// </summary>
    public class CrystalReportViewer : UserControl
    {
        private readonly FlowLayoutPanel page = new FlowLayoutPanel();
        private object reportSource;

        public CrystalReportViewer()
        {
            page.Dock = DockStyle.Fill;
            page.AutoScroll = true;
            page.FlowDirection = FlowDirection.TopDown;
            page.WrapContents = false;
            page.BackColor = Color.White;
            Controls.Add(page);
        }

        /// <summary>
        /// The report to show; setting it shows the report at once.
        /// </summary>
        public object ReportSource
        {
            get { return reportSource; }
            set
            {
                reportSource = value;
                ShowReport(value as ReportDocument);
            }
        }

        /// <summary>
        /// Shows the parameters first, then for each table in order its pictures (cells of byte[] columns) and its
        /// other columns as a text grid.
        /// </summary>
        private void ShowReport(ReportDocument report)
        {
            foreach (Control old in page.Controls.Cast<Control>().ToList())
            {
                old.Dispose();
            }
            if (report == null)
            {
                return;
            }

            var names = report.ParameterValues.Keys.Cast<string>().ToList();
            int nameWidth = names.Count == 0 ? 0 : names.Max(n => n.Length);
            AddText(string.Join(Environment.NewLine,
                names.Select(n => n.PadRight(nameWidth) + " : " + Convert.ToString(report.ParameterValues[n]))));

            if (report.DataSource == null)
            {
                return;
            }
            foreach (DataTable table in report.DataSource.Tables)
            {
                var imageColumns = table.Columns.Cast<DataColumn>().Where(c => c.DataType == typeof(byte[])).ToList();
                var textColumns = table.Columns.Cast<DataColumn>().Except(imageColumns).ToList();
                foreach (DataRow row in table.Rows)
                {
                    foreach (DataColumn column in imageColumns)
                    {
                        if (row[column] is byte[] bytes)
                        {
                            AddPicture(bytes);
                        }
                    }
                }
                if (textColumns.Count > 0)
                {
                    AddText(TableText(table, textColumns));
                }
            }
        }

        /// <summary>
        /// The table name, then one line of column names and one line per row, each column padded to its widest cell.
        /// </summary>
        private static string TableText(DataTable table, List<DataColumn> columns)
        {
            var cells = new[] { columns.Select(c => c.ColumnName).ToArray() }
                .Concat(table.Rows.Cast<DataRow>().Select(r => columns.Select(c => Convert.ToString(r[c])).ToArray()))
                .ToList();
            var widths = Enumerable.Range(0, columns.Count).Select(i => cells.Max(line => line[i].Length)).ToArray();
            var text = new StringBuilder(table.TableName).AppendLine();
            foreach (string[] line in cells)
            {
                text.AppendLine(string.Join("  ", line.Select((cell, i) => cell.PadRight(widths[i]))).TrimEnd());
            }
            return text.ToString();
        }

        private void AddText(string text)
        {
            page.Controls.Add(new Label
            {
                AutoSize = true,
                Font = new Font(FontFamily.GenericMonospace, 9F),
                Margin = new Padding(8),
                Text = text
            });
        }

        private void AddPicture(byte[] bytes)
        {
            var picture = new PictureBox { SizeMode = PictureBoxSizeMode.AutoSize, Margin = new Padding(8) };
            using (var stream = new MemoryStream(bytes))
            using (var image = Image.FromStream(stream))
            {
                picture.Image = new Bitmap(image);
            }
            page.Controls.Add(picture);
        }
    }
}
