// Stand-in for Telerik UI for WinForms' ExcelML export: writes the grid's visible columns and its
// rows as an Excel 2003 XML (SpreadsheetML) workbook, with the borders that ExcelCellFormatting sets.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Xml;
using Telerik.WinControls.UI.Export.ExcelML;

namespace Telerik.WinControls.UI.Export.ExcelML
{
    public enum PositionType { Left, Top, Right, Bottom }
    public enum LineStyle { None, Continuous, Dash, Dot, Double }

    public class BorderStyles
    {
        public BorderStyles(PositionType position) { PositionType = position; }
        public PositionType PositionType { get; }
        public Color Color { get; set; } = Color.Black;
        public LineStyle LineStyle { get; set; } = LineStyle.Continuous;
        public double Weight { get; set; } = 1;
    }

    public class SingleStyleElement
    {
        /// <summary>
        /// Only borders can be styled in this stub; Telerik's style element also has font, interior
        /// and alignment settings that go into the file.
        /// </summary>
        public List<BorderStyles> Borders { get; } = new List<BorderStyles>();
    }

    public delegate void ExcelCellFormattingEventHandler(object sender, ExcelCellFormattingEventArgs e);

    public class ExcelCellFormattingEventArgs : EventArgs
    {
        internal ExcelCellFormattingEventArgs(SingleStyleElement style) { ExcelStyleElement = style; }
        /// <summary>
        /// The event arguments carry only the style to fill, so a handler cannot tell a header cell
        /// from a data cell; Telerik's arguments also name the grid cell and row being exported.
        /// </summary>
        public SingleStyleElement ExcelStyleElement { get; }
    }
}

namespace Telerik.WinControls.UI.Export
{
    public class ExportToExcelML
    {
        const string Ss = "urn:schemas-microsoft-com:office:spreadsheet";
        readonly RadGridView grid;

        public ExportToExcelML(RadGridView grid) { this.grid = grid; }

        public event ExcelCellFormattingEventHandler ExcelCellFormatting;
        /// <summary>
        /// ExportVisualSettings is stored but never read in this stub, so the workbook gets no
        /// colors or fonts from the grid; in Telerik, setting it to true exports the grid's visual
        /// settings.
        /// </summary>
        public bool ExportVisualSettings { get; set; }
        public string FileExtension { get; set; } = "xls";

        /// <summary>
        /// Writes the workbook to fileName: a header row and one row per grid row, visible columns in
        /// display order. The columns are taken after the header cells' ExcelCellFormatting has run,
        /// so a column hidden there is left out.
        /// </summary>
        public void RunExport(string fileName)
        {
            var styles = new Dictionary<string, (string Id, List<BorderStyles> Borders)>();
            string StyleOf()
            {
                var style = new SingleStyleElement();
                ExcelCellFormatting?.Invoke(this, new ExcelCellFormattingEventArgs(style));
                var borders = style.Borders.GroupBy(b => b.PositionType).Select(g => g.Last()).ToList();
                var key = string.Join(";", borders.Select(b => $"{b.PositionType} {b.LineStyle} {b.Weight} {Hex(b.Color)}"));
                if (!styles.TryGetValue(key, out var s)) styles[key] = s = ("s" + (styles.Count + 21), borders);
                return s.Id;
            }

            var columns = grid.VisibleColumns.ToList();
            var header = columns.Select(c => (Value: (object)c.HeaderText, Style: StyleOf())).ToList();
            var exported = columns.Select((c, i) => (Column: c, Header: header[i])).Where(x => x.Column.IsVisible).ToList();
            var rows = new List<List<(object Value, string Style)>> { exported.Select(x => x.Header).ToList() };
            foreach (var row in grid.Rows)
                rows.Add(exported.Select(x => (row.Cells[x.Column.Name].Value, StyleOf())).ToList());

            using (var w = XmlWriter.Create(fileName, new XmlWriterSettings { Indent = true }))
            {
                w.WriteStartDocument();
                w.WriteProcessingInstruction("mso-application", "progid=\"Excel.Sheet\"");
                w.WriteStartElement("", "Workbook", Ss);
                w.WriteAttributeString("xmlns", "ss", null, Ss);
                w.WriteStartElement("", "Styles", Ss);
                foreach (var s in styles.Values)
                {
                    w.WriteStartElement("", "Style", Ss);
                    w.WriteAttributeString("ss", "ID", Ss, s.Id);
                    w.WriteStartElement("", "Borders", Ss);
                    foreach (var b in s.Borders)
                    {
                        w.WriteStartElement("", "Border", Ss);
                        w.WriteAttributeString("ss", "Position", Ss, b.PositionType.ToString());
                        w.WriteAttributeString("ss", "LineStyle", Ss, b.LineStyle.ToString());
                        w.WriteAttributeString("ss", "Weight", Ss, b.Weight.ToString(CultureInfo.InvariantCulture));
                        w.WriteAttributeString("ss", "Color", Ss, Hex(b.Color));
                        w.WriteEndElement();
                    }
                    w.WriteEndElement();
                    w.WriteEndElement();
                }
                w.WriteEndElement();
                w.WriteStartElement("", "Worksheet", Ss);
                w.WriteAttributeString("ss", "Name", Ss, "Sheet1");
                w.WriteStartElement("", "Table", Ss);
                foreach (var row in rows)
                {
                    w.WriteStartElement("", "Row", Ss);
                    foreach (var cell in row)
                    {
                        w.WriteStartElement("", "Cell", Ss);
                        w.WriteAttributeString("ss", "StyleID", Ss, cell.Style);
                        if (cell.Value != null)
                        {
                            var v = cell.Value;
                            bool number = v is int || v is long || v is short || v is byte || v is double || v is float || v is decimal;
                            w.WriteStartElement("", "Data", Ss);
                            w.WriteAttributeString("ss", "Type", Ss, v is bool ? "Boolean" : number ? "Number" : "String");
                            w.WriteString(v is bool b ? (b ? "1" : "0") : Convert.ToString(v, CultureInfo.InvariantCulture));
                            w.WriteEndElement();
                        }
                        w.WriteEndElement();
                    }
                    w.WriteEndElement();
                }
                w.WriteEndDocument();
            }
        }

        static string Hex(Color c) => $"#{c.R:X2}{c.G:X2}{c.B:X2}";
    }
}
