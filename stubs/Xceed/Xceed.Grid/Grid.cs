// Stand-in for Xceed.Grid (Xceed Grid for .NET): the grid control with its columns, rows, cells, groups, sums, styles
// and cell editors/viewers, written from the calls the suite makes and drawn over WinForms.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Linq;
using System.Runtime.CompilerServices;
using System.Windows.Forms;
using Xceed.Grid.Collections;
using Xceed.Grid.Editors;
using Xceed.Grid.Viewers;

[assembly: InternalsVisibleTo("Xceed.Editors")]

namespace Xceed.Grid
{
	public static class Licenser { public static string LicenseKey { get; set; } }
	public enum StatFunction { None, Sum }
	public enum HorizontalAlignment { Left }
	public enum VerticalAlignment { Center = 1 }
	public enum CreateControlMode { UseTemplateControl, OneInstancePerCellEditor }

	public class AddingDataRowEventArgs : EventArgs { internal AddingDataRowEventArgs(DataRow r) { DataRow = r; } public DataRow DataRow { get; } }
	public class GroupAddedEventArgs : EventArgs { internal GroupAddedEventArgs(Group g) { Group = g; } public Group Group { get; } }
	public class ColumnAddedEventArgs : EventArgs { }
	public class EnteringEditEventArgs : EventArgs { }
	public class EditLeftEventArgs : EventArgs { }
	public class CellValidationErrorEventArgs : EventArgs { public bool CancelEdit { get; set; } }
	public class RowValidationErrorEventArgs : EventArgs { public bool CancelEdit { get; set; } }

	public class VisualGridElementStyle
	{
		VisualGridElementStyle hot;
		public Color BackColor { get; set; }
		public Color ForeColor { get; set; }
		public Font Font { get; set; }
		public bool OverrideUIStyle { get; set; }
		public VisualGridElementStyle HotVisualStyle => hot ?? (hot = new VisualGridElementStyle());
	}

	/// <summary>A pane of the grid (row selector pane, column splitter).</summary>
	public class GridElement : VisualGridElementStyle
	{
		public bool Visible { get; set; } = true;
		public GradientMap GradientMap { get; set; }
	}

	public class GradientStop { public Color Color { get; set; } public double Offset { get; set; } }

	public class GradientMap
	{
		public UI.GradientMode GradientMode { get; set; }
		public List<GradientStop> GradientStops { get; } = new List<GradientStop>();
	}

	public class StyleSheet
	{
		public class Part : VisualGridElementStyle
		{
			public BorderStyle BorderStyle { get; set; } = BorderStyle.FixedSingle;
			public Color SelectionBackColor { get; set; }
			public Color SelectionForeColor { get; set; }
			public Color InactiveSelectionBackColor { get; set; }
			public Color InactiveSelectionForeColor { get; set; }
			public Color GridLineColor { get; set; }
			public Color CellBackColor { get; set; }
			public Color CellForeColor { get; set; }
			public Font CellFont { get; set; }
		}
		public Part Grid { get; } = new Part();
		public Part FixedHeader { get; } = new Part();
		public Part FixedFooter { get; } = new Part();
		public Part GridHeader { get; } = new Part();
		public Part GridFooter { get; } = new Part();
		public Part ColumnManagerRow { get; } = new Part();
		public Part RowSelectorPane { get; } = new Part();
		public Part GroupByRow { get; } = new Part();
		public Part GroupMargin { get; } = new Part();
		public Part GroupManagerRow { get; } = new Part();
		public List<VisualGridElementStyle> DataRows { get; } = new List<VisualGridElementStyle>();
	}

	public class Column
	{
		internal GridControl g; internal int vi = -1; internal bool desc; internal PropertyDescriptor pd;
		bool? ro; int w = 80; bool vis = true; string t, f;
		internal Column() { }
		public Column(string fieldName, Type dataType) { FieldName = t = fieldName; DataType = dataType; }
		public Type DataType { get; internal set; } = typeof(object);
		public string FieldName { get; internal set; }
		public string Title { get => t; set { t = value; g?.Invalidate(); } }
		public int Width { get => w; set { w = Math.Max(0, value); g?.Invalidate(); } }
		public bool Visible { get => vis; set { vis = value; g?.Invalidate(); } }
		public string FormatSpecifier { get => f; set { f = value; g?.Invalidate(); } }
		/// <summary>Position among all columns (hidden ones too); setting it moves the column there.</summary>
		public int VisibleIndex
		{
			get => g == null ? vi : g.order.IndexOf(this);
			set { if (g == null) { vi = value; return; } g.order.Remove(this); g.order.Insert(Math.Max(0, Math.Min(value, g.order.Count)), this); g.Invalidate(); }
		}
		public int Index => g?.Columns.IndexOf(this) ?? -1;
		/// <summary>Follows the grid's ReadOnly until set.</summary>
		public bool ReadOnly { get => ro ?? g?.ReadOnly ?? false; set => ro = value; }
		public bool CanBeSorted { get; set; } = true;
		public bool CanBeGrouped { get; set; } = true;
		public CellEditorManager CellEditorManager { get; set; }
		public CellViewerManager CellViewerManager { get; set; }
		public object Tag { get; set; }
		public int GetFittedWidth()
		{
			if (g == null) return Width;
			int m = TextRenderer.MeasureText(Title ?? "", g.Font).Width;
			foreach (var r in g.rows) { var v = r.Cells[FieldName]?.Value; m = Math.Max(m, v is Image i ? i.Width : TextRenderer.MeasureText(GridControl.Fmt(v, f), r.Font).Width); }
			return m + 8;
		}
	}

	public class DataBoundColumn : Column
	{
		public DataBoundColumn() { }
		public void Initialize(string fieldName) { FieldName = fieldName; if (Title == null) Title = fieldName; if (g != null) g.colVer++; }
	}

	public class ColumnList : Collection<Column>
	{
		readonly GridControl g;
		internal ColumnList(GridControl g) { this.g = g; }
		/// <summary>The column of that field name (any case), or null.</summary>
		public Column this[string fieldName] => this.FirstOrDefault(c => GridControl.Eq(c.FieldName, fieldName));
		protected override void InsertItem(int index, Column c)
		{
			base.InsertItem(index, c); c.g = g;
			g.order.Insert(c.vi < 0 || c.vi > g.order.Count ? g.order.Count : c.vi, c);
			g.colVer++; g.ColumnAdded(c);
		}
	}

	public class SortedColumnList : Collection<Column>
	{
		readonly GridControl g;
		internal SortedColumnList(GridControl g) { this.g = g; }
		public void Add(string fieldName) => Add(g.Columns[fieldName]);
		protected override void InsertItem(int index, Column c) { base.InsertItem(index, c); g.Dirty(); }
		protected override void ClearItems() { foreach (var c in this) c.desc = false; base.ClearItems(); g.Dirty(); }
	}

	public class Cell
	{
		internal CellRow row; internal string f; object v; Color bc;
		internal Cell() { }
		internal void Init(string fieldName) { f = fieldName; if (row != null) row.cells.ver = -1; }
		/// <summary>Bound cells read and write the source object's property; others keep their own value.</summary>
		public virtual object Value
		{
			get { var c = ParentColumn; var s = (row as DataRow)?.SourceObject; return s != null && c?.pd != null ? c.pd.GetValue(s) : v; }
			set { var c = ParentColumn; var s = (row as DataRow)?.SourceObject; if (s != null && c?.pd != null) c.pd.SetValue(s, value); else v = value; row?.grid?.Invalidate(); }
		}
		public object NullValue => null;
		public string ErrorDescription { get; set; }
		public bool ReadOnly => ParentColumn?.ReadOnly ?? true;
		public Color BackColor { get => bc; set { bc = value; row?.grid?.Invalidate(); } }
		public void ResetBackColor() => BackColor = Color.Empty;
		public Column ParentColumn => row?.grid?.Columns[f];
		public Row ParentRow => row;
		public event EventHandler DoubleClick;
		public event EventHandler<EnteringEditEventArgs> EnteringEdit;
		/// <summary>The matching cell of the grid's data row template, whose handlers and editors apply to every row.</summary>
		internal Cell Tpl => (row as DataRow)?.Tpl?.Cells[f];
		internal CellEditorManager Editor => (this as DataCell)?.CellEditorManager ?? (Tpl as DataCell)?.CellEditorManager ?? ParentColumn?.CellEditorManager;
		internal CellViewerManager Viewer => (this as DataCell)?.CellViewerManager ?? (Tpl as DataCell)?.CellViewerManager ?? ParentColumn?.CellViewerManager;
		internal void Raise(bool dbl)
		{
			foreach (var c in new[] { this, Tpl })
			{
				if (c == null) continue;
				if (dbl) c.DoubleClick?.Invoke(this, EventArgs.Empty); else c.EnteringEdit?.Invoke(this, new EnteringEditEventArgs());
			}
		}
	}

	public class DataCell : Cell
	{
		public DataCell() { }
		public void Initialize(string fieldName) => Init(fieldName);
		public CellEditorManager CellEditorManager { get; set; }
		public CellViewerManager CellViewerManager { get; set; }
	}

	public class ColumnManagerCell : Cell
	{
		public ColumnManagerCell() { }
		public void Initialize(string fieldName) => Init(fieldName);
		public Font Font { get; set; }
	}

	public class SummaryCell : Cell
	{
		public StatFunction StatFunction { get; set; }
		public bool Visible { get; set; } = true;
		public string FormatSpecifier { get; set; }
		/// <summary>The sum of the column over the rows of the row's group (the whole grid for grid footers).</summary>
		public override object Value
		{
			get
			{
				if (StatFunction != StatFunction.Sum || row?.grid == null) return null;
				decimal s = 0;
				foreach (var r in (row.pg ?? row.grid.root).Raw()) { var x = r.Cells[f]?.Value; if (GridControl.IsNum(x)) s += Convert.ToDecimal(x); }
				return s;
			}
			set { }
		}
	}

	public class CellList : IEnumerable
	{
		readonly CellRow r; List<Cell> l = new List<Cell>(); internal int ver = -1;
		internal CellList(CellRow r) { this.r = r; }
		/// <summary>One cell per grid column in column order (kept in step lazily), then cells of other fields.</summary>
		List<Cell> L
		{
			get
			{
				var g = r.grid;
				if (g == null || ver == g.colVer) return l;
				ver = g.colVer; var n = new List<Cell>();
				foreach (var c in g.Columns) n.Add(l.FindLast(k => GridControl.Eq(k.f, c.FieldName)) ?? r.New(c.FieldName));
				n.AddRange(l.Where(k => !n.Contains(k)));
				return l = n;
			}
		}
		public void Add(Cell cell) { cell.row = r; l.Add(cell); ver = -1; }
		public Cell this[string fieldName] => L.Find(k => GridControl.Eq(k.f, fieldName));
		public Cell this[int index] => L[index];
		public IEnumerator GetEnumerator() => L.GetEnumerator();
	}

	public class Row : ISupportInitialize
	{
		internal GridControl grid; internal Group pg; internal Font f;
		int? h; Color bc, fc; bool vis = true; VisualGridElementStyle hot;
		internal Row() { }
		internal virtual Row Fb => null;
		internal virtual int DefH => 20;
		public int Height { get => h ?? Fb?.Height ?? DefH; set { h = value; grid?.Invalidate(); } }
		public Font Font { get => f ?? Fb?.f ?? grid?.Font ?? Control.DefaultFont; set { f = value; grid?.Invalidate(); } }
		public Color BackColor { get => bc.IsEmpty && Fb != null ? Fb.BackColor : bc; set { bc = value; grid?.Invalidate(); } }
		public Color ForeColor { get => fc.IsEmpty && Fb != null ? Fb.ForeColor : fc; set { fc = value; grid?.Invalidate(); } }
		public bool Visible { get => vis; set { vis = value; grid?.Dirty(); } }
		public bool OverrideUIStyle { get; set; }
		public GradientMap GradientMap { get; set; }
		public VisualGridElementStyle HotVisualStyle => hot ?? (hot = new VisualGridElementStyle());
		public void BeginInit() { }
		public void EndInit() { }
	}

	public class CellRow : Row
	{
		internal readonly CellList cells;
		internal CellRow() { cells = new CellList(this); }
		public CellList Cells => cells;
		internal virtual Cell NewCell() => new Cell();
		internal Cell New(string field) { var c = NewCell(); c.row = this; c.f = field; return c; }
	}

	public class DataRow : CellRow
	{
		internal int index = -1;
		public DataRow() { }
		public object SourceObject { get; internal set; }
		public int Index => index;
		public bool IsBeingEdited { get; private set; }
		public event CancelEventHandler EndingEdit;
		internal DataRow Tpl => grid?.DataRowTemplate is DataRow t && t != this ? t : null;
		internal override Row Fb => Tpl;
		internal override Cell NewCell() => new DataCell();
		internal void Touch() { if (IsBeingEdited) return; IsBeingEdited = true; (SourceObject as IEditableObject)?.BeginEdit(); }
		public void EndEdit()
		{
			if (!IsBeingEdited) return;
			var e = new CancelEventArgs(); EndingEdit?.Invoke(this, e); Tpl?.EndingEdit?.Invoke(this, e);
			if (e.Cancel) return;
			IsBeingEdited = false; (SourceObject as IEditableObject)?.EndEdit(); grid?.Invalidate();
		}
		public void CancelEdit() { if (!IsBeingEdited) return; IsBeingEdited = false; (SourceObject as IEditableObject)?.CancelEdit(); grid?.Invalidate(); }
		public void BringIntoView() => grid?.Show(this);
	}

	public class ColumnManagerRow : CellRow { public ColumnManagerRow() { } internal override Cell NewCell() => new ColumnManagerCell(); }
	public class GroupByRow : Row { public GroupByRow() { } internal override int DefH => 28; }
	public class InsertionRow : CellRow { InsertionRow() { } }

	public class SummaryRow : CellRow
	{
		public SummaryRow() { }
		public bool VisibleWhenCollapsed { get; set; }
		public Group ParentGroup => pg;
		internal override Cell NewCell() => new SummaryCell();
	}

	public class TextRow : Row
	{
		public TextRow() { }
		public string Text { get; set; }
		public bool CanBeCurrent { get; set; }
		public bool CanBeSelected { get; set; }
		public HorizontalAlignment HorizontalAlignment { get; set; }
		public VerticalAlignment VerticalAlignment { get; set; }
	}

	/// <summary>The header line the grid shows for a group.</summary>
	class GroupHeader : Row { internal readonly Group G; internal GroupHeader(Group g) { G = g; } }

	public class Group
	{
		internal GridControl grid; internal List<DataRow> rows = new List<DataRow>(); internal int level; internal readonly GroupHeader hdr;
		public Group(string groupBy) { GroupBy = groupBy; FooterRows = new RowList(null, this); hdr = new GroupHeader(this); }
		public string GroupBy { get; }
		public string Title { get; internal set; }
		public bool Collapsed { get; private set; }
		public void Expand() { Collapsed = false; grid?.Dirty(); }
		public void Collapse() { Collapsed = true; grid?.Dirty(); }
		public List<Group> Groups { get; } = new List<Group>();
		public RowList FooterRows { get; }
		/// <summary>The group's own rows in sort order, with those of its sub-groups when recursive.</summary>
		public ReadOnlyDataRowList GetSortedDataRows(bool recursive) => new ReadOnlyDataRowList(recursive ? All() : grid.Sort(rows));
		List<DataRow> All() { var l = grid.Sort(rows); foreach (var g in Groups) l.AddRange(g.All()); return l; }
		internal IEnumerable<DataRow> Raw() => rows.Concat(Groups.SelectMany(g => g.Raw()));
	}

	public class GridControl : Control, ISupportInitialize
	{
		readonly VScrollBar vs = new VScrollBar { Dock = DockStyle.Right, Visible = false };
		readonly HScrollBar hs = new HScrollBar { Dock = DockStyle.Bottom, Visible = false };
		internal readonly List<DataRow> rows = new List<DataRow>();
		internal readonly List<Column> order = new List<Column>();
		internal readonly Group root = new Group(null);
		internal int colVer;
		StyleSheet sheet = new StyleSheet();
		List<Row> disp;
		object ds; IList list; int init; bool pending;
		Row cur; Column curCol, drag; DataRow tpl;
		Control ed; Cell edCell; CellEditorManager edMgr, txt;
		BorderStyle bs;

		public GridControl()
		{
			SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
			root.grid = this;
			Columns = new ColumnList(this); SortedColumns = new SortedColumnList(this); DataRows = new DataRowList(this);
			FixedHeaderRows = new RowList(this, null); FixedFooterRows = new RowList(this, null); FooterRows = new RowList(this, null);
			SelectedRows = new RowList(this, null, false);
			DataRowTemplate = new DataRow(); BorderStyle = BorderStyle.FixedSingle; BackColor = SystemColors.Window;
			vs.Scroll += (s, e) => Invalidate(); hs.Scroll += (s, e) => Invalidate();
			Controls.Add(vs); Controls.Add(hs);
		}

		public bool AllowCellNavigation { get; set; } = true;
		public bool AutoCreateColumns { get; set; } = true;
		public BorderStyle BorderStyle { get => bs; set { bs = value; Padding = new Padding(Bw); Invalidate(); } }
		public bool ClipCurrentCellSelection { get; set; }
		public ColumnList Columns { get; }
		public Cell CurrentCell => cur is CellRow r && curCol != null ? r.Cells[curCol.FieldName] : null;
		public Column CurrentColumn => curCol;
		public DataRowList DataRows { get; }
		public DataRow DataRowTemplate { get => tpl; set { tpl = value; if (value != null) { value.grid = this; value.cells.ver = -1; } Invalidate(); } }
		public List<VisualGridElementStyle> DataRowTemplateStyles { get; } = new List<VisualGridElementStyle>();
		public VisualGridElementStyle ErrorVisualStyle { get; } = new VisualGridElementStyle();
		public GridElement FixedColumnSplitter { get; } = new GridElement();
		public RowList FixedFooterRows { get; }
		public RowList FixedHeaderRows { get; }
		public RowList FooterRows { get; }
		public Color GridLineBackColor { get; set; }
		public Color GridLineColor { get; set; } = Color.LightGray;
		public DashStyle GridLineStyle { get; set; }
		public Collection<Group> GroupTemplates { get; } = new Collection<Group>();
		public List<Group> Groups => root.Groups;
		public bool HideSelection { get; set; } = true;
		public VisualGridElementStyle InactiveSelectionVisualStyle { get; } = new VisualGridElementStyle { BackColor = SystemColors.ControlDark, ForeColor = SystemColors.ControlText };
		public Color InactiveSelectionBackColor { get => InactiveSelectionVisualStyle.BackColor; set => InactiveSelectionVisualStyle.BackColor = value; }
		public Color InactiveSelectionForeColor { get => InactiveSelectionVisualStyle.ForeColor; set => InactiveSelectionVisualStyle.ForeColor = value; }
		public bool OverrideUIStyle { get; set; }
		public bool ReadOnly { get; set; }
		public VisualGridElementStyle ReportStyle { get; } = new VisualGridElementStyle();
		public GridElement RowSelectorPane { get; } = new GridElement();
		public RowList SelectedRows { get; }
		public VisualGridElementStyle SelectionVisualStyle { get; } = new VisualGridElementStyle { BackColor = SystemColors.Highlight, ForeColor = SystemColors.HighlightText };
		public Color SelectionBackColor => SelectionVisualStyle.BackColor;
		public Color SelectionForeColor => SelectionVisualStyle.ForeColor;
		public SelectionMode SelectionMode { get; set; } = SelectionMode.MultiExtended;
		public bool ShowFocusRectangle { get; set; } = true;
		public SortedColumnList SortedColumns { get; }

		public event EventHandler<AddingDataRowEventArgs> AddingDataRow;
		public event EventHandler CurrentCellChanged;
		public event EventHandler CurrentRowChanged;
		public event EventHandler<GroupAddedEventArgs> GroupAdded;

		public Row CurrentRow
		{
			get => cur;
			set
			{
				if (value == cur) return;
				EndEditor(true);
				if (cur is DataRow o) o.EndEdit();
				cur = value;
				if (cur is DataRow d)
				{
					if (curCol == null) curCol = Vis().FirstOrDefault();
					if (d.SourceObject != null && ds != null && BindingContext?[ds] is CurrencyManager cm && d.index < cm.Count) cm.Position = d.index;
				}
				Invalidate();
				CurrentRowChanged?.Invoke(this, EventArgs.Empty); CurrentCellChanged?.Invoke(this, EventArgs.Empty);
			}
		}

		/// <summary>A DataTable, DataView, BindingSource or other list; rows follow its changes.</summary>
		public object DataSource
		{
			get => ds;
			set { ds = value; if (init > 0) pending = true; else Bind(); }
		}

		public void BeginInit() => init++;
		public void EndInit() { if (--init <= 0) { init = 0; if (pending) { pending = false; Bind(); } } Invalidate(); }

		public void ApplyStyleSheet(StyleSheet s)
		{
			sheet = s; var p = s.Grid;
			BorderStyle = p.BorderStyle;
			if (!p.BackColor.IsEmpty) BackColor = p.BackColor;
			if (!p.ForeColor.IsEmpty) ForeColor = p.ForeColor;
			if (p.Font != null) Font = p.Font;
			if (!p.SelectionBackColor.IsEmpty) SelectionVisualStyle.BackColor = p.SelectionBackColor;
			if (!p.SelectionForeColor.IsEmpty) SelectionVisualStyle.ForeColor = p.SelectionForeColor;
			if (!p.InactiveSelectionBackColor.IsEmpty) InactiveSelectionBackColor = p.InactiveSelectionBackColor;
			if (!p.InactiveSelectionForeColor.IsEmpty) InactiveSelectionForeColor = p.InactiveSelectionForeColor;
			if (!p.GridLineColor.IsEmpty) GridLineColor = p.GridLineColor;
			RowSelectorPane.BackColor = s.RowSelectorPane.BackColor;
			DataRowTemplateStyles.Clear(); DataRowTemplateStyles.AddRange(s.DataRows);
			Invalidate();
		}

		public void ResetStyle() { sheet = new StyleSheet(); DataRowTemplateStyles.Clear(); Invalidate(); }

		public ReadOnlyDataRowList GetSortedDataRows(bool recursive) => root.GetSortedDataRows(recursive);

		public void PrintPreview() { using (var d = new PrintPreviewDialog { Document = new GridPrintDocument(this) }) d.ShowDialog(); }

		/// <summary>Rebuilds the groups from GroupTemplates (fields of the data rows), raising GroupAdded for each.</summary>
		public void UpdateGrouping()
		{
			root.Groups.Clear();
			Split(root, rows, GroupTemplates.Select(t => Columns[t.GroupBy]).Where(c => c != null).ToList(), 0);
			Dirty();
		}

		void Split(Group p, List<DataRow> l, List<Column> lv, int i)
		{
			if (i == lv.Count) { p.rows = l; return; }
			p.rows = new List<DataRow>(); var c = lv[i];
			foreach (var k in l.GroupBy(r => r.Cells[c.FieldName]?.Value ?? DBNull.Value).OrderBy(k => k.Key, Comparer<object>.Create(Cmp)))
			{
				var g = new Group(c.FieldName) { grid = this, level = i, Title = Fmt(k.Key, c.FormatSpecifier) };
				g.hdr.grid = this; p.Groups.Add(g); Split(g, k.ToList(), lv, i + 1);
				GroupAdded?.Invoke(this, new GroupAddedEventArgs(g));
			}
		}

		protected virtual void OnColumnAdded(ColumnAddedEventArgs e) { }
		protected virtual void OnDataBindingChanged(EventArgs e) { }
		protected virtual void OnDataSourceChanged(EventArgs e) { }
		internal void ColumnAdded(Column c) { OnColumnAdded(new ColumnAddedEventArgs()); Invalidate(); }

		// ---- data ----
		void Bind()
		{
			if (list is IBindingList o) o.ListChanged -= ListChanged;
			list = ds == null ? null : ListBindingHelper.GetList(ds) as IList;
			if (list is IBindingList n) n.ListChanged += ListChanged;
			BindColumns(); Reload();
			OnDataSourceChanged(EventArgs.Empty); OnDataBindingChanged(EventArgs.Empty);
		}

		void BindColumns()
		{
			// A BindingSource given a type (as designers do) describes the items of that type; Mono's describes the type itself.
			// A table type describes no items: its columns come with the table.
			var t = (ds as BindingSource)?.DataSource as Type;
			if (t != null && typeof(IList).IsAssignableFrom(t)) t = t.GetProperty("Item", new[] { typeof(int) })?.PropertyType ?? t;
			var ps = t != null ? (typeof(IListSource).IsAssignableFrom(t) ? null : TypeDescriptor.GetProperties(t)) : list == null ? null : ListBindingHelper.GetListItemProperties(list);
			if (AutoCreateColumns && ps != null)
				foreach (PropertyDescriptor p in ps)
					if (Columns[p.Name] == null && !typeof(IBindingList).IsAssignableFrom(p.PropertyType)) { var c = new DataBoundColumn(); c.Initialize(p.Name); Columns.Add(c); }
			foreach (var c in Columns)
				if (c is DataBoundColumn) { c.pd = ps?.Find(c.FieldName, true); if (c.pd != null) c.DataType = Nullable.GetUnderlyingType(c.pd.PropertyType) ?? c.pd.PropertyType; }
		}

		void ListChanged(object s, ListChangedEventArgs e)
		{
			int i = e.NewIndex;
			switch (e.ListChangedType)
			{
				case ListChangedType.ItemAdded when i >= 0 && i <= rows.Count && list.Count == rows.Count + 1: NewRow(list[i], i); Changed(); break;
				case ListChangedType.ItemDeleted when i >= 0 && i < rows.Count && list.Count == rows.Count - 1: RemoveRow(i); break;
				case ListChangedType.ItemChanged: Invalidate(); break;
				case ListChangedType.PropertyDescriptorAdded: case ListChangedType.PropertyDescriptorChanged: case ListChangedType.PropertyDescriptorDeleted: BindColumns(); Invalidate(); break;
				default: BindColumns(); Reload(); break;
			}
		}

		/// <summary>A new data row per list item; the current row moves to the new row of the same item.</summary>
		void Reload()
		{
			var keep = (cur as DataRow)?.SourceObject;
			foreach (var r in rows) r.index = -1;
			rows.Clear();
			for (int i = 0; list != null && i < list.Count; i++) NewRow(list[i], i);
			Changed(keep);
		}

		void NewRow(object o, int i)
		{
			var r = new DataRow { grid = this, SourceObject = o, index = i };
			rows.Insert(i, r);
			AddingDataRow?.Invoke(this, new AddingDataRowEventArgs(r));
		}

		internal void RemoveRow(int i) { rows[i].index = -1; rows.RemoveAt(i); Changed(); }
		internal void ClearRows() { foreach (var r in rows) r.index = -1; rows.Clear(); Changed(); }

		void Changed(object keep = null)
		{
			for (int i = 0; i < rows.Count; i++) rows[i].index = i;
			for (int i = SelectedRows.Count - 1; i >= 0; i--) if (SelectedRows[i] is DataRow d && d.index < 0) SelectedRows.RemoveAt(i);
			UpdateGrouping();
			if (cur == null || cur is DataRow c && c.index < 0)
			{
				var f = rows.Find(r => keep != null && ReferenceEquals(r.SourceObject, keep)) ?? Disp().OfType<DataRow>().FirstOrDefault();
				CurrentRow = f; if (f != null) Pick(f, false);
			}
		}

		internal void Dirty() { disp = null; Invalidate(); }

		internal List<DataRow> Sort(List<DataRow> l)
		{
			if (SortedColumns.Count == 0) return new List<DataRow>(l);
			var cs = SortedColumns.Where(c => c != null).ToList();
			return l.OrderBy(r => r, Comparer<DataRow>.Create((a, b) =>
			{
				foreach (var c in cs) { int k = Cmp(a.Cells[c.FieldName]?.Value, b.Cells[c.FieldName]?.Value); if (k != 0) return c.desc ? -k : k; }
				return 0;
			})).ToList();
		}

		/// <summary>The rows shown in the scrolling part: data rows, group headers and group footers, then the footer rows.</summary>
		internal List<Row> Disp()
		{
			if (disp != null) return disp;
			disp = new List<Row>(); Walk(root);
			disp.AddRange(FooterRows.Where(r => r.Visible));
			return disp;
		}

		void Walk(Group p)
		{
			disp.AddRange(Sort(p.rows).Where(r => r.Visible));
			foreach (var g in p.Groups)
			{
				disp.Add(g.hdr); if (!g.Collapsed) Walk(g);
				disp.AddRange(g.FooterRows.Where(f => f.Visible && (!g.Collapsed || f is SummaryRow s && s.VisibleWhenCollapsed)));
			}
		}

		// ---- values and text ----
		internal static bool Eq(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
		internal static bool IsNum(object v) => v is decimal || v is double || v is float || v is int || v is long || v is short || v is byte;
		internal static string Fmt(object v, string fmt) =>
			v == null || v is DBNull ? "" : v is Image i ? Convert.ToString(i.Tag) : !string.IsNullOrEmpty(fmt) && v is IFormattable x ? x.ToString(fmt, null) : Convert.ToString(v);
		internal static int Cmp(object a, object b)
		{
			if (a is DBNull) a = null; if (b is DBNull) b = null;
			if (a == null || b == null) return a == null ? (b == null ? 0 : -1) : 1;
			if (IsNum(a) && IsNum(b)) return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b));
			return a is IComparable x && a.GetType() == b.GetType() ? x.CompareTo(b) : string.Compare(a.ToString(), b.ToString(), StringComparison.CurrentCulture);
		}
		internal List<Column> Vis() => order.FindAll(c => c.Visible);
		internal string HeaderText(Group g) => $"{Columns[g.GroupBy]?.Title ?? g.GroupBy}: {g.Title} ({g.Raw().Count()})";
		internal object CellValue(Row r, Column c)
		{
			if (r is GroupHeader h) return c == Vis().FirstOrDefault() ? HeaderText(h.G) : null;
			if (r is ColumnManagerRow) return c.Title;
			var x = (r as CellRow)?.Cells[c.FieldName];
			return x is SummaryCell s && (!s.Visible || s.StatFunction == StatFunction.None) ? null : x?.Value;
		}
		internal string CellText(Row r, Column c) =>
			Fmt(CellValue(r, c), ((r as CellRow)?.Cells[c.FieldName] as SummaryCell)?.FormatSpecifier ?? c.FormatSpecifier);
		/// <summary>The rows a print or export shows: the scrolling rows, then the fixed footer rows.</summary>
		internal List<Row> PrintRows() => Disp().Concat(FixedFooterRows.Where(r => r.Visible)).ToList();

		// ---- layout ----
		int Bw => bs == BorderStyle.None ? 0 : bs == BorderStyle.FixedSingle ? 1 : 2;
		int SelW => RowSelectorPane.Visible ? 16 : 0;
		Rectangle Inner { get { var r = ClientRectangle; r.Inflate(-Bw, -Bw); if (vs.Visible) r.Width -= vs.Width; if (hs.Visible) r.Height -= hs.Height; return r; } }
		static int Hh(RowList l) => l.Where(r => r.Visible).Sum(r => r.Height);
		Rectangle Body { get { var r = Inner; int h = Hh(FixedHeaderRows); return new Rectangle(r.X, r.Y + h, r.Width, Math.Max(0, r.Height - h - Hh(FixedFooterRows))); } }

		IEnumerable<(Row r, int y)> Shown()
		{
			int y = Inner.Y; var b = Body; var d = Disp();
			foreach (var r in FixedHeaderRows.Where(r => r.Visible)) { yield return (r, y); y += r.Height; }
			for (int i = vs.Value; i < d.Count && y < b.Bottom; i++) { yield return (d[i], y); y += d[i].Height; }
			y = b.Bottom;
			foreach (var r in FixedFooterRows.Where(r => r.Visible)) { yield return (r, y); y += r.Height; }
		}

		internal (Row r, Column c, Rectangle rc) Hit(Point p)
		{
			var R = Inner;
			foreach (var (r, y) in Shown().Reverse())
				if (p.Y >= y && p.Y < y + r.Height)
				{
					int x = R.X + SelW - hs.Value;
					foreach (var c in Vis()) { if (p.X >= x && p.X < x + c.Width && p.X >= R.X + SelW) return (r, c, new Rectangle(x, y, c.Width, r.Height)); x += c.Width; }
					return (r, null, Rectangle.Empty);
				}
			return (null, null, Rectangle.Empty);
		}

		void Scrolls()
		{
			var d = Disp(); int bh = Body.Height, k = 0, h = 0;
			for (int i = d.Count - 1; i >= 0 && (h += d[i].Height) <= bh; i--) k++;
			int tw = SelW + Vis().Sum(c => c.Width);
			bool v = k < d.Count, hz = tw > ClientSize.Width - 2 * Bw - (v ? vs.Width : 0);
			if (vs.Visible != v) vs.Visible = v;
			if (hs.Visible != hz) hs.Visible = hz;
			Bar(vs, Math.Max(0, d.Count - 1), Math.Max(1, k), d.Count - k);
			Bar(hs, tw, Math.Max(1, Inner.Width), tw - Inner.Width);
		}

		static void Bar(ScrollBar s, int max, int large, int cap)
		{
			int v = Math.Max(0, Math.Min(Math.Min(s.Value, cap), max));
			if (s.Value > v) s.Value = v;
			s.Maximum = max; s.LargeChange = large; s.Value = v;
		}

		internal void Show(Row r)
		{
			Scrolls(); var d = Disp(); int i = d.IndexOf(r);
			if (i < 0) return;
			int t = i, h = 0;
			while (t >= 0 && (h += d[t].Height) <= Body.Height) t--;
			if (i < vs.Value) vs.Value = i; else if (t + 1 > vs.Value) vs.Value = Math.Min(vs.Maximum, t + 1);
			Invalidate();
		}

		// ---- painting ----
		static Color C(params Color[] cs) => cs.FirstOrDefault(c => !c.IsEmpty);

		protected override void OnPaint(PaintEventArgs e)
		{
			Scrolls();
			var g = e.Graphics; var R = Inner; var b = Body;
			foreach (var (r, y) in Shown())
			{
				g.SetClip(y >= b.Y && y < b.Bottom ? b : R);
				PaintRow(g, r, new Rectangle(R.X, y, R.Width, r.Height));
			}
			g.ResetClip();
			if (Bw == 1) ControlPaint.DrawBorder(g, ClientRectangle, Color.DimGray, ButtonBorderStyle.Solid);
			else if (Bw == 2) ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken);
		}

		static void Fill(Graphics g, Rectangle r, Color c) { using (var b = new SolidBrush(c)) g.FillRectangle(b, r); }

		void PaintRow(Graphics g, Row r, Rectangle rc)
		{
			var s = sheet; var f = r.Font; var area = new Rectangle(rc.X + SelW, rc.Y, rc.Width - SelW, rc.Height);
			if (SelW > 0)
			{
				var p = new Rectangle(rc.X, rc.Y, SelW, rc.Height);
				Fill(g, p, C(RowSelectorPane.BackColor, SystemColors.Control));
				g.DrawRectangle(SystemPens.ControlDark, p.X, p.Y, p.Width - 1, p.Height - 1);
				int m = p.Y + p.Height / 2;
				if (r == cur) g.FillPolygon(Brushes.Black, new[] { new Point(p.X + 5, m - 4), new Point(p.X + 5, m + 4), new Point(p.X + 9, m) });
			}
			switch (r)
			{
				case GroupByRow _:
					Fill(g, area, C(r.BackColor, s.GroupByRow.BackColor, SystemColors.ControlDark));
					int x = area.X + 4; var cf = s.GroupByRow.CellFont ?? Font;
					foreach (var t in GroupTemplates)
					{
						var txt = Columns[t.GroupBy]?.Title ?? t.GroupBy; int w = TextRenderer.MeasureText(txt, cf).Width + 12;
						var bx = new Rectangle(x, rc.Y + 4, w, rc.Height - 8);
						Fill(g, bx, C(s.GroupByRow.CellBackColor, SystemColors.Control)); g.DrawRectangle(SystemPens.ControlDarkDark, bx);
						TextRenderer.DrawText(g, txt, cf, bx, C(s.GroupByRow.CellForeColor, SystemColors.ControlText));
						x += w + 4;
					}
					if (GroupTemplates.Count == 0)
						TextRenderer.DrawText(g, "Drag a column header here to group by that column.", Font, area, SystemColors.GrayText, TextFormatFlags.VerticalCenter);
					return;
				case TextRow t:
					Fill(g, area, C(r.BackColor, s.FixedHeader.BackColor, SystemColors.Control));
					TextRenderer.DrawText(g, t.Text, f, Rectangle.Inflate(area, -4, 0), C(r.ForeColor, s.FixedHeader.ForeColor, SystemColors.ControlText),
						(TextFormatFlags)((int)t.HorizontalAlignment) | (TextFormatFlags)((int)t.VerticalAlignment * 4));
					return;
				case GroupHeader h:
					Fill(g, area, C(s.GroupManagerRow.BackColor, SystemColors.ControlLight));
					var box = new Rectangle(area.X + 4 + h.G.level * 12, rc.Y + rc.Height / 2 - 4, 8, 8);
					g.DrawRectangle(SystemPens.ControlDarkDark, box);
					g.DrawLine(SystemPens.ControlText, box.X + 2, box.Y + 4, box.X + 6, box.Y + 4);
					if (h.G.Collapsed) g.DrawLine(SystemPens.ControlText, box.X + 4, box.Y + 2, box.X + 4, box.Y + 6);
					using (var bf = new Font(Font, FontStyle.Bold))
						TextRenderer.DrawText(g, HeaderText(h.G), bf, new Rectangle(box.Right + 4, rc.Y, area.Right - box.Right - 4, rc.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter);
					return;
			}
			Color back, fore; bool hdr = r is ColumnManagerRow;
			if (r is DataRow d)
			{
				bool act = ContainsFocus, sel = SelectedRows.Contains(d) && (act || !HideSelection);
				var alt = DataRowTemplateStyles.Count > 0 ? DataRowTemplateStyles[d.index % DataRowTemplateStyles.Count] : null;
				back = sel ? (act ? SelectionBackColor : InactiveSelectionBackColor) : C(r.BackColor, alt?.BackColor ?? Color.Empty, BackColor);
				fore = sel ? (act ? SelectionForeColor : InactiveSelectionForeColor) : C(r.ForeColor, alt?.ForeColor ?? Color.Empty, ForeColor);
			}
			else
			{
				var p = hdr ? s.ColumnManagerRow : s.FixedFooter;
				back = C(r.BackColor, p.BackColor, SystemColors.Control); fore = C(r.ForeColor, p.ForeColor, SystemColors.ControlText);
				f = r.f ?? p.Font ?? f;
				Fill(g, area, back);
			}
			var st = g.Save(); g.SetClip(area, CombineMode.Intersect);
			int cx = area.X - hs.Value;
			using (var pen = new Pen(GridLineColor) { DashStyle = GridLineStyle })
				foreach (var c in Vis())
				{
					var cr = new Rectangle(cx, rc.Y, c.Width, rc.Height); cx += c.Width;
					if (cr.Right < area.X || cr.X > area.Right) continue;
					var cell = ((CellRow)r).Cells[c.FieldName];
					if (hdr) PaintHeader(g, c, cell as ColumnManagerCell, cr, fore, f);
					else PaintCell(g, r, cell, c, cr, back, fore, f);
					g.DrawLine(hdr ? SystemPens.ControlDark : pen, cr.Right - 1, cr.Y, cr.Right - 1, cr.Bottom - 1);
					g.DrawLine(hdr ? SystemPens.ControlDark : pen, cr.X, cr.Bottom - 1, cr.Right - 1, cr.Bottom - 1);
				}
			g.Restore(st);
		}

		void PaintHeader(Graphics g, Column c, ColumnManagerCell cell, Rectangle cr, Color fore, Font f)
		{
			TextRenderer.DrawText(g, c.Title, cell?.Font ?? f, Rectangle.Inflate(cr, -3, 0), fore, TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix);
			if (!SortedColumns.Contains(c) || !c.Visible) return;
			int x = cr.Right - 12, m = cr.Y + cr.Height / 2, k = c.desc ? -1 : 1;
			g.FillPolygon(SystemBrushes.ControlDarkDark, new[] { new Point(x, m + 2 * k), new Point(x + 8, m + 2 * k), new Point(x + 4, m - 2 * k) });
		}

		void PaintCell(Graphics g, Row r, Cell cell, Column c, Rectangle cr, Color back, Color fore, Font f)
		{
			Fill(g, cr, cell == null || cell.BackColor.IsEmpty ? back : cell.BackColor);
			if (cell == null) return;
			var v = CellValue(r, c); var vw = r is DataRow ? cell.Viewer : null;
			if (vw != null) vw.Paint(g, cr, cell);
			else if (v is Image im)
			{
				float k = Math.Min(1f, Math.Min((cr.Width - 2f) / im.Width, (cr.Height - 2f) / im.Height));
				int w = (int)(im.Width * k), h = (int)(im.Height * k);
				g.DrawImage(im, cr.X + (cr.Width - w) / 2, cr.Y + (cr.Height - h) / 2, w, h);
			}
			else if (r is DataRow && (v is bool || c.DataType == typeof(bool)))
				ControlPaint.DrawCheckBox(g, cr.X + (cr.Width - 13) / 2, cr.Y + (cr.Height - 13) / 2, 13, 13, v is true ? ButtonState.Checked | ButtonState.Flat : ButtonState.Flat);
			else
				TextRenderer.DrawText(g, CellText(r, c), f, Rectangle.Inflate(cr, -3, 0), fore,
					TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix | (IsNum(v) ? TextFormatFlags.Right : 0));
			if (!string.IsNullOrEmpty(cell.ErrorDescription)) g.DrawRectangle(Pens.Red, cr.X, cr.Y, cr.Width - 2, cr.Height - 2);
			if (ShowFocusRectangle && r == cur && c == curCol && ContainsFocus) ControlPaint.DrawFocusRectangle(g, Rectangle.Inflate(cr, -1, -1));
		}

		// ---- mouse, keys and editing ----
		void Pick(Row r, bool add)
		{
			if (!add) SelectedRows.Clear();
			if (SelectedRows.Contains(r)) SelectedRows.Remove(r); else SelectedRows.Add(r);
		}

		void SetCol(Column c) { if (c == null || c == curCol) return; curCol = c; CurrentCellChanged?.Invoke(this, EventArgs.Empty); Invalidate(); }

		protected override void OnMouseDown(MouseEventArgs e)
		{
			if (!(TopLevelControl is ToolStripDropDown)) Focus();
			EndEditor(true); base.OnMouseDown(e);
			var (r, c, _) = Hit(e.Location);
			if (r is ColumnManagerRow) drag = c;
			else if (r is GroupByRow)
			{
				int x = Inner.X + SelW + 4;
				foreach (var t in GroupTemplates)
				{
					int w = TextRenderer.MeasureText(Columns[t.GroupBy]?.Title ?? t.GroupBy, sheet.GroupByRow.CellFont ?? Font).Width + 12;
					if (e.X >= x && e.X < x + w) { GroupTemplates.Remove(t); UpdateGrouping(); break; }
					x += w + 4;
				}
			}
			else if (r is GroupHeader h) { if (h.G.Collapsed) h.G.Expand(); else h.G.Collapse(); }
			else if (r is DataRow d)
			{
				bool same = d == cur && c == curCol;
				SetCol(c); CurrentRow = d;
				Pick(d, (ModifierKeys & Keys.Control) != 0 && SelectionMode != SelectionMode.One);
				if (c != null && e.Button == MouseButtons.Left) Edit(d.Cells[c.FieldName], same);
			}
		}

		protected override void OnMouseUp(MouseEventArgs e)
		{
			base.OnMouseUp(e);
			var c = drag; drag = null;
			if (c == null) return;
			var (r, c2, _) = Hit(e.Location);
			if (r is GroupByRow && c.CanBeGrouped && !GroupTemplates.Any(t => Eq(t.GroupBy, c.FieldName))) { GroupTemplates.Add(new Group(c.FieldName)); UpdateGrouping(); }
			else if (r is ColumnManagerRow && c2 == c && c.CanBeSorted)
			{
				bool desc = SortedColumns.Count == 1 && SortedColumns[0] == c && !c.desc;
				SortedColumns.Clear(); c.desc = desc; SortedColumns.Add(c);
			}
		}

		protected override void OnMouseDoubleClick(MouseEventArgs e)
		{
			base.OnMouseDoubleClick(e);
			var (r, c, _) = Hit(e.Location);
			if (r is DataRow d && c != null) d.Cells[c.FieldName]?.Raise(true);
		}

		protected override void OnMouseWheel(MouseEventArgs e)
		{
			base.OnMouseWheel(e);
			if (vs.Visible) { vs.Value = Math.Max(0, Math.Min(vs.Maximum - vs.LargeChange + 1, vs.Value - e.Delta / 40)); Invalidate(); }
		}

		protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); Invalidate(); }
		protected override void OnLostFocus(EventArgs e) { base.OnLostFocus(e); Invalidate(); }

		protected override bool IsInputKey(Keys k) => (k & Keys.KeyCode) >= Keys.Left && (k & Keys.KeyCode) <= Keys.Down || base.IsInputKey(k);

		protected override void OnKeyDown(KeyEventArgs e)
		{
			base.OnKeyDown(e);
			if (e.Handled) return;
			var d = Disp().OfType<DataRow>().ToList(); var v = Vis();
			int i = d.IndexOf(cur as DataRow), j = v.IndexOf(curCol), page = Math.Max(1, vs.LargeChange);
			switch (e.KeyCode)
			{
				case Keys.Up: i--; break;
				case Keys.Down: i++; break;
				case Keys.PageUp: i = Math.Max(0, i - page); break;
				case Keys.PageDown: i = Math.Min(d.Count - 1, i + page); break;
				case Keys.Home: i = 0; break;
				case Keys.End: i = d.Count - 1; break;
				case Keys.Left when AllowCellNavigation && j > 0: SetCol(v[j - 1]); break;
				case Keys.Right when AllowCellNavigation && j < v.Count - 1: SetCol(v[j + 1]); break;
				case Keys.Enter: (cur as DataRow)?.EndEdit(); return;
				case Keys.F2: case Keys.Space: if (CurrentCell != null) Edit(CurrentCell, true); return;
				default: return;
			}
			if (i >= 0 && i < d.Count && d[i] != cur) { CurrentRow = d[i]; Pick(d[i], false); Show(d[i]); }
			e.Handled = true;
		}

		/// <summary>Boolean cells toggle on a click; cells with an editor open it on a click (or on a second click).</summary>
		void Edit(Cell cell, bool same)
		{
			var c = cell.ParentColumn; var m = cell.Editor;
			if (c == null || cell.ReadOnly || !(cell.ParentRow is DataRow d)) return;
			bool toggle = m == null && c.DataType == typeof(bool);
			if (!toggle && !same && (m == null || !m.click)) return;
			cell.Raise(false);
			if (toggle) { d.Touch(); cell.Value = !(cell.Value is true); return; }
			edMgr = m ?? (txt ?? (txt = new CellEditorManager(new TextBox { BorderStyle = BorderStyle.None }, "Text", true, true)));
			edCell = cell; ed = edMgr.Activate(cell);
			foreach (var (r, y) in Shown()) if (r == d) ed.Bounds = new Rectangle(Inner.X + SelW - hs.Value + Vis().TakeWhile(k => k != c).Sum(k => k.Width), y, c.Width, r.Height); Controls.Add(ed); ed.BringToFront(); ed.Focus();
			ed.Leave += EdLeave; ed.KeyDown += EdKey;
		}

		void EdLeave(object s, EventArgs e) => EndEditor(true);
		void EdKey(object s, KeyEventArgs e) { if (e.KeyCode == Keys.Enter || e.KeyCode == Keys.Escape) { EndEditor(e.KeyCode == Keys.Enter); Focus(); } }

		void EndEditor(bool commit)
		{
			var k = ed; if (k == null) return;
			ed = null; k.Leave -= EdLeave; k.KeyDown -= EdKey;
			if (commit)
				try { var v = edMgr.Value(k, edCell); if (!Equals(v, edCell.Value)) { ((DataRow)edCell.ParentRow).Touch(); edCell.Value = v; } edCell.ErrorDescription = null; }
				catch (Exception x) { edCell.ErrorDescription = x.Message; }
			edMgr.Deactivate(k); Controls.Remove(k); Invalidate();
		}
	}
}

namespace Xceed.Grid.Collections
{
	public class RowList : Collection<Row>
	{
		readonly GridControl g; readonly Group grp; readonly bool own;
		internal RowList(GridControl g, Group grp, bool own = true) { this.g = g; this.grp = grp; this.own = own; }
		GridControl G => g ?? grp?.grid;
		protected override void InsertItem(int index, Row r) { base.InsertItem(index, r); if (own) { r.grid = G; r.pg = grp; } Touch(); }
		protected override void RemoveItem(int index) { base.RemoveItem(index); Touch(); }
		protected override void ClearItems() { base.ClearItems(); Touch(); }
		void Touch() { if (own) G?.Dirty(); else G?.Invalidate(); }
	}

	public class ReadOnlyDataRowList : ReadOnlyCollection<DataRow> { internal ReadOnlyDataRowList(IList<DataRow> l) : base(l) { } }

	/// <summary>The grid's data rows in the order of its data source.</summary>
	public class DataRowList : ReadOnlyDataRowList
	{
		readonly GridControl g;
		internal DataRowList(GridControl g) : base(g.rows) { this.g = g; }
		public void RemoveAt(int index) => g.RemoveRow(index);
		public void Clear() => g.ClearRows();
	}
}

namespace Xceed.Grid.Editors
{
	public class CellEditorEventArgs : EventArgs { internal CellEditorEventArgs(Control c) { Control = c; } public Control Control { get; } }

	/// <summary>Edits a cell through a control; propertyName names the control property holding the value ("" = none).</summary>
	public class CellEditorManager
	{
		readonly string prop; internal readonly bool click;
		public CellEditorManager(Control templateControl, string propertyName, bool commitOnLeave, bool activateOnClick) { TemplateControl = templateControl; prop = propertyName; click = activateOnClick; }
		public CellEditorManager(Control templateControl, bool commitOnLeave, bool activateOnClick) : this(templateControl, "", commitOnLeave, activateOnClick) { }
		public Control TemplateControl { get; }
		public event EventHandler<CellEditorEventArgs> ActivatingControl;
		public event EventHandler<CellEditorEventArgs> DeactivatingControl;
		protected virtual CreateControlMode CreateControlMode => CreateControlMode.UseTemplateControl;
		protected virtual Control CreateControl() => UI.ThemedControl.CloneControl(TemplateControl);
		protected virtual void SetControlValueCore(Control control, Cell cell)
		{
			var p = string.IsNullOrEmpty(prop) ? null : TypeDescriptor.GetProperties(control)[prop];
			p?.SetValue(control, Conv(cell.Value, p.PropertyType));
		}
		protected virtual object GetControlValueCore(Control control, Cell cell, Type returnDataType)
		{
			var p = string.IsNullOrEmpty(prop) ? null : TypeDescriptor.GetProperties(control)[prop];
			return p == null ? cell.Value : Conv(p.GetValue(control), returnDataType);
		}
		internal static object Conv(object v, Type t)
		{
			t = Nullable.GetUnderlyingType(t) ?? t;
			if (v == null || v is DBNull) return t == typeof(string) ? "" : null;
			if (t.IsInstanceOfType(v)) return v;
			return v is string s && s.Length == 0 ? null : Convert.ChangeType(v, t);
		}
		internal Control Activate(Cell c)
		{
			var k = CreateControlMode == CreateControlMode.OneInstancePerCellEditor ? CreateControl() : TemplateControl;
			SetControlValueCore(k, c); ActivatingControl?.Invoke(this, new CellEditorEventArgs(k));
			return k;
		}
		internal object Value(Control k, Cell c) => GetControlValueCore(k, c, c.ParentColumn?.DataType ?? typeof(object));
		internal void Deactivate(Control k) => DeactivatingControl?.Invoke(this, new CellEditorEventArgs(k));
	}
}

namespace Xceed.Grid.Viewers
{
	/// <summary>Shows a cell the way its control would: a button's caption, or the value (as a link for a LinkLabel).</summary>
	public class CellViewerManager
	{
		internal readonly Control ctl; readonly string prop;
		public CellViewerManager(Control templateControl, string propertyName) { ctl = templateControl; prop = propertyName; }
		protected internal virtual string GetText(Cell cell) => string.IsNullOrEmpty(prop) ? ctl.Text : GridControl.Fmt(cell.Value, cell.ParentColumn?.FormatSpecifier);
		internal void Paint(Graphics g, Rectangle r, Cell cell)
		{
			bool btn = ctl is ButtonBase; var l = ctl as LinkLabel;
			if (btn) ControlPaint.DrawButton(g, Rectangle.Inflate(r, -1, -1), ButtonState.Normal);
			using (var f = new Font(ctl.Font, l != null ? FontStyle.Underline : ctl.Font.Style))
				TextRenderer.DrawText(g, GetText(cell), f, Rectangle.Inflate(r, -3, 0), l?.LinkColor ?? ctl.ForeColor,
					TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | (btn ? TextFormatFlags.HorizontalCenter : 0));
		}
	}
}
