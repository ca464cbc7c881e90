// Stand-in for the printing, reporting (Xceed.Grid.Reporting) and export (Xceed.Grid.Exporting) parts of Xceed.Grid:
// the grid's shown rows printed through a PrintDocument, written as a simple PDF file or as a SpreadsheetML file.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;
using Xceed.Grid.Reporting;
using static System.FormattableString;

namespace Xceed.Grid
{
	/// <summary>Page layout in points: texts (x, y, width, text, size, bold, right-aligned) and horizontal lines.</summary>
	class Page
	{
		internal readonly List<(float x, float y, float w, string t, float size, bool bold, bool right)> T = new List<(float, float, float, string, float, bool, bool)>();
		internal readonly List<(float x, float y, float w, float th)> L = new List<(float, float, float, float)>();

		internal static List<Page> Layout(GridControl g, float W, float H, Report.Sheet hdr)
		{
			var pages = new List<Page>(); var cols = g.Vis(); var rows = g.PrintRows();
			float k = Math.Min(0.75f, W / Math.Max(1, cols.Sum(c => c.Width))), fs = 8, lh = 11; int i = 0;
			string title = g.FindForm()?.Text ?? g.Name;
			do
			{
				var p = new Page(); pages.Add(p); float y = 0;
				if (hdr != null)
				{
					var ph = hdr.PageHeader; float hs = ph.Font?.SizeInPoints ?? 12;
					var l = Expand(ph.LeftElement.TextFormat, title, pages.Count); var r = Expand(ph.RightElement.TextFormat, title, pages.Count);
					for (int j = 0; j < l.Length; j++) p.T.Add((0, y + j * hs * 1.2f, W, l[j], hs, true, false));
					for (int j = 0; j < r.Length; j++) p.T.Add((0, y + j * fs * 1.3f, W, r[j], fs, false, true));
					y += Math.Max(l.Length * hs * 1.2f, r.Length * fs * 1.3f);
					if (ph.BottomBorder.Thickness > 0) p.L.Add((0, y, W, (float)ph.BottomBorder.Thickness));
					y += ph.BottomMargin + 4;
				}
				float x = 0;
				foreach (var c in cols) { p.T.Add((x, y, c.Width * k, c.Title, fs, true, false)); x += c.Width * k; }
				y += lh; p.L.Add((0, y - 1, x, 0.5f));
				for (; i < rows.Count && y + lh <= H; i++, y += lh)
				{
					var r = rows[i]; x = 0;
					foreach (var c in cols)
					{
						var t = g.CellText(r, c);
						if (t.Length > 0) p.T.Add((x, y, r is GroupHeader ? W - x : c.Width * k, t, fs, !(r is DataRow), GridControl.IsNum(g.CellValue(r, c))));
						x += c.Width * k;
					}
				}
			} while (i < rows.Count);
			return pages;
		}

		/// <summary>Fills %Title%, %Page format=...% and %DateTime format=...%; one string per line.</summary>
		static string[] Expand(string f, string title, int page) =>
			Regex.Replace(f ?? "", @"%(\w+)(?: format=([^%]*))?%", m =>
				m.Groups[1].Value == "Title" ? title : m.Groups[1].Value == "Page" ? page.ToString(m.Groups[2].Value)
				: m.Groups[1].Value == "DateTime" ? DateTime.Now.ToString(m.Groups[2].Value) : m.Value)
			.Replace("\r", "").Split('\n');

		/// <summary>Writes the pages as a PDF file (Helvetica, WinAnsi text).</summary>
		internal static void Pdf(List<Page> pages, string path, float W, float H, float M)
		{
			var o = new List<string> { "<< /Type /Catalog /Pages 2 0 R >>", "", Font(""), Font("-Bold") }; var kids = new List<string>();
			foreach (var p in pages)
			{
				var s = new StringBuilder();
				foreach (var t in p.T)
				{
					var x = t.t.Length * t.size * 0.55f > t.w - 4 ? t.t.Substring(0, Math.Max(0, (int)((t.w - 4) / (t.size * 0.55f)))) : t.t;
					float tx = M + t.x + (t.right ? t.w - 4 - x.Length * t.size * 0.55f : 0);
					s.Append(Invariant($"BT /F{(t.bold ? 2 : 1)} {t.size} Tf {tx:0.##} {H - M - t.y - t.size:0.##} Td ("));
					foreach (char ch in x) s.Append(ch == '(' || ch == ')' || ch == '\\' ? "\\" + ch : ch < ' ' ? " " : ch > '\u00ff' ? "?" : ch.ToString());
					s.Append(") Tj ET\n");
				}
				foreach (var l in p.L) s.Append(Invariant($"{l.th} w {M + l.x:0.##} {H - M - l.y:0.##} m {M + l.x + l.w:0.##} {H - M - l.y:0.##} l S\n"));
				o.Add($"<< /Length {s.Length} >>\nstream\n{s}endstream");
				o.Add(Invariant($"<< /Type /Page /Parent 2 0 R /MediaBox [0 0 {W} {H}] /Resources << /Font << /F1 3 0 R /F2 4 0 R >> >> /Contents {o.Count} 0 R >>"));
				kids.Add($"{o.Count} 0 R");
			}
			o[1] = $"<< /Type /Pages /Kids [{string.Join(" ", kids)}] /Count {kids.Count} >>";
			var b = new StringBuilder("%PDF-1.4\n"); var offs = new List<int>();
			for (int i = 0; i < o.Count; i++) { offs.Add(b.Length); b.Append($"{i + 1} 0 obj\n{o[i]}\nendobj\n"); }
			int xref = b.Length;
			b.Append($"xref\n0 {o.Count + 1}\n0000000000 65535 f \n");
			foreach (var n in offs) b.Append($"{n:D10} 00000 n \n");
			b.Append($"trailer\n<< /Size {o.Count + 1} /Root 1 0 R >>\nstartxref\n{xref}\n%%EOF\n");
			File.WriteAllBytes(path, Encoding.GetEncoding(28591).GetBytes(b.ToString()));
		}

		static string Font(string s) => $"<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica{s} /Encoding /WinAnsiEncoding >>";
	}

	/// <summary>Prints the grid's shown rows, page after page.</summary>
	public class GridPrintDocument : PrintDocument
	{
		internal Report.Sheet hdr; List<Page> pages; int n;
		public GridPrintDocument(GridControl grid) { Grid = grid; }
		public GridControl Grid { get; }
		protected override void OnBeginPrint(PrintEventArgs e) { base.OnBeginPrint(e); pages = null; n = 0; }
		protected override void OnPrintPage(PrintPageEventArgs e)
		{
			base.OnPrintPage(e);
			var m = e.MarginBounds; var g = e.Graphics;
			if (pages == null) pages = Page.Layout(Grid, m.Width * .72f, m.Height * .72f, hdr);
			g.PageUnit = GraphicsUnit.Point; g.TranslateTransform(m.X * .72f, m.Y * .72f);
			var p = pages[Math.Min(n++, pages.Count - 1)];
			foreach (var t in p.T)
				using (var f = new Font(Grid.Font.FontFamily, t.size, t.bold ? FontStyle.Bold : FontStyle.Regular, GraphicsUnit.Point))
				using (var sf = new StringFormat(StringFormatFlags.NoWrap) { Alignment = t.right ? StringAlignment.Far : StringAlignment.Near, Trimming = StringTrimming.EllipsisCharacter })
					g.DrawString(t.t, f, Brushes.Black, new RectangleF(t.x, t.y, t.w - 4, t.size * 1.4f), sf);
			foreach (var l in p.L) using (var pen = new Pen(Color.Black, l.th)) g.DrawLine(pen, l.x, l.y, l.x + l.w, l.y);
			e.HasMorePages = n < pages.Count;
		}
	}
}

namespace Xceed.Grid.Reporting
{
	public enum ExportFormat { Pdf }
	public enum ReportLineThickness { OnePoint = 1 }

	/// <summary>A report of a grid: its rows under a page header of text elements.</summary>
	public class Report
	{
		readonly GridControl grid;
		public Report(GridControl grid) { this.grid = grid; }
		public Sheet ReportStyleSheet { get; } = new Sheet();
		public GridPrintDocument CreatePrintDocument() => new GridPrintDocument(grid) { hdr = ReportStyleSheet };
		/// <summary>Writes the report as a landscape A4 PDF file.</summary>
		public void Export(string fileName, ExportFormat format, bool option1, bool option2) =>
			Page.Pdf(Page.Layout(grid, 842 - 72, 595 - 72, ReportStyleSheet), fileName, 842, 595, 36);

		public class Sheet { public PageHeaderStyle PageHeader { get; } = new PageHeaderStyle(); }
		public class PageHeaderStyle
		{
			public LineStyle BottomBorder { get; } = new LineStyle();
			public int BottomMargin { get; set; }
			public Font Font { get; set; }
			public Element LeftElement { get; } = new Element();
			public Element RightElement { get; } = new Element();
		}
		public class LineStyle { public ReportLineThickness Thickness { get; set; } }
		public class Element { public string TextFormat { get; set; } }
	}
}

namespace Xceed.Grid.Exporting
{
	public enum CellDataFormat { FormattedText = 1 }

	/// <summary>Writes the grid's shown rows to a SpreadsheetML (Excel 2003 XML) file.</summary>
	public class ExcelExporter
	{
		const string Ns = "urn:schemas-microsoft-com:office:spreadsheet";
		public CellDataFormat CellDataFormat { get; set; }
		public void Export(GridControl grid, string fileName)
		{
			var cols = grid.Vis();
			using (var w = XmlWriter.Create(fileName, new XmlWriterSettings { Indent = true }))
			{
				w.WriteProcessingInstruction("mso-application", "progid=\"Excel.Sheet\"");
				w.WriteStartElement("", "Workbook", Ns); w.WriteAttributeString("xmlns", "ss", null, Ns);
				w.WriteStartElement("", "Styles", Ns);
				w.WriteStartElement("", "Style", Ns); w.WriteAttributeString("ss", "ID", Ns, "b");
				w.WriteStartElement("", "Font", Ns); w.WriteAttributeString("ss", "Bold", Ns, "1"); w.WriteEndElement(); w.WriteEndElement();
				w.WriteStartElement("", "Style", Ns); w.WriteAttributeString("ss", "ID", Ns, "d");
				w.WriteStartElement("", "NumberFormat", Ns); w.WriteAttributeString("ss", "Format", Ns, "General Date"); w.WriteEndElement(); w.WriteEndElement();
				w.WriteEndElement();
				w.WriteStartElement("", "Worksheet", Ns); w.WriteAttributeString("ss", "Name", Ns, "Sheet1");
				w.WriteStartElement("", "Table", Ns);
				foreach (var c in cols) { w.WriteStartElement("", "Column", Ns); w.WriteAttributeString("ss", "Width", Ns, Invariant($"{c.Width * 0.75:0.##}")); w.WriteEndElement(); }
				WriteRow(w, true, cols.Select(c => (object)c.Title));
				foreach (var r in grid.PrintRows())
					WriteRow(w, !(r is DataRow), cols.Select(c => CellDataFormat == CellDataFormat.FormattedText ? grid.CellText(r, c) : grid.CellValue(r, c)));
			}
		}

		static void WriteRow(XmlWriter w, bool bold, IEnumerable<object> vals)
		{
			w.WriteStartElement("", "Row", Ns);
			foreach (var v in vals)
			{
				w.WriteStartElement("", "Cell", Ns);
				if (bold || v is DateTime) w.WriteAttributeString("ss", "StyleID", Ns, bold ? "b" : "d");
				if (v != null && !(v is DBNull) && !(v is Image) && !"".Equals(v))
				{
					w.WriteStartElement("", "Data", Ns);
					w.WriteAttributeString("ss", "Type", Ns, GridControl.IsNum(v) ? "Number" : v is bool ? "Boolean" : v is DateTime ? "DateTime" : "String");
					w.WriteString(v is bool b ? (b ? "1" : "0") : v is DateTime d ? d.ToString("s") : Convert.ToString(v, CultureInfo.InvariantCulture));
					w.WriteEndElement();
				}
				w.WriteEndElement();
			}
			w.WriteEndElement();
		}
	}
}
