// Stand-in for Telerik UI for WinForms' RadGridView: a real DataGridView bound to a list, with the
// grid's column, row and cell model, its events (raised by clicks and painting), column groups
// painted as a band over the headers, and the layout kept in an XML file.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace Telerik.WinControls.UI
{
    public class RadGridView : Control, ISupportInitialize
    {
        internal readonly GridHost View;
        readonly BindingSource source = new BindingSource();
        readonly int headerHeight;
        Type itemType;
        ColumnGroupsViewDefinition viewDefinition;

        public RadGridView()
        {
            View = new GridHost(this) { Dock = DockStyle.Fill };
            headerHeight = View.ColumnHeadersHeight;
            Controls.Add(View);
            Rows = new GridViewRowCollection(this);
            ColumnChooser = new GridViewColumnChooser(this);
        }

        public event EventHandler<GridViewCellEventArgs> CellClick;
        public event EventHandler<ValueChangingEventArgs> CellValueChanging;
        public event EventHandler<GridViewCollectionChangedEventArgs> RowsChanged;
        public event EventHandler<CellFormattingEventArgs> CellFormatting;
        public event EventHandler<CellFormattingEventArgs> ViewCellFormatting;
        public event EventHandler<RowFormattingEventArgs> RowFormatting;

        public GridViewColumnCollection Columns { get; } = new GridViewColumnCollection();
        public GridViewRowCollection Rows { get; }
        public GridViewColumnChooser ColumnChooser { get; }
        public bool ReadOnly { get => View.ReadOnly; set => View.ReadOnly = value; }
        /// <summary>
        /// ThemeName is stored but never applied in this stub; in Telerik it picks the theme the
        /// grid is drawn with.
        /// </summary>
        public string ThemeName { get; set; }
        /// <summary>
        /// Settings on this root element, such as ApplyShapeToControl, change nothing in this stub;
        /// in Telerik, ApplyShapeToControl clips the control to the root element's shape.
        /// </summary>
        public RootRadElement RootElement { get; } = new RootRadElement();

        /// <summary>
        /// The bound list. A list of a new item type makes the columns (one per public property);
        /// binding again (the same list or another of that type) keeps the columns and shows the rows anew.
        /// </summary>
        public object DataSource
        {
            get => source.DataSource;
            set
            {
                if (InvokeRequired && IsHandleCreated) { Invoke((Action)(() => DataSource = value)); return; }
                var type = value == null ? null : ListBindingHelper.GetListItemType(value);
                if (type != itemType) MakeColumns(value, type);
                if (ReferenceEquals(source.DataSource, value)) source.ResetBindings(false); else source.DataSource = value;
                if (View.DataSource == null) View.DataSource = source;
                View.Invalidate();
                OnRowsChanged();
            }
        }

        public GridViewRowInfo CurrentRow
        {
            get { var c = View.CurrentCell; return c != null && c.RowIndex >= 0 && c.RowIndex < Rows.Count ? Rows[c.RowIndex] : null; }
        }

        public GridDataCellElement CurrentCell
        {
            get
            {
                var row = CurrentRow;
                return row == null ? null : new GridDataCellElement { ColumnInfo = Columns[View.CurrentCell.ColumnIndex], RowInfo = row };
            }
        }

        /// <summary>Orders the columns group by group and paints the groups' band over the headers.</summary>
        public ColumnGroupsViewDefinition ViewDefinition
        {
            get => viewDefinition;
            set
            {
                viewDefinition = value;
                if (value != null)
                {
                    var grouped = value.ColumnGroups.SelectMany(g => g.Rows).SelectMany(r => r.Columns).Where(c => c != null && c.Column.DataGridView == View).Distinct().ToList();
                    Order(grouped.Concat(Columns.Except(grouped).OrderBy(c => c.Column.DisplayIndex)));
                }
                View.ColumnHeadersHeight = value == null ? headerHeight : 2 * headerHeight;
                View.Invalidate();
            }
        }

        /// <summary>Writes each column's name, display order, width and visibility.</summary>
        public void SaveLayout(string fileName)
        {
            new XElement("GridLayout", Columns.Select(c => new XElement("Column",
                new XAttribute("Name", c.Name), new XAttribute("DisplayIndex", c.Column.DisplayIndex),
                new XAttribute("Width", c.Width), new XAttribute("Visible", c.IsVisible)))).Save(fileName);
        }

        public void LoadLayout(string fileName)
        {
            var saved = XElement.Load(fileName).Elements("Column")
                .Select(e => new { Column = Columns[(string)e.Attribute("Name")], Saved = e })
                .Where(x => x.Column != null).OrderBy(x => (int)x.Saved.Attribute("DisplayIndex")).ToList();
            foreach (var x in saved)
            {
                x.Column.Width = (int)x.Saved.Attribute("Width");
                x.Column.IsVisible = (bool)x.Saved.Attribute("Visible");
            }
            Order(saved.Select(x => x.Column));
        }

        /// <summary>
        /// The grid's click path (the DataGridView's CellClick calls it): makes the cell current; on
        /// a check-box cell raises CellValueChanging and, unless cancelled (or the grid is ReadOnly),
        /// sets the new value; then raises CellClick.
        /// </summary>
        public void ClickCell(int rowIndex, int columnIndex)
        {
            if (columnIndex < 0 || columnIndex >= Columns.Count) return;
            var column = Columns[columnIndex];
            var row = rowIndex >= 0 && rowIndex < Rows.Count ? Rows[rowIndex] : null;
            if (row != null && rowIndex < View.Rows.Count)
            {
                var cell = View[columnIndex, rowIndex];
                if (View.CurrentCell != cell && cell.Visible) View.CurrentCell = cell;
                if (column.Column is DataGridViewCheckBoxColumn && !ReadOnly)
                {
                    var value = row.Cells[column.Name];
                    var args = new ValueChangingEventArgs(value.Value, !(value.Value is bool b && b));
                    CellValueChanging?.Invoke(this, args);
                    if (!args.Cancel) value.Value = args.NewValue;
                }
            }
            CellClick?.Invoke(this, new GridViewCellEventArgs(row, column, rowIndex, columnIndex));
        }

        // Puts the columns at the end of the display order, one after another. Mono's DisplayIndex
        // setter re-sorts all columns without shifting (a tie lands either way), so there an index
        // past the end is given; .NET takes the last index and shifts the others.
        void Order(IEnumerable<GridViewColumn> columns)
        {
            int last = Type.GetType("Mono.Runtime") != null ? int.MaxValue : View.Columns.Count - 1;
            foreach (var c in columns.ToList()) c.Column.DisplayIndex = last;
        }

        internal object Item(int index) => source[index];
        internal int ItemCount => source.DataSource == null ? 0 : source.Count;
        internal IEnumerable<GridViewColumn> VisibleColumns => Columns.Where(c => c.IsVisible).OrderBy(c => c.Column.DisplayIndex).ToList();

        internal void OnRowsChanged() => RowsChanged?.Invoke(this, new GridViewCollectionChangedEventArgs());

        internal void RefreshRow(int index)
        {
            Action a = () => { if (index < View.Rows.Count) View.InvalidateRow(index); };
            if (InvokeRequired && IsHandleCreated) BeginInvoke(a); else a();
        }

        void MakeColumns(object list, Type type)
        {
            View.DataSource = null;
            View.Columns.Clear();
            Columns.Items.Clear();
            itemType = type;
            if (list == null) return;
            foreach (PropertyDescriptor p in ListBindingHelper.GetListItemProperties(list))
            {
                var column = (Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType) == typeof(bool)
                    ? new DataGridViewCheckBoxColumn { ReadOnly = true } : (DataGridViewColumn)new DataGridViewTextBoxColumn();
                column.Name = column.DataPropertyName = column.HeaderText = p.Name;
                column.SortMode = DataGridViewColumnSortMode.NotSortable;
                View.Columns.Add(column);
                Columns.Items.Add(new GridViewColumn(column, p));
            }
        }

        internal void PaintCell(DataGridViewCellPaintingEventArgs e)
        {
            if (e.ColumnIndex < 0 || e.ColumnIndex >= Columns.Count) return;
            var column = Columns[e.ColumnIndex];
            if (e.RowIndex < 0)
            {
                var header = new GridHeaderCellElement { ColumnInfo = column, Text = column.HeaderText };
                ViewCellFormatting?.Invoke(this, new CellFormattingEventArgs(header, column, null, -1));
                var r = e.CellBounds;
                if (viewDefinition != null) r = Rectangle.FromLTRB(r.Left, r.Top + r.Height / 2, r.Right, r.Bottom);
                PaintBox(e.Graphics, r, header, e.CellStyle);
                e.Handled = true;
                return;
            }
            if (e.RowIndex >= Rows.Count) return;
            var row = Rows[e.RowIndex];
            // A new element is made for every painted cell, so settings made in one CellFormatting
            // call never carry over to another cell. Telerik reuses cell elements while scrolling,
            // so there a handler has to reset what it set.
            var cell = new GridDataCellElement { ColumnInfo = column, RowInfo = row, Text = Convert.ToString(e.FormattedValue) };
            CellFormatting?.Invoke(this, new CellFormattingEventArgs(cell, column, row, e.RowIndex));
            if (cell.DrawFill && cell.BackColor.A > 0) e.CellStyle.BackColor = cell.BackColor;
            if (!cell.ForeColor.IsEmpty) e.CellStyle.ForeColor = cell.ForeColor;
            var viewCell = View[e.ColumnIndex, e.RowIndex];
            if (viewCell.ToolTipText != (cell.ToolTipText ?? "")) viewCell.ToolTipText = cell.ToolTipText ?? "";
            if (cell.Image == null) { e.Paint(e.ClipBounds, DataGridViewPaintParts.All); e.Handled = true; return; }
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All & ~DataGridViewPaintParts.ContentForeground);
            var b = e.CellBounds;
            float scale = Math.Min(1f, Math.Min((b.Width - 2f) / cell.Image.Width, (b.Height - 2f) / cell.Image.Height));
            int w = (int)(cell.Image.Width * scale), h = (int)(cell.Image.Height * scale);
            e.Graphics.DrawImage(cell.Image, b.X + (b.Width - w) / 2, b.Y + (b.Height - h) / 2, w, h);
            e.Handled = true;
        }

        internal void FormatRow(int rowIndex)
        {
            if (rowIndex >= 0 && rowIndex < Rows.Count) RowFormatting?.Invoke(this, new RowFormattingEventArgs(new GridRowElement { RowInfo = Rows[rowIndex] }));
        }

        // The group band: one box per group, over the top half of its columns' headers.
        internal void PaintGroups(Graphics g)
        {
            if (viewDefinition == null || !View.ColumnHeadersVisible) return;
            int left = View.RowHeadersVisible ? View.RowHeadersWidth : 0, x = left - View.HorizontalScrollingOffset;
            var xs = new Dictionary<DataGridViewColumn, int>();
            foreach (var c in View.Columns.Cast<DataGridViewColumn>().Where(c => c.Visible).OrderBy(c => c.DisplayIndex)) { xs[c] = x; x += c.Width; }
            g.SetClip(Rectangle.FromLTRB(left, 0, View.ClientSize.Width, View.ColumnHeadersHeight));
            foreach (var group in viewDefinition.ColumnGroups)
            {
                var columns = group.Rows.SelectMany(r => r.Columns).Where(c => c != null && xs.ContainsKey(c.Column)).Select(c => c.Column).ToList();
                if (columns.Count == 0) continue;
                var cell = new GridColumnGroupCellElement { Text = group.Text };
                ViewCellFormatting?.Invoke(this, new CellFormattingEventArgs(cell, null, null, -1));
                int from = columns.Min(c => xs[c]), to = columns.Max(c => xs[c] + c.Width);
                PaintBox(g, new Rectangle(from, 0, to - from, View.ColumnHeadersHeight / 2), cell, View.ColumnHeadersDefaultCellStyle);
            }
            g.ResetClip();
        }

        static void PaintBox(Graphics g, Rectangle r, GridCellElement cell, DataGridViewCellStyle style)
        {
            using (var back = new SolidBrush(cell.DrawFill && cell.BackColor.A > 0 ? cell.BackColor : style.BackColor)) g.FillRectangle(back, r);
            g.DrawRectangle(SystemPens.ControlDark, r.X, r.Y, r.Width - 1, r.Height - 1);
            TextRenderer.DrawText(g, cell.Text, cell.Font ?? style.Font ?? Control.DefaultFont, r, cell.ForeColor.IsEmpty ? style.ForeColor : cell.ForeColor,
                TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis);
        }

        /// <summary>
        /// BeginInit and EndInit are empty in this stub, so nothing is deferred while the designer
        /// code sets properties; in Telerik they suspend and resume the grid's updates.
        /// </summary>
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    internal class GridHost : DataGridView
    {
        readonly RadGridView grid;

        public GridHost(RadGridView grid)
        {
            this.grid = grid;
            AutoGenerateColumns = false;
            AllowUserToAddRows = AllowUserToDeleteRows = false;
            EnableHeadersVisualStyles = false;
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            ShowCellToolTips = true;
            DataError += (s, e) => e.ThrowException = false;
        }

        protected override void OnCellClick(DataGridViewCellEventArgs e) { base.OnCellClick(e); grid.ClickCell(e.RowIndex, e.ColumnIndex); }
        protected override void OnCellPainting(DataGridViewCellPaintingEventArgs e) { base.OnCellPainting(e); if (!e.Handled) grid.PaintCell(e); }
        protected override void OnRowPrePaint(DataGridViewRowPrePaintEventArgs e) { base.OnRowPrePaint(e); grid.FormatRow(e.RowIndex); }
        protected override void OnPaint(PaintEventArgs e) { base.OnPaint(e); grid.PaintGroups(e.Graphics); }
    }

    public class GridViewColumn
    {
        internal readonly DataGridViewColumn Column;
        internal readonly PropertyDescriptor Property;
        internal GridViewColumn(DataGridViewColumn column, PropertyDescriptor property) { Column = column; Property = property; }
        public string Name => Column.Name;
        public string HeaderText { get => Column.HeaderText; set => Column.HeaderText = value; }
        public bool IsVisible { get => Column.Visible; set => Column.Visible = value; }
        public int Width { get => Column.Width; set => Column.Width = value; }
        public int Index => Column.Index;
    }

    public class GridViewColumnCollection : IEnumerable<GridViewColumn>
    {
        internal readonly List<GridViewColumn> Items = new List<GridViewColumn>();
        /// <summary>The column of that name, or Nothing.</summary>
        public GridViewColumn this[string name] => Items.Find(c => c.Name == name);
        public GridViewColumn this[int index] => Items[index];
        public int Count => Items.Count;
        public IEnumerator<GridViewColumn> GetEnumerator() => Items.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => Items.GetEnumerator();
    }

    /// <summary>
    /// In this stub the chooser shows no window and only lists the grid's columns; in Telerik the
    /// column chooser is a dialog where users hide and show columns.
    /// </summary>
    public class GridViewColumnChooser
    {
        readonly RadGridView grid;
        internal GridViewColumnChooser(RadGridView grid) { this.grid = grid; }
        public List<GridViewColumn> Columns => grid.Columns.ToList();
    }

    public class GridViewRowCollection : IEnumerable<GridViewRowInfo>
    {
        readonly RadGridView grid;
        internal GridViewRowCollection(RadGridView grid) { this.grid = grid; }
        public int Count => grid.ItemCount;
        public GridViewRowInfo this[int index] => index >= 0 && index < Count ? new GridViewRowInfo(grid, index) : throw new ArgumentOutOfRangeException(nameof(index));
        public IEnumerator<GridViewRowInfo> GetEnumerator() { for (int i = 0; i < Count; i++) yield return new GridViewRowInfo(grid, i); }
        IEnumerator IEnumerable.GetEnumerator() => GetEnumerator();
    }

    public class GridViewRowInfo
    {
        readonly RadGridView grid;
        internal GridViewRowInfo(RadGridView grid, int index) { this.grid = grid; Index = index; Cells = new GridViewCellInfoCollection(grid, this); }
        public int Index { get; }
        public object DataBoundItem => grid.Item(Index);
        public GridViewCellInfoCollection Cells { get; }

        public int Height
        {
            get => Index < grid.View.Rows.Count ? grid.View.Rows[Index].Height : 0;
            set { if (Index < grid.View.Rows.Count && grid.View.Rows[Index].Height != value) grid.View.Rows[Index].Height = value; }
        }
    }

    public class GridViewCellInfoCollection
    {
        readonly RadGridView grid;
        readonly GridViewRowInfo row;
        internal GridViewCellInfoCollection(RadGridView grid, GridViewRowInfo row) { this.grid = grid; this.row = row; }
        public GridViewCellInfo this[string columnName] => new GridViewCellInfo(grid, row, grid.Columns[columnName] ?? throw new ArgumentException(columnName));
        public GridViewCellInfo this[int index] => new GridViewCellInfo(grid, row, grid.Columns[index]);
    }

    public class GridViewCellInfo
    {
        readonly RadGridView grid;
        internal GridViewCellInfo(RadGridView grid, GridViewRowInfo row, GridViewColumn column) { this.grid = grid; RowInfo = row; ColumnInfo = column; }
        public GridViewRowInfo RowInfo { get; }
        public GridViewColumn ColumnInfo { get; }

        /// <summary>The bound object's property; setting it writes it there and raises RowsChanged.</summary>
        public object Value
        {
            get => ColumnInfo.Property.GetValue(RowInfo.DataBoundItem);
            set
            {
                var type = Nullable.GetUnderlyingType(ColumnInfo.Property.PropertyType) ?? ColumnInfo.Property.PropertyType;
                if (value != null && !type.IsInstanceOfType(value)) value = Convert.ChangeType(value, type);
                if (Equals(Value, value)) return;
                ColumnInfo.Property.SetValue(RowInfo.DataBoundItem, value);
                grid.RefreshRow(RowInfo.Index);
                grid.OnRowsChanged();
            }
        }
    }

    public class ColumnGroupsViewDefinition
    {
        public List<GridViewColumnGroup> ColumnGroups { get; } = new List<GridViewColumnGroup>();
    }

    public class GridViewColumnGroup
    {
        public GridViewColumnGroup(string text) { Text = text; }
        public string Text { get; set; }
        public List<GridViewColumnGroupRow> Rows { get; } = new List<GridViewColumnGroupRow>();
    }

    public class GridViewColumnGroupRow
    {
        public List<GridViewColumn> Columns { get; } = new List<GridViewColumn>();
    }

    public class LightVisualElement : RadItem
    {
        public bool DrawFill { get; set; }
        /// <summary>
        /// GradientStyle is kept, but painting here ignores it and fills with the solid BackColor
        /// when DrawFill is set; Telerik blends the element's back colors according to
        /// GradientStyle.
        /// </summary>
        public GradientStyles GradientStyle { get; set; } = GradientStyles.Linear;
    }

    public class GridCellElement : LightVisualElement
    {
        public GridViewColumn ColumnInfo { get; internal set; }
        public GridViewRowInfo RowInfo { get; internal set; }

        /// <summary>The cell's value (written through to the bound object).</summary>
        public object Value
        {
            get => RowInfo == null || ColumnInfo == null ? null : RowInfo.Cells[ColumnInfo.Name].Value;
            set { if (RowInfo != null && ColumnInfo != null) RowInfo.Cells[ColumnInfo.Name].Value = value; }
        }
    }

    public class GridDataCellElement : GridCellElement { }
    public class GridHeaderCellElement : GridCellElement { }
    public class GridFilterCellElement : GridCellElement { }
    public class GridColumnGroupCellElement : GridCellElement { }

    public class GridGroupExpanderCellElement : GridCellElement
    {
        public ExpanderItem Expander { get; } = new ExpanderItem();
    }

    public class ExpanderItem : LightVisualElement
    {
        public enum SignStyles { PlusMinus, Triangle, Image }
        /// <summary>
        /// SignStyle is stored, but nothing in this stub draws an expander; in Telerik it picks the
        /// sign shown on a group row's expander.
        /// </summary>
        public SignStyles SignStyle { get; set; }
    }

    public class GridRowElement : LightVisualElement
    {
        public GridViewRowInfo RowInfo { get; internal set; }
    }

    public class GridViewCellEventArgs : EventArgs
    {
        internal GridViewCellEventArgs(GridViewRowInfo row, GridViewColumn column, int rowIndex, int columnIndex) { Row = row; Column = column; RowIndex = rowIndex; ColumnIndex = columnIndex; }
        public GridViewRowInfo Row { get; }
        public GridViewColumn Column { get; }
        public int RowIndex { get; }
        public int ColumnIndex { get; }
    }

    public class ValueChangingEventArgs : CancelEventArgs
    {
        internal ValueChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }

    /// <summary>
    /// These arguments carry nothing in this stub; Telerik's arguments tell the kind of change and
    /// the items involved.
    /// </summary>
    public class GridViewCollectionChangedEventArgs : EventArgs { }

    public class CellFormattingEventArgs : EventArgs
    {
        internal CellFormattingEventArgs(GridCellElement cell, GridViewColumn column, GridViewRowInfo row, int rowIndex) { CellElement = cell; Column = column; Row = row; RowIndex = rowIndex; }
        public GridCellElement CellElement { get; }
        public GridViewColumn Column { get; }
        public GridViewRowInfo Row { get; }
        public int RowIndex { get; }
    }

    public class RowFormattingEventArgs : EventArgs
    {
        internal RowFormattingEventArgs(GridRowElement row) { RowElement = row; }
        public GridRowElement RowElement { get; }
    }
}
