// Stand-in for Xceed.Editors (Xceed Editors for .NET): the multi-column combo box, button and panel, plus the grid's
// combo-box cell editor and viewer (Xceed.Grid.Editors.ComboBoxEditor, Xceed.Grid.Viewers.ComboBoxViewer, kept here as
// they are built on WinComboBox); written from the calls the suite makes, over WinForms.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Xceed.Grid;
using Xceed.Grid.Viewers;

namespace Xceed.Editors
{
	public static class Licenser { public static string LicenseKey { get; set; } }
	public enum EnhancedBorderStyle { Raised = 2, Sunken = 3 }
	public enum ColumnWidthAdjustment { }

	public class WinButton : Button { public WinButton(string text) { Text = text; } }

	public class WinPanel : Panel
	{
		EnhancedBorderStyle bs;
		public WinPanel() { ResizeRedraw = true; }
		public new EnhancedBorderStyle BorderStyle { get => bs; set { bs = value; Invalidate(); } }
		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			if (bs != 0) ControlPaint.DrawBorder3D(e.Graphics, ClientRectangle, bs == EnhancedBorderStyle.Raised ? Border3DStyle.Raised : Border3DStyle.Sunken);
		}
	}

	/// <summary>A column of the combo box's drop-down list.</summary>
	public class ColumnInfo
	{
		readonly Column c;
		internal ColumnInfo(Column c) { this.c = c; }
		public string Name => c.FieldName;
		public int Width { get => c.Width; set => c.Width = value; }
		public bool Visible { get => c.Visible; set => c.Visible = value; }
	}

	/// <summary>A combo box whose drop-down is a grid of its data source; the text follows DisplayFormat (%Field%, %% for %).</summary>
	public class WinComboBox : Control
	{
		readonly TextBox tb = new TextBox { Dock = DockStyle.Fill, BorderStyle = System.Windows.Forms.BorderStyle.None, ReadOnly = true };
		readonly Button bt = new Button { Dock = DockStyle.Right, Width = 18, Text = "v", FlatStyle = FlatStyle.Flat };
		readonly GridControl grid = new GridControl { ReadOnly = true };
		ToolStripDropDown dd; int sel = -1;

		public WinComboBox()
		{
			Padding = new Padding(2); BackColor = tb.BackColor = SystemColors.Window; Size = new Size(120, 21);
			Controls.Add(tb); Controls.Add(bt);
			grid.FixedHeaderRows.Add(new ColumnManagerRow());
			grid.RowSelectorPane.Visible = false;
			bt.Click += (s, e) => Drop();
			grid.MouseUp += (s, e) => { if (grid.Hit(e.Location).r is Grid.DataRow r && e.Button == MouseButtons.Left) { SelectedIndex = r.Index; dd.Close(); } };
		}

		public object DataSource { get => grid.DataSource; set { grid.DataSource = value; SelectedIndex = -1; } }
		public string ValueMember { get; set; } = "";
		public string DisplayFormat { get; set; }
		public bool AllowFreeText { get => !tb.ReadOnly; set => tb.ReadOnly = !value; }
		public ColumnWidthAdjustment ColumnWidthAdjustment { get; set; }
		public Size DropDownSize { get; set; }
		public GridControl DropDownControl => grid;
		public List<ColumnInfo> Columns => grid.Columns.Select(c => new ColumnInfo(c)).ToList();

		public int SelectedIndex
		{
			get => sel;
			set { sel = value >= 0 && value < grid.DataRows.Count ? value : -1; tb.Text = TextOf(Src); }
		}
		object Src => sel < 0 ? null : grid.DataRows[sel].SourceObject;
		/// <summary>The selected row: its values by column name, SelectedItem.Item("Rate").</summary>
		public Row SelectedItem => sel < 0 ? null : new Row { o = Src };
		public class Row { internal object o; public object this[string column] => Get(o, column); }
		public object SelectedValue
		{
			get => Get(Src, ValueMember);
			set => SelectedIndex = value == null ? -1 : grid.DataRows.ToList().FindIndex(r => Convert.ToString(Get(r.SourceObject, ValueMember)) == Convert.ToString(value));
		}

		static object Get(object o, string member) =>
			o == null || string.IsNullOrEmpty(member) ? o : TypeDescriptor.GetProperties(o).Find(member, true)?.GetValue(o);

		internal string TextOf(object o) =>
			o == null ? "" : string.IsNullOrEmpty(DisplayFormat) ? Convert.ToString(Get(o, ValueMember))
			: Regex.Replace(DisplayFormat, "%(\\w*)%", m => m.Groups[1].Length == 0 ? "%" : Convert.ToString(Get(o, m.Groups[1].Value)));

		/// <summary>The text shown for a value: that of the item holding it, else the value itself.</summary>
		internal string TextFor(object value)
		{
			var r = grid.DataRows.FirstOrDefault(x => Convert.ToString(Get(x.SourceObject, ValueMember)) == Convert.ToString(value));
			return r != null ? TextOf(r.SourceObject) : Convert.ToString(value);
		}

		void Drop()
		{
			var size = DropDownSize.IsEmpty ? new Size(Math.Max(Width, grid.Vis().Sum(c => c.Width) + 22), 200) : DropDownSize;
			if (dd == null) { dd = new ToolStripDropDown { Padding = Padding.Empty }; dd.Items.Add(new ToolStripControlHost(grid) { Margin = Padding.Empty, AutoSize = false }); }
			dd.Items[0].Size = size;
			dd.Show(this, 0, Height);
		}

		protected override void OnPaint(PaintEventArgs e)
		{
			base.OnPaint(e);
			ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.ControlDark, ButtonBorderStyle.Solid);
		}
		protected override void Dispose(bool disposing)
		{
			if (disposing) { dd?.Dispose(); grid.Dispose(); }
			base.Dispose(disposing);
		}
	}
}

namespace Xceed.Grid.Editors
{
	using Xceed.Editors;

	/// <summary>Edits a cell's value through a WinComboBox of the given list.</summary>
	public class ComboBoxEditor : CellEditorManager
	{
		public ComboBoxEditor(object dataSource, string dataMember, string valueMember, string displayFormat)
			: base(Make(dataSource, dataMember, valueMember, displayFormat), "SelectedValue", true, true) { }
		public new WinComboBox TemplateControl => (WinComboBox)base.TemplateControl;
		internal static WinComboBox Make(object ds, string dm, string vm, string fmt) =>
			new WinComboBox { DataSource = string.IsNullOrEmpty(dm) ? ds : ListBindingHelper.GetList(ds, dm), ValueMember = vm, DisplayFormat = fmt };
	}
}

namespace Xceed.Grid.Viewers
{
	using Xceed.Editors;

	/// <summary>Shows a cell's value as the text its WinComboBox item gives.</summary>
	public class ComboBoxViewer : CellViewerManager
	{
		public ComboBoxViewer(object dataSource, string dataMember, string valueMember, string displayFormat)
			: base(Grid.Editors.ComboBoxEditor.Make(dataSource, dataMember, valueMember, displayFormat), "SelectedValue") { }
		protected internal override string GetText(Cell cell) => ((WinComboBox)ctl).TextFor(cell.Value);
	}
}
