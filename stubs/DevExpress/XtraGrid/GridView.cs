// Stand-in for DevExpress.XtraGrid views (BaseView, ColumnView, GridView) written for this project from its callers.
// A view shows the rows of its data source in a DataGridView (its Surface) with its visible columns; editing goes through the
// repository item editors placed over the cell; master rows open their detail views in the space under the row.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Data.Filtering;
using DevExpress.Utils;
using DevExpress.Utils.Drawing;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid.Views.Base
{
    /// <summary>
    /// Each view owns a GridSurface, a read-only DataGridView that edits only on request, and
    /// raises that surface's mouse events in grid-control coordinates. GridView binds the surface
    /// to a list taken from its source (a private copy of a plain DataView so the filter can
    /// change, or a RowList when rows need an order of their own) and builds one surface column per
    /// visible GridColumn, tagged with it; each shown value, alignment and colour is then set in
    /// OnCellFormatting through the column's editor, display format and RowCellStyle. A left click,
    /// F2 or Enter opens a repository-item editor over the cell, and a commit writes back through
    /// SetRowCellValue. Expanded master rows get a DetailHost panel drawn into extra height added
    /// to their row, and SetDataSource and most filter or sort changes close the editor and drop
    /// those panels. A detail view cloned from a pattern reads its event handlers from that pattern
    /// through V, so handlers added to the pattern also see the clones' events.
    /// </summary>
    internal class GridSurface : DataGridView
    {
        public GridSurface()
        {
            DoubleBuffered = true; AutoGenerateColumns = false; ReadOnly = true; AllowUserToAddRows = false; AllowUserToDeleteRows = false;
            AllowUserToResizeRows = false; RowHeadersWidth = 24; BackgroundColor = SystemColors.Window; BorderStyle = BorderStyle.None;
            EditMode = DataGridViewEditMode.EditProgrammatically;
        }
    }

    public abstract class BaseView : Component, ISupportInitialize
    {
        GridControl grid;
        internal readonly DataGridView Surface = new GridSurface();
        public GridControl GridControl { get => grid; set { grid = value; value?.Register(this); } }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public BaseView ParentView { get; internal set; }
        public bool IsDetailView => ParentView != null;
        public int SourceRowHandle { get; internal set; } = GridControl.InvalidRowHandle;
        public event MouseEventHandler MouseDown, MouseUp, MouseMove;
        public event EventHandler Click, DoubleClick;
        internal abstract void SetDataSource(object source, string member);
        public virtual void BeginUpdate() { }
        public virtual void EndUpdate() { }
        public void BeginDataUpdate() => BeginUpdate();
        public void EndDataUpdate() => EndUpdate();
        internal int Initializing;
        public void BeginInit() => Initializing++;
        public virtual void EndInit() { if (Initializing > 0) Initializing--; }
        public bool Focus() => Surface.Focus();
        public void Invalidate() => Surface.Invalidate();
        public virtual void LayoutChanged() => Surface.Invalidate();
        public virtual void RefreshData() => Surface.Refresh();
        /// <summary>Points of views are in the grid control's coordinates (as for the main view, whose surface fills it).</summary>
        internal Point ToGrid(Point p) => GridControl == null || !IsDetailView || !Surface.IsHandleCreated ? p : GridControl.PointToClient(Surface.PointToScreen(p));
        internal Point FromGrid(Point p) => GridControl == null || !IsDetailView || !Surface.IsHandleCreated ? p : Surface.PointToClient(GridControl.PointToScreen(p));
        internal void RaiseMouse(int kind, MouseEventArgs e)
        {
            var g = ToGrid(e.Location);
            e = new MouseEventArgs(e.Button, e.Clicks, g.X, g.Y, e.Delta);
            switch (kind)
            {
                case 0: MouseDown?.Invoke(this, e); break;
                case 1: MouseUp?.Invoke(this, e); break;
                case 2: MouseMove?.Invoke(this, e); break;
                case 3: Click?.Invoke(this, e); break;
                case 4: DoubleClick?.Invoke(this, e); break;
            }
            if (kind < 3) GridControl?.RaiseMouse(e, kind == 2 ? 3 : kind);
        }
        protected override void Dispose(bool disposing)
        {
            if (disposing) { GridControl?.Unregister(this); Surface.Dispose(); }
            base.Dispose(disposing);
        }
    }

    public abstract class ColumnView : BaseView
    {
        protected ColumnView() { Columns = new GridColumnCollection(this); SortInfo = new GridColumnSortInfoCollection(this); }
        public GridColumnCollection Columns { get; }
        public GridColumnSortInfoCollection SortInfo { get; }
        internal abstract void OnColumnsChanged();
        internal abstract void OnSortChanged();
        internal abstract void BestFitColumn(GridColumn column);
        internal virtual GridColumn CreateColumn() => new GridColumn();
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    using DevExpress.XtraGrid.Views.Base;

    public class GridOptionsView
    {
        /// <summary>
        /// GridView here draws no group panel, whatever ShowGroupPanel says; DevExpress shows one
        /// above the column headers when it is true.
        /// </summary>
        public bool ShowGroupPanel { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ColumnAutoWidth { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public GroupFooterShowMode GroupFooterShowMode { get; set; }
        public bool RowAutoHeight { get; set; }
        public bool ShowGroupExpandCollapseButtons { get; set; } = true;
        public GridAnimationType AnimationType { get; set; }
        public bool ShowCardExpandButton { get; set; }
        public bool ShowQuickCustomizeButton { get; set; }
    }
    public class GridOptionsCustomization
    {
        public bool AllowColumnMoving { get; set; } = true;
        public bool AllowFilter { get; set; } = true;
        public bool AllowQuickHideColumns { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowRowSizing { get; set; }
        public bool AllowColumnResizing { get; set; } = true;
        public bool AllowBandMoving { get; set; } = true;
        public bool ShowBandsInCustomizationForm { get; set; } = true;
    }
    public class GridOptionsMenu
    {
        public bool EnableColumnMenu { get; set; } = true;
        public bool EnableFooterMenu { get; set; } = true;
        public bool EnableGroupPanelMenu { get; set; } = true;
        public bool ShowDateTimeGroupIntervalItems { get; set; } = true;
        public bool ShowGroupSortSummaryItems { get; set; } = true;
        public bool ShowAutoFilterRowItem { get; set; } = true;
    }
    public class GridOptionsBehavior
    {
        public DefaultBoolean AllowAddRows { get; set; } = DefaultBoolean.Default;
        public DefaultBoolean AllowDeleteRows { get; set; } = DefaultBoolean.Default;
        public bool Editable { get; set; } = true;
        public bool ReadOnly { get; set; }
        public EditorShowMode EditorShowMode { get; set; }
        public bool AutoExpandAllGroups { get; set; }
        public bool AllowExpandCollapse { get; set; } = true;
    }
    public class GridOptionsSelection
    {
        public GridMultiSelectMode MultiSelectMode { get; set; }
        public bool MultiSelect { get; set; }
        public bool EnableAppearanceFocusedCell { get; set; } = true;
        public bool EnableAppearanceFocusedRow { get; set; } = true;
        public bool UseIndicatorForSelection { get; set; } = true;
        public bool InvertSelection { get; set; }
    }
    public class GridOptionsPrint
    {
        public bool AutoWidth { get; set; } = true;
        public bool PrintDetails { get; set; }
        public bool ExpandAllDetails { get; set; }
        public bool PrintPreview { get; set; }
    }
    public class GridOptionsFilter
    {
        public bool AllowFilterEditor { get; set; } = true;
        public bool AllowColumnMRUFilterList { get; set; } = true;
        public bool AllowMRUFilterList { get; set; } = true;
    }
    public class GridOptionsClipboard { public DefaultBoolean CopyColumnHeaders { get; set; } }
    public class GridViewAppearances
    {
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject SelectedRow { get; } = new AppearanceObject();
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject FocusedRow { get; } = new AppearanceObject();
        public AppearanceObject HideSelectionRow { get; } = new AppearanceObject();
    }

    /// <summary>Rows and columns of a data source in a DataGridView, with the DevExpress row handles (row index in the shown order).</summary>
    public class GridView : ColumnView
    {
        const string ExpanderName = "\u0001expand";
        object source; string member; IList list, baseList; DataView dataView; string baseFilter = "", filter = "";
        PropertyDescriptorCollection props;
        bool filterEnabled = true, columnsDirty;
        int updates;
        BaseEdit editor; int editRow; GridColumn editColumn; bool editReadOnly; object editStart;
        readonly Dictionary<object, DetailHost> details = new Dictionary<object, DetailHost>();
        internal GridView Pattern;
        string lastSelection; bool selectionPending;
        /// <summary>Once the surface has settled, tells of a selection that differs from the last one told.</summary>
        void RaiseSelectionChanged()
        {
            selectionPending = false;
            string now = string.Join(",", GetSelectedRows()) + ";" + FocusedRowHandle;
            if (now == lastSelection) return;
            lastSelection = now;
            V.SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, FocusedRowHandle));
        }
        Font linkFont;

        public GridView()
        {
            var s = Surface;
            s.BindingContext = new BindingContext();
            s.CellFormatting += OnCellFormatting;
            s.CellPainting += OnCellPainting;
            s.CellMouseClick += OnCellMouseClick;
            // Selection changes are reported later through BeginInvoke, with at most one report
            // pending, and only when the selected rows or focused row differ from the last report;
            // SelectRow or ClearSelection therefore return before SelectionChanged is raised, and
            // nothing is raised before the surface has a handle. DevExpress raises
            // SelectionChanged as the selection changes.
            s.SelectionChanged += (o, e) => { if (s.IsHandleCreated && !selectionPending) { selectionPending = true; s.BeginInvoke((Action)RaiseSelectionChanged); } };
            s.MouseDown += (o, e) => RaiseMouse(0, e);
            s.MouseUp += (o, e) => RaiseMouse(1, e);
            s.MouseMove += (o, e) => RaiseMouse(2, e);
            s.MouseClick += (o, e) => { RaiseMouse(3, e); var g = ToGrid(e.Location); GridControl?.RaiseMouse(new MouseEventArgs(e.Button, e.Clicks, g.X, g.Y, e.Delta), 2); };
            s.MouseDoubleClick += (o, e) => RaiseMouse(4, e);
            s.Enter += (o, e) => { if (GridControl != null) GridControl.FocusedView = this; };
            s.ColumnDisplayIndexChanged += (o, e) => V.ColumnPositionChanged?.Invoke(this, EventArgs.Empty);
            s.ColumnWidthChanged += (o, e) => { if (e.Column.Tag is GridColumn c) c.WidthNoLayout(e.Column.Width); };
            s.KeyDown += (o, e) => { if (e.KeyCode == Keys.F2 || e.KeyCode == Keys.Enter) { ShowEditor(FocusedRowHandle, FocusedColumn); e.Handled = true; } };
            s.Scroll += (o, e) => { CloseEditor(); foreach (var d in details.Values) d.Visible = false; s.Invalidate(); };
            s.RowPostPaint += OnRowPostPaint;
            s.Paint += (o, e) => { foreach (var kv in details) if (kv.Value.Visible) { int h = RowHandleOf(kv.Value); if (h < 0 || h >= s.Rows.Count || !s.Rows[h].Displayed) kv.Value.Visible = false; } };
            s.ColumnHeaderMouseClick += OnColumnHeaderMouseClick;
            s.DataBindingComplete += (o, e) => ApplyRowLayout();
        }
        internal GridView V => Pattern ?? this;

        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsCustomization OptionsCustomization { get; } = new GridOptionsCustomization();
        public GridOptionsMenu OptionsMenu { get; } = new GridOptionsMenu();
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
        public GridOptionsFilter OptionsFilter { get; } = new GridOptionsFilter();
        public GridOptionsClipboard OptionsClipboard { get; } = new GridOptionsClipboard();
        public GridViewAppearances Appearance { get; } = new GridViewAppearances();
        /// <summary>
        /// Rows are never grouped in this stub: GroupCount only stores a number, whereas a
        /// DevExpress GridView shows group rows for grouped columns.
        /// </summary>
        public int GroupCount { get; set; }
        public bool SynchronizeClones { get; set; } = true;
        public Rectangle CustomizationFormBounds { get; set; }
        /// <summary>
        /// In DevExpress -1, the default, means a header height fitted to the content; here the
        /// getter gives the surface's pixel height, values of zero or less are ignored, and
        /// ApplyOptions overwrites a set height whenever it runs (new data, column rebuild,
        /// LayoutChanged).
        /// </summary>
        public int ColumnPanelRowHeight { get => Surface.ColumnHeadersHeight; set { if (value > 0) Surface.ColumnHeadersHeight = value; } }

        public event RowCellStyleEventHandler RowCellStyle;
        public event CellValueChangedEventHandler CellValueChanged, CellValueChanging;
        public event EventHandler HiddenEditor, ShownEditor, ColumnPositionChanged;
        public event CancelEventHandler ShowingEditor;
        public event ColumnHeaderCustomDrawEventHandler CustomDrawColumnHeader;
        public event RowCellCustomDrawEventHandler CustomDrawCell;
        public event CustomRowCellEditEventHandler CustomRowCellEdit;
        public event RowCellClickEventHandler RowCellClick;
        public event SelectionChangedEventHandler SelectionChanged;
        public event PopupMenuShowingEventHandler PopupMenuShowing;
        public event RowCellAlignmentEventHandler RowCellDefaultAlignment;
        public event CustomColumnSortEventHandler CustomColumnSort;
        public event CustomMasterRowEventHandler MasterRowExpanded, MasterRowCollapsed;
        public event MasterRowCanExpandEventHandler MasterRowCollapsing;
        public event MasterRowEmptyEventHandler MasterRowEmpty;
        public event MasterRowGetChildListEventHandler MasterRowGetChildList;
        public event MasterRowGetLevelDefaultViewEventHandler MasterRowGetLevelDefaultView;
        public event MasterRowGetRelationCountEventHandler MasterRowGetRelationCount;
        public event MasterRowGetRelationNameEventHandler MasterRowGetRelationName, MasterRowGetRelationDisplayCaption;

        #region data
        internal override void SetDataSource(object source, string member)
        {
            this.source = source; this.member = member;
            CloseEditor(); CollapseAllDetails();
            IList l = null;
            var src = source is DataSet ds && string.IsNullOrEmpty(member) && ds.Tables.Count > 0 ? ds.Tables[0] : source;
            // A member of a binding source over a whole data set names one of the set's tables.
            if (src is BindingSource b && b.DataSource is DataSet && string.IsNullOrEmpty(b.DataMember) && !string.IsNullOrEmpty(member)) src = b.DataSource;
            if (src != null) try { l = ListBindingHelper.GetList(src, member ?? "") as IList; } catch (ArgumentException) { }
            if (l is BindingSource bs) l = bs.List;
            if (dataView != null) dataView.ListChanged -= DataViewListChanged;
            dataView = null; baseFilter = "";
            if (l is DataView dv)
            {
                if (dv.GetType() == typeof(DataView)) { dataView = new DataView(dv.Table, dv.RowFilter, dv.Sort, dv.RowStateFilter); baseFilter = dv.RowFilter ?? ""; }
                else dataView = dv;
            }
            if (dataView != null) dataView.ListChanged += DataViewListChanged;
            list = baseList = (IList)dataView ?? l;
            props = list == null ? null : ListBindingHelper.GetListItemProperties(list);
            if (Initializing == 0) PopulateIfEmpty();
            ApplyFilter(false); ApplySort();
            BuildColumns();
            ShowList();
            ApplyOptions();
        }

        internal IList List => list;
        internal virtual IEnumerable<GridColumn> VisibleColumnsOrdered => Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
        public GridColumnReadOnlyCollection VisibleColumns => new GridColumnReadOnlyCollection(VisibleColumnsOrdered);
        public GridColumn GetVisibleColumn(int index) => VisibleColumnsOrdered.ElementAtOrDefault(index);

        internal override void OnColumnsChanged()
        {
            if (list == null) return;
            if (updates > 0 || Initializing > 0) { columnsDirty = true; return; }
            BuildColumns();
        }

        void BuildColumns()
        {
            columnsDirty = false;
            var s = Surface;
            s.Columns.Clear();
            if (HasDetailLevels)
                s.Columns.Add(new DataGridViewTextBoxColumn { Name = ExpanderName, HeaderText = " ", Width = 20, Resizable = DataGridViewTriState.False, SortMode = DataGridViewColumnSortMode.NotSortable, ReadOnly = true, AutoSizeMode = DataGridViewAutoSizeColumnMode.None });
            foreach (var c in VisibleColumnsOrdered)
            {
                var p = props?.Find(c.FieldName, true);
                bool check = c.ColumnEdit is RepositoryItemCheckEdit || c.ColumnEdit == null && p != null && (p.PropertyType == typeof(bool) || p.PropertyType == typeof(bool?));
                DataGridViewColumn dc = check ? (DataGridViewColumn)new DataGridViewCheckBoxColumn() : new DataGridViewTextBoxColumn();
                dc.Tag = c; dc.Name = c.Name; dc.HeaderText = c.OptionsColumn.ShowCaption ? c.Caption : "";
                dc.DataPropertyName = p != null && string.IsNullOrEmpty(c.UnboundExpression) ? p.Name : "";
                dc.MinimumWidth = Math.Max(2, c.MinWidth); dc.Width = Math.Max(dc.MinimumWidth, c.Width); dc.FillWeight = Math.Max(1, c.Width);
                dc.SortMode = c.OptionsColumn.AllowSort && OptionsCustomization.AllowSort ? DataGridViewColumnSortMode.Programmatic : DataGridViewColumnSortMode.NotSortable;
                if (c.OptionsColumn.FixedWidth) dc.Resizable = DataGridViewTriState.False;
                dc.ToolTipText = c.ToolTip ?? "";
                s.Columns.Add(dc);
            }
            ApplyOptions();
        }

        void ApplyOptions()
        {
            var s = Surface;
            s.RowHeadersVisible = OptionsView.ShowIndicator;
            s.ColumnHeadersVisible = OptionsView.ShowColumnHeaders;
            s.AllowUserToOrderColumns = OptionsCustomization.AllowColumnMoving;
            s.AllowUserToResizeColumns = OptionsCustomization.AllowColumnResizing;
            s.MultiSelect = OptionsSelection.MultiSelect;
            s.SelectionMode = OptionsSelection.MultiSelectMode == GridMultiSelectMode.CellSelect ? DataGridViewSelectionMode.CellSelect : DataGridViewSelectionMode.FullRowSelect;
            s.AutoSizeColumnsMode = OptionsView.ColumnAutoWidth ? DataGridViewAutoSizeColumnsMode.Fill : DataGridViewAutoSizeColumnsMode.None;
            s.AutoSizeRowsMode = OptionsView.RowAutoHeight ? DataGridViewAutoSizeRowsMode.AllCells : DataGridViewAutoSizeRowsMode.None;
            s.DefaultCellStyle.WrapMode = OptionsView.RowAutoHeight ? DataGridViewTriState.True : DataGridViewTriState.False;
            if (OptionsView.EnableAppearanceEvenRow && !Appearance.EvenRow.BackColor.IsEmpty) s.AlternatingRowsDefaultCellStyle.BackColor = Appearance.EvenRow.BackColor;
            if (!Appearance.FocusedRow.ForeColor.IsEmpty) s.DefaultCellStyle.SelectionForeColor = Appearance.FocusedRow.ForeColor;
            s.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing;
            int header = Math.Max(Surface.Font.Height + 9, 22);
            s.ColumnHeadersHeight = BandHeight(header) + header;
        }
        internal virtual int BandHeight(int headerHeight) => 0;

        public int RowCount => list?.Count ?? 0;
        public int DataRowCount => RowCount;
        public bool IsValidRowHandle(int rowHandle) => rowHandle >= 0 && rowHandle < RowCount;
        public int GetVisibleRowHandle(int rowVisibleIndex) => IsValidRowHandle(rowVisibleIndex) ? rowVisibleIndex : GridControl.InvalidRowHandle;
        /// <summary>The handle of the row at a position of the data source (for a table: of its Rows).</summary>
        public int GetRowHandle(int dataSourceIndex)
        {
            if (dataView != null)
            {
                if (dataSourceIndex < 0 || dataSourceIndex >= dataView.Table.Rows.Count) return GridControl.InvalidRowHandle;
                var row = dataView.Table.Rows[dataSourceIndex];
                for (int i = 0; i < RowCount; i++) if ((GetRow(i) as DataRowView)?.Row == row) return i;
                return GridControl.InvalidRowHandle;
            }
            // For a source other than a DataView the index comes back as the handle even when a
            // RowList has reordered the rows, whereas DevExpress maps a data source index through
            // the current sort.
            return GetVisibleRowHandle(dataSourceIndex);
        }
        /// <summary>
        /// With no group rows, group handles and visible indexes are taken as data row handles; in
        /// DevExpress group rows have negative handles and this gives a data row of that group.
        /// </summary>
        public int GetDataRowHandleByGroupRowHandle(int groupRowHandle) => groupRowHandle;
        public object GetRow(int rowHandle) => IsValidRowHandle(rowHandle) ? list[rowHandle] : null;
        public DataRow GetDataRow(int rowHandle) => (GetRow(rowHandle) as DataRowView)?.Row;
        public DataRow GetFocusedDataRow() => GetDataRow(FocusedRowHandle);

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            var c = Columns[fieldName];
            return c != null ? GetRowCellValue(rowHandle, c) : FieldValue(GetRow(rowHandle), fieldName);
        }
        public object GetRowCellValue(int rowHandle, GridColumn column)
        {
            var row = GetRow(rowHandle);
            if (row == null || column == null) return null;
            return string.IsNullOrEmpty(column.UnboundExpression) ? FieldValue(row, column.FieldName) : Evaluate(column.UnboundExpression, row);
        }
        object FieldValue(object row, string field)
        {
            if (row is DataRowView drv) return drv.Row.Table.Columns.Contains(field) ? drv.Row[field, drv.Row.RowState == DataRowState.Deleted ? DataRowVersion.Original : DataRowVersion.Default] : null;
            return row == null ? null : props?.Find(field, true)?.GetValue(row);
        }
        /// <summary>Unbound column expression: terms joined by +, each [Field], 'text' or a field name.</summary>
        object Evaluate(string expression, object row)
        {
            // Only + joins of [Field], bare field names and quoted text are understood: one term
            // comes back as its raw value, several are concatenated as current-culture text, and
            // any other text is looked up as a field name, giving null when there is none.
            // Example: [First] + ' ' + [Last] with A and B gives "A B". DevExpress unbound
            // expressions also take arithmetic operators and functions.
            var parts = new List<string>(); bool quoted = false; int start = 0;
            for (int i = 0; i < expression.Length; i++)
            {
                if (expression[i] == '\'') quoted = !quoted;
                else if (expression[i] == '+' && !quoted) { parts.Add(expression.Substring(start, i - start)); start = i + 1; }
            }
            parts.Add(expression.Substring(start));
            var values = parts.Select(p => p.Trim()).Select(p => p.StartsWith("'") ? (object)p.Trim('\'').Replace("''", "'") : FieldValue(row, p.Trim('[', ']'))).ToList();
            return values.Count == 1 ? values[0] : string.Concat(values.Select(v => Convert.ToString(v, CultureInfo.CurrentCulture)));
        }

        public void SetRowCellValue(int rowHandle, string fieldName, object value) => SetRowCellValue(rowHandle, Columns[fieldName] ?? new GridColumn { FieldName = fieldName }, value);
        public void SetRowCellValue(int rowHandle, GridColumn column, object value)
        {
            var row = GetRow(rowHandle);
            if (row == null || column == null) return;
            if (row is DataRowView drv)
            {
                if (!drv.Row.Table.Columns.Contains(column.FieldName)) return;
                drv.Row[column.FieldName] = value ?? DBNull.Value;
            }
            else
            {
                var p = props?.Find(column.FieldName, true);
                if (p == null || p.IsReadOnly) return;
                if (value != null && !p.PropertyType.IsInstanceOfType(value)) value = TypeDescriptor.GetConverter(p.PropertyType).ConvertFrom(null, CultureInfo.CurrentCulture, value.ToString());
                p.SetValue(row, value);
            }
            if (rowHandle < Surface.Rows.Count) Surface.InvalidateRow(rowHandle);
            V.CellValueChanged?.Invoke(this, new CellValueChangedEventArgs(rowHandle, column, value));
        }
        public void SetFocusedRowCellValue(string fieldName, object value) => SetRowCellValue(FocusedRowHandle, fieldName, value);
        public void SetFocusedRowCellValue(GridColumn column, object value) => SetRowCellValue(FocusedRowHandle, column, value);
        public object GetFocusedRowCellValue(string fieldName) => GetRowCellValue(FocusedRowHandle, fieldName);
        public object GetFocusedRowCellValue(GridColumn column) => GetRowCellValue(FocusedRowHandle, column);
        public string GetRowCellDisplayText(int rowHandle, string fieldName) => GetRowCellDisplayText(rowHandle, Columns[fieldName] ?? new GridColumn { FieldName = fieldName });
        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            object v = GetRowCellValue(rowHandle, column);
            var item = GetCellEdit(rowHandle, column);
            if (item != null) return item.GetDisplayText(v);
            if (v == null || v is DBNull) return "";
            return column.DisplayFormat.FormatType != FormatType.None ? column.DisplayFormat.GetDisplayText(v) : Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        RepositoryItem GetCellEdit(int rowHandle, GridColumn column)
        {
            if (column == null) return null;
            var handler = V.CustomRowCellEdit;
            if (handler == null) return column.ColumnEdit;
            var e = new CustomRowCellEditEventArgs(rowHandle, column, column.ColumnEdit);
            handler(this, e);
            return e.RepositoryItem;
        }
        #endregion

        #region filter, sort
        /// <summary>
        /// Filtering works only when the rows come from a DataView: the string, ANDed with the
        /// source view's own RowFilter, is used as DataView.RowFilter syntax, and a string the view
        /// rejects with an evaluate, syntax or cast error leaves only the source's filter.
        /// DevExpress filters any data source and reads this string in its own criteria language.
        /// </summary>
        public string ActiveFilterString { get => filter; set { filter = value ?? ""; ApplyFilter(true); } }
        public CriteriaOperator ActiveFilterCriteria { get => CriteriaOperator.Parse(filter); set { filter = value?.ToString() ?? ""; ApplyFilter(true); } }
        public bool ActiveFilterEnabled { get => filterEnabled; set { filterEnabled = value; ApplyFilter(true); } }
        void ApplyFilter(bool rebuildDetails)
        {
            if (dataView == null) return;
            string f = filterEnabled && !string.IsNullOrWhiteSpace(filter) ? filter : "";
            string all = baseFilter != "" && f != "" ? "(" + baseFilter + ") AND (" + f + ")" : baseFilter + f;
            if (all == (dataView.RowFilter ?? "")) return;
            CloseEditor();
            if (rebuildDetails) CollapseAllDetails();
            try { dataView.RowFilter = all; }
            catch (Exception ex) when (ex is EvaluateException || ex is SyntaxErrorException || ex is InvalidCastException) { dataView.RowFilter = baseFilter; }
            if (list is RowList) ApplySort();
        }
        internal override void OnSortChanged() => ApplySort();
        /// <summary>Rows in an order of their own follow the rows added to and removed from the table.</summary>
        void DataViewListChanged(object sender, ListChangedEventArgs e)
        {
            if (list is RowList && e.ListChangedType != ListChangedType.ItemChanged) ApplySort();
        }

        /// <summary>Rows in an order of their own (custom or unbound sorting, lists that can't sort), with the columns of the source.</summary>
        class RowList : List<object>, ITypedList
        {
            readonly PropertyDescriptorCollection props;
            public RowList(PropertyDescriptorCollection props, IEnumerable<object> rows) : base(rows) { this.props = props; }
            public PropertyDescriptorCollection GetItemProperties(PropertyDescriptor[] accessors) => props;
            public string GetListName(PropertyDescriptor[] accessors) => "";
        }

        /// <summary>Sorts by the columns' SortOrder (SortIndex first): a table by its view's Sort, else (or with custom sorting) into a list of its own.</summary>
        void ApplySort()
        {
            if (baseList == null) return;
            var cols = Columns.Where(c => c.SortOrder != ColumnSortOrder.None && (props?.Find(c.FieldName, true) != null || c.UnboundExpression != "")).OrderBy(c => c.SortIndex < 0 ? int.MaxValue : c.SortIndex).ToList();
            bool own = cols.Count > 0 && (dataView == null || cols.Any(c => c.UnboundExpression != "" || c.SortMode == ColumnSortMode.Custom && V.CustomColumnSort != null));
            IList next = baseList;
            if (dataView != null)
            {
                string sort = own ? "" : string.Join(", ", cols.Select(c => "[" + c.FieldName + "]" + (c.SortOrder == ColumnSortOrder.Descending ? " DESC" : "")));
                if (sort != (dataView.Sort ?? "")) { CollapseAllDetails(); dataView.Sort = sort; }
            }
            if (own)
            {
                Func<object, GridColumn, object> value = (row, c) => c.UnboundExpression != "" ? Evaluate(c.UnboundExpression, row) : FieldValue(row, c.FieldName);
                Comparison<object> compare = (a, b) =>
                {
                    foreach (var c in cols)
                    {
                        object v1 = value(a, c), v2 = value(b, c);
                        int r;
                        var e = new Views.Base.CustomColumnSortEventArgs(c, v1, v2, a, b);
                        if (c.SortMode == ColumnSortMode.Custom) V.CustomColumnSort?.Invoke(this, e);
                        r = e.Handled ? e.Result : CompareValues(v1, v2);
                        if (r != 0) return c.SortOrder == ColumnSortOrder.Descending ? -r : r;
                    }
                    return 0;
                };
                next = new RowList(props, baseList.Cast<object>().OrderBy(x => x, Comparer<object>.Create(compare)));
            }
            if (ReferenceEquals(next, list)) return;
            CloseEditor(); CollapseAllDetails();
            list = next;
            if (Surface.DataSource != null) ShowList();
        }
        static int CompareValues(object a, object b)
        {
            bool na = a == null || a is DBNull, nb = b == null || b is DBNull;
            if (na || nb) return na == nb ? 0 : na ? -1 : 1;
            if (a.GetType() == b.GetType() && a is IComparable ca) return ca.CompareTo(b);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCulture);
        }
        void SortByHeader(GridColumn c)
        {
            if (!c.OptionsColumn.AllowSort || !OptionsCustomization.AllowSort) return;
            var order = c.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
            if ((Control.ModifierKeys & Keys.Control) == 0) foreach (var o in Columns) { o.SortOrderNoLayout(ColumnSortOrder.None); o.SortIndex = -1; }
            c.SortOrderNoLayout(order);
            if (c.SortIndex < 0) c.SortIndex = Columns.Count(o => o.SortIndex >= 0);
            ApplySort();
            Surface.Invalidate();
        }
        public void ClearSorting() { foreach (var c in Columns) c.SortOrderNoLayout(ColumnSortOrder.None); ApplySort(); }
        #endregion

        #region focus, selection, layout
        public int FocusedRowHandle
        {
            get => Surface.CurrentCell?.RowIndex ?? (RowCount > 0 ? 0 : GridControl.InvalidRowHandle);
            set
            {
                if (!IsValidRowHandle(value)) return;
                int col = Surface.CurrentCell?.ColumnIndex ?? FirstDataColumn();
                if (col < 0) return;
                try { Surface.CurrentCell = Surface[col, value]; } catch (InvalidOperationException) { }
            }
        }
        int FirstDataColumn() { foreach (DataGridViewColumn c in Surface.Columns) if (c.Visible && c.Tag is GridColumn) return c.Index; return -1; }
        internal DataGridViewColumn SurfaceColumn(GridColumn c) { foreach (DataGridViewColumn dc in Surface.Columns) if (dc.Tag == c) return dc; return null; }
        public GridColumn FocusedColumn
        {
            get => Surface.CurrentCell == null ? VisibleColumnsOrdered.FirstOrDefault() : Surface.Columns[Surface.CurrentCell.ColumnIndex].Tag as GridColumn;
            set
            {
                var dc = value == null ? null : SurfaceColumn(value);
                if (dc == null || RowCount == 0) return;
                try { Surface.CurrentCell = Surface[dc.Index, Math.Max(0, Surface.CurrentCell?.RowIndex ?? 0)]; } catch (InvalidOperationException) { }
            }
        }
        public int TopRowIndex
        {
            get => Math.Max(0, Surface.FirstDisplayedScrollingRowIndex);
            set { if (IsValidRowHandle(value)) try { Surface.FirstDisplayedScrollingRowIndex = value; } catch (InvalidOperationException) { } }
        }
        public int LeftCoord
        {
            get => Surface.HorizontalScrollingOffset;
            set { try { Surface.HorizontalScrollingOffset = Math.Max(0, value); } catch (ArgumentOutOfRangeException) { } }
        }
        public int[] GetSelectedRows() => Surface.SelectedCells.Cast<DataGridViewCell>().Select(c => c.RowIndex).Concat(Surface.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index)).Distinct().OrderBy(i => i).ToArray();
        public int SelectedRowsCount => GetSelectedRows().Length;
        public void ClearSelection() => Surface.ClearSelection();
        public void SelectRow(int rowHandle) { if (IsValidRowHandle(rowHandle)) Surface.Rows[rowHandle].Selected = true; }
        /// <summary>
        /// Both group methods do nothing here, as there are no group rows; in DevExpress they
        /// expand group rows.
        /// </summary>
        public void ExpandAllGroups() { }
        public void ExpandGroupRow(int rowHandle) { }

        public override void BeginUpdate() { updates++; Surface.SuspendLayout(); }
        public override void EndUpdate()
        {
            if (updates > 0 && --updates == 0) { if (columnsDirty) BuildColumns(); Surface.ResumeLayout(); Surface.Invalidate(); }
        }
        public override void EndInit()
        {
            base.EndInit();
            if (Initializing > 0) return;
            // Designer columns whose place was in resources that are not there: show them all, in order.
            if (Columns.Count > 0 && !Columns.Any(c => c.PlaceSet)) foreach (var c in Columns.ToList()) c.VisibleIndex = Columns.IndexOf(c);
            if (list == null) return;
            PopulateIfEmpty();
            BuildColumns();
            if (Surface.DataSource != list) ShowList();
        }
        /// <summary>A view given data without columns shows every field of the rows.</summary>
        void PopulateIfEmpty()
        {
            if (Columns.Count == 0 && props != null) foreach (PropertyDescriptor p in props) if (!typeof(IList).IsAssignableFrom(p.PropertyType)) Columns.AddVisible(p.Name);
        }
        public override void RefreshData()
        {
            CloseEditor();
            if (source != null && list == null) { SetDataSource(source, member); return; }
            (list as IBindingList)?.GetType();
            if (Surface.DataSource != null) { var cm = Surface.BindingContext?[Surface.DataSource] as CurrencyManager; cm?.Refresh(); }
            Surface.Invalidate();
        }
        public override void LayoutChanged() { ApplyOptions(); base.LayoutChanged(); }

        public void BestFitColumns()
        {
            if (OptionsView.ColumnAutoWidth) return;
            Surface.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            foreach (DataGridViewColumn dc in Surface.Columns) if (dc.Tag is GridColumn c) c.WidthNoLayout(dc.Width);
        }
        internal override void BestFitColumn(GridColumn column)
        {
            var dc = SurfaceColumn(column);
            if (dc == null || OptionsView.ColumnAutoWidth) return;
            Surface.AutoResizeColumn(dc.Index, DataGridViewAutoSizeColumnMode.AllCells);
            column.WidthNoLayout(dc.Width);
        }
        #endregion

        #region painting
        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var dc = Surface.Columns[e.ColumnIndex];
            if (dc.Name == ExpanderName) { e.Value = details.ContainsKey(RowKey(e.RowIndex)) ? "\u2212" : "+"; e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter; e.FormattingApplied = true; return; }
            if (!(dc.Tag is GridColumn c)) return;
            object value = GetRowCellValue(e.RowIndex, c);
            if (dc is DataGridViewCheckBoxColumn) e.Value = value is bool b ? b : value != null && !(value is DBNull) && Convert.ToString(value).Equals("true", StringComparison.OrdinalIgnoreCase);
            else { e.Value = GetRowCellDisplayText(e.RowIndex, c); e.FormattingApplied = true; }
            var align = c.AppearanceCell.TextOptions.HAlignment;
            if (V.RowCellDefaultAlignment != null) { var a = new RowCellAlignmentEventArgs(e.RowIndex, c, align); V.RowCellDefaultAlignment(this, a); align = a.HorzAlignment; }
            if (align != HorzAlignment.Default) e.CellStyle.Alignment = align == HorzAlignment.Center ? DataGridViewContentAlignment.MiddleCenter : align == HorzAlignment.Far ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
            else if (value is IConvertible && !(value is string) && !(value is bool) && !(value is DateTime)) e.CellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
            if (GetCellEdit(e.RowIndex, c) is RepositoryItemHyperLinkEdit)
            {
                if (linkFont == null || linkFont.Size != e.CellStyle.Font.Size) linkFont = new Font(e.CellStyle.Font, FontStyle.Underline);
                e.CellStyle.Font = linkFont; e.CellStyle.ForeColor = Color.Blue;
            }
            var app = CellAppearance(e.RowIndex, c, value);
            if (!app.BackColor.IsEmpty) e.CellStyle.BackColor = app.BackColor;
            if (!app.ForeColor.IsEmpty) e.CellStyle.ForeColor = app.ForeColor;
            if (!ReferenceEquals(app.Font, Control.DefaultFont)) e.CellStyle.Font = app.Font;
        }
        AppearanceObject CellAppearance(int row, GridColumn c, object value)
        {
            var app = new AppearanceObject();
            app.Assign(c.AppearanceCell);
            if (!app.BackColor.IsEmpty && !c.AppearanceCell.Options.UseBackColor && c.AppearanceCell.BackColor == Color.Empty) app.BackColor = Color.Empty;
            V.RowCellStyle?.Invoke(this, new RowCellStyleEventArgs(row, c, value, app));
            return app;
        }

        void OnCellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex == -1 && e.ColumnIndex >= 0 && Surface.Columns[e.ColumnIndex].Tag is GridColumn hc) { PaintHeader(e, hc); return; }
            if (e.RowIndex < 0 || e.ColumnIndex < 0 || !(Surface.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
            if (GetCellEdit(e.RowIndex, c) is RepositoryItemButtonEdit be && !(be is RepositoryItemHyperLinkEdit) && !(be is RepositoryItemPopupBase) && !(be is RepositoryItemSpinEdit)
                && (c.ShowButtonMode == ShowButtonModeEnum.ShowAlways || be.TextEditStyle == DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor) && be.Buttons.Any(b => b.Visible))
            { PaintButtons(e, be); return; }
            if (V.CustomDrawCell == null) return;
            bool selected = (e.State & DataGridViewElementStates.Selected) != 0;
            var app = new AppearanceObject { BackColor = selected ? e.CellStyle.SelectionBackColor : e.CellStyle.BackColor, ForeColor = selected ? e.CellStyle.SelectionForeColor : e.CellStyle.ForeColor, Font = e.CellStyle.Font };
            app.TextOptions.HAlignment = e.CellStyle.Alignment == DataGridViewContentAlignment.MiddleRight ? HorzAlignment.Far : e.CellStyle.Alignment == DataGridViewContentAlignment.MiddleCenter ? HorzAlignment.Center : HorzAlignment.Near;
            var args = new RowCellCustomDrawEventArgs(new GraphicsCache(e.Graphics), e.CellBounds, app, e.RowIndex, c, GetRowCellValue(e.RowIndex, c), Convert.ToString(e.FormattedValue));
            using (var b = new SolidBrush(app.BackColor)) e.Graphics.FillRectangle(b, e.CellBounds);
            V.CustomDrawCell(this, args);
            if (!args.Handled)
            {
                if (e.FormattedValue is bool) e.Paint(e.ClipBounds, DataGridViewPaintParts.ContentForeground);
                else DrawText(e.Graphics, args.DisplayText, app, new Rectangle(e.CellBounds.X, e.CellBounds.Y, e.CellBounds.Width, e.CellBounds.Height - e.CellStyle.Padding.Bottom));
            }
            e.Paint(e.ClipBounds, DataGridViewPaintParts.Border | DataGridViewPaintParts.Focus);
            e.Handled = true;
        }
        /// <summary>A cell whose editor's buttons show always: the buttons are drawn at its right (filling it when the text is hidden).</summary>
        void PaintButtons(DataGridViewCellPaintingEventArgs e, RepositoryItemButtonEdit item)
        {
            bool hide = item.TextEditStyle == DevExpress.XtraEditors.Controls.TextEditStyles.HideTextEditor;
            e.Paint(e.ClipBounds, hide ? DataGridViewPaintParts.All & ~DataGridViewPaintParts.ContentForeground : DataGridViewPaintParts.All);
            var buttons = item.Buttons.Where(b => b.Visible).ToList();
            int right = e.CellBounds.Right - 1;
            for (int i = buttons.Count - 1; i >= 0; i--)
            {
                var b = buttons[i];
                int w = b.Width > 0 ? b.Width : hide && buttons.Count == 1 ? e.CellBounds.Width - 2 : Math.Max(20, TextRenderer.MeasureText(b.Text, e.CellStyle.Font).Width + 8);
                var r = new Rectangle(right - w, e.CellBounds.Y + 1, w, e.CellBounds.Height - 3 - e.CellStyle.Padding.Bottom);
                ControlPaint.DrawButton(e.Graphics, r, b.Enabled ? ButtonState.Normal : ButtonState.Inactive);
                if (b.Image != null) e.Graphics.DrawImage(b.Image, r.X + (r.Width - b.Image.Width) / 2, r.Y + (r.Height - b.Image.Height) / 2, b.Image.Width, b.Image.Height);
                else TextRenderer.DrawText(e.Graphics, b.Text, e.CellStyle.Font, r, SystemColors.ControlText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
                right -= w;
            }
            e.Handled = true;
        }
        internal static void DrawText(Graphics g, string text, AppearanceObject app, Rectangle r)
        {
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | TextFormatFlags.NoPrefix
                | (app.TextOptions.HAlignment == HorzAlignment.Far ? TextFormatFlags.Right : app.TextOptions.HAlignment == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : 0);
            TextRenderer.DrawText(g, text ?? "", app.Font, Rectangle.Inflate(r, -2, 0), app.ForeColor.IsEmpty ? SystemColors.ControlText : app.ForeColor, flags);
        }

        internal HeaderObjectInfoArgs ColumnHeaderInfo(GridColumn c, Rectangle bounds, Graphics g)
        {
            var info = new HeaderObjectInfoArgs { Bounds = bounds, Caption = c.OptionsColumn.ShowCaption ? c.Caption : "", Cache = g == null ? null : new GraphicsCache(g) };
            info.Appearance.Assign(Appearance.HeaderPanel);
            if (!c.AppearanceHeader.ForeColor.IsEmpty) info.Appearance.ForeColor = c.AppearanceHeader.ForeColor;
            if (!c.AppearanceHeader.BackColor.IsEmpty) info.Appearance.BackColor = c.AppearanceHeader.BackColor;
            info.Appearance.TextOptions.WordWrap = c.AppearanceHeader.TextOptions.WordWrap != WordWrap.Default ? c.AppearanceHeader.TextOptions.WordWrap : Appearance.HeaderPanel.TextOptions.WordWrap;
            info.Appearance.TextOptions.HAlignment = c.AppearanceHeader.TextOptions.HAlignment;
            var dc = SurfaceColumn(c);
            var order = c.SortOrder;
            var caption = Rectangle.Inflate(bounds, -4, -1);
            if (order != ColumnSortOrder.None)
            {
                info.InnerElements.Add(new DrawElementInfo(new SortedShapeObjectPainter(), new SortedShapeObjectInfoArgs { Ascending = order == ColumnSortOrder.Ascending, Bounds = new Rectangle(bounds.Right - 16, bounds.Y, 12, bounds.Height) }));
                caption.Width -= 16;
            }
            info.CaptionRect = caption;
            return info;
        }
        internal HeaderObjectInfoArgs ColumnHeaderInfo(GridColumn c)
        {
            var dc = SurfaceColumn(c);
            var r = dc == null ? Rectangle.Empty : Surface.GetCellDisplayRectangle(dc.Index, -1, false);
            r.Location = ToGrid(r.Location);
            int band = BandHeight(r.Height / 2);
            return ColumnHeaderInfo(c, new Rectangle(r.X, r.Y + band, r.Width, r.Height - band), null);
        }
        protected virtual void PaintHeader(DataGridViewCellPaintingEventArgs e, GridColumn c)
        {
            var r = e.CellBounds; int band = BandHeight(r.Height / 2);
            var info = ColumnHeaderInfo(c, new Rectangle(r.X, r.Y + band, r.Width, r.Height - band), e.Graphics);
            var args = new ColumnHeaderCustomDrawEventArgs(info.Cache, info, c);
            V.CustomDrawColumnHeader?.Invoke(this, args);
            if (!args.Handled) args.Painter.DrawObject(info);
            if (band > 0) PaintBandSlice(e.Graphics, c, new Rectangle(r.X, r.Y, r.Width, band));
            e.Handled = true;
        }
        internal virtual void PaintBandSlice(Graphics g, GridColumn c, Rectangle clip) { }

        void OnCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.ColumnIndex < 0) return;
            var dc = Surface.Columns[e.ColumnIndex];
            if (dc.Name == ExpanderName) { if (e.Button == MouseButtons.Left) SetMasterRowExpanded(e.RowIndex, !GetMasterRowExpanded(e.RowIndex)); return; }
            if (!(dc.Tag is GridColumn c)) return;
            var r = Surface.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
            var at = ToGrid(new Point(r.X + e.X, r.Y + e.Y));
            var args = new RowCellClickEventArgs(new MouseEventArgs(e.Button, e.Clicks, at.X, at.Y, 0), e.RowIndex, c) { CellValue = GetRowCellValue(e.RowIndex, c) };
            V.RowCellClick?.Invoke(this, args);
            if (e.Button != MouseButtons.Left) return;
            ShowEditor(e.RowIndex, c);
            if (editor is CheckEdit ce && !editReadOnly) ce.Checked = !ce.Checked;
            else if (editor != null) ForwardClick(editor, Surface.PointToScreen(new Point(r.X + e.X, r.Y + e.Y)));
        }
        void OnColumnHeaderMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.ColumnIndex < 0 || !(Surface.Columns[e.ColumnIndex].Tag is GridColumn c)) return;
            if (e.Button == MouseButtons.Left) { SortByHeader(c); return; }
            if (e.Button != MouseButtons.Right || !OptionsMenu.EnableColumnMenu) return;
            // The column menu here holds only the sort, clear-sorting and best-fit items; the
            // DevExpress column menu also offers items such as grouping, hiding the column, the
            // column chooser and the filter editor.
            var menu = new DevExpress.Utils.Menu.DXPopupMenu();
            Action<Localization.GridStringId, Action> add = (id, act) => menu.Items.Add(new DevExpress.Utils.Menu.DXMenuItem(Localization.GridLocalizer.Active.GetLocalizedString(id), (s, a) => act()));
            add(Localization.GridStringId.MenuColumnSortAscending, () => { ClearSorting(); c.SortOrder = ColumnSortOrder.Ascending; });
            add(Localization.GridStringId.MenuColumnSortDescending, () => { ClearSorting(); c.SortOrder = ColumnSortOrder.Descending; });
            add(Localization.GridStringId.MenuColumnClearSorting, ClearSorting);
            add(Localization.GridStringId.MenuColumnBestFit, c.BestFit);
            add(Localization.GridStringId.MenuColumnBestFitAllColumns, BestFitColumns);
            var hit = new GridHitInfo { Column = c, HitTest = GridHitTest.Column, View = this };
            var args = new PopupMenuShowingEventArgs(GridMenuType.Column, menu, hit);
            V.PopupMenuShowing?.Invoke(this, args);
            if (args.Allow && args.Menu != null) args.Menu.ShowPopup(Surface, Surface.PointToClient(Cursor.Position));
        }

        public GridHitInfo CalcHitInfo(Point pt) => HitInfo(pt, new GridHitInfo());
        public GridHitInfo CalcHitInfo(int x, int y) => CalcHitInfo(new Point(x, y));
        internal T HitInfo<T>(Point pt, T hi) where T : GridHitInfo
        {
            hi.HitPoint = pt; hi.View = this;
            var sp = FromGrid(pt);
            var h = Surface.HitTest(sp.X, sp.Y);
            var col = h.ColumnIndex >= 0 ? Surface.Columns[h.ColumnIndex].Tag as GridColumn : null;
            switch (h.Type)
            {
                case DataGridViewHitTestType.Cell: hi.RowHandle = h.RowIndex; hi.Column = col; hi.HitTest = col == null ? GridHitTest.Row : GridHitTest.RowCell; break;
                case DataGridViewHitTestType.RowHeader: hi.RowHandle = h.RowIndex; hi.HitTest = GridHitTest.RowIndicator; break;
                case DataGridViewHitTestType.ColumnHeader: hi.Column = col; hi.HitTest = GridHitTest.Column; break;
                default: hi.HitTest = RowCount > 0 && sp.Y > 0 ? GridHitTest.EmptyRow : GridHitTest.None; break;
            }
            return hi;
        }
        #endregion

        #region editing
        bool CanEdit(GridColumn c) => OptionsBehavior.Editable && !OptionsBehavior.ReadOnly && c.OptionsColumn.AllowEdit && !c.OptionsColumn.ReadOnly;
        public BaseEdit ActiveEditor => editor;
        /// <summary>
        /// ShowEditor, CloseEditor and HideEditor are private in this stub, while DevExpress makes
        /// them public; here CloseEditor (Enter, leaving the editor, scrolling, new data, filter or
        /// sort) commits the value, and HideEditor (Escape) drops it.
        /// </summary>
        void ShowEditor(int row, GridColumn c)
        {
            CloseEditor();
            if (c == null || !IsValidRowHandle(row) || !c.OptionsColumn.AllowFocus) return;
            var dc = SurfaceColumn(c);
            if (dc == null) return;
            var item = GetCellEdit(row, c);
            bool editable = CanEdit(c);
            if (!editable && !(item is RepositoryItemButtonEdit)) return;
            var cancel = new CancelEventArgs();
            V.ShowingEditor?.Invoke(this, cancel);
            if (cancel.Cancel) return;
            item = item ?? (dc is DataGridViewCheckBoxColumn ? new RepositoryItemCheckEdit() : (RepositoryItem)new RepositoryItemTextEdit());
            var ed = item.CreateEditor();
            editStart = GetRowCellValue(row, c);
            ed.EditValue = editStart is DBNull ? null : editStart;
            ed.SetProperties(item);
            ed.Bounds = Surface.GetCellDisplayRectangle(dc.Index, row, false);
            editor = ed; editRow = row; editColumn = c; editReadOnly = !editable;
            ed.EditValueChanged += (s, e) => { if (editor == ed) V.CellValueChanging?.Invoke(this, new CellValueChangedEventArgs(editRow, editColumn, ed.EditValue)); };
            ed.Leave += (s, e) => { if (editor == ed) CloseEditor(); };
            ed.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) CloseEditor(); else if (e.KeyCode == Keys.Escape) HideEditor(); };
            Surface.Controls.Add(ed);
            ed.Focus();
            V.ShownEditor?.Invoke(this, EventArgs.Empty);
        }
        /// <summary>The click that opened an in-place editor also acts on it: a single-click link opens, a button under the mouse is pressed.</summary>
        internal static void ForwardClick(BaseEdit editor, Point screen)
        {
            if (editor is HyperLinkEdit link) { if (link.Properties.SingleClick) link.ShowLink(); return; }
            Control c = editor;
            var pt = editor.PointToClient(screen);
            for (Control next = c; next != null;)
            {
                c = next; c.PerformLayout(); next = null;
                foreach (Control k in c.Controls) if (k.Visible && k.Bounds.Contains(pt)) { next = k; pt.Offset(-k.Left, -k.Top); break; }
            }
            (c as Button)?.PerformClick();
        }
        /// <summary>Ends editing and writes the edited value to the row.</summary>
        void CloseEditor() => EndEdit(true);
        void HideEditor() => EndEdit(false);
        void EndEdit(bool commit)
        {
            var ed = editor;
            if (ed == null) return;
            editor = null;
            if (commit && !editReadOnly) Commit(ed.EditValue);
            Surface.Controls.Remove(ed);
            ed.Dispose();
            V.HiddenEditor?.Invoke(this, EventArgs.Empty);
        }
        void Commit(object value)
        {
            object old = editStart is DBNull ? null : editStart;
            if (Equals(old, value) || old == null && value as string == "" || Convert.ToString(old, CultureInfo.CurrentCulture) == Convert.ToString(value, CultureInfo.CurrentCulture) && (old is string || value is string)) return;
            editStart = value;
            SetRowCellValue(editRow, editColumn, value);
        }
        #endregion

        #region master-detail
        /// <summary>The detail views shown under one master row (one per relation; tabs when there are several).</summary>
        class DetailHost : Panel
        {
            public readonly Dictionary<int, GridView> Views = new Dictionary<int, GridView>();
            public TabControl Tabs;
            public int Height0 = 180;
        }

        GridLevelNode FindLevel(IEnumerable<GridLevelNode> nodes, string relation)
        {
            foreach (var n in nodes)
            {
                if (n.RelationName == relation) return n;
                var d = FindLevel(n.Nodes, relation);
                if (d != null) return d;
            }
            return null;
        }
        bool HasDetailLevels => V.MasterRowGetRelationCount != null || V.MasterRowGetChildList != null || Relations.Count > 0;
        List<DataRelation> Relations => dataView?.Table.ChildRelations.Cast<DataRelation>().ToList() ?? new List<DataRelation>();
        object RowKey(int rowHandle) { var r = GetRow(rowHandle); return (r as DataRowView)?.Row ?? r ?? (object)rowHandle; }

        public int GetRelationCount(int rowHandle)
        {
            var e = new MasterRowGetRelationCountEventArgs(rowHandle, Relations.Count);
            V.MasterRowGetRelationCount?.Invoke(this, e);
            return e.RelationCount;
        }
        string GetRelationName(int rowHandle, int relationIndex)
        {
            var rel = Relations.ElementAtOrDefault(relationIndex);
            var e = new MasterRowGetRelationNameEventArgs(rowHandle, relationIndex, rel?.RelationName ?? "Level" + (relationIndex + 1));
            V.MasterRowGetRelationName?.Invoke(this, e);
            return e.RelationName;
        }
        string GetRelationDisplayName(int rowHandle, int relationIndex)
        {
            var e = new MasterRowGetRelationNameEventArgs(rowHandle, relationIndex, GetRelationName(rowHandle, relationIndex));
            V.MasterRowGetRelationDisplayCaption?.Invoke(this, e);
            return e.RelationName;
        }
        IList ChildList(int rowHandle, int relationIndex)
        {
            var e = new MasterRowGetChildListEventArgs(rowHandle, relationIndex);
            V.MasterRowGetChildList?.Invoke(this, e);
            if (e.ChildList != null) return e.ChildList;
            var rel = Relations.ElementAtOrDefault(relationIndex);
            return rel != null && GetRow(rowHandle) is DataRowView drv ? drv.CreateChildView(rel) : null;
        }
        bool IsEmptyRelation(int rowHandle, int relationIndex, IList childList)
        {
            var e = new MasterRowEmptyEventArgs(rowHandle, relationIndex, childList == null || childList.Count == 0);
            V.MasterRowEmpty?.Invoke(this, e);
            return e.IsEmpty;
        }

        /// <summary>A detail view for the rows of a relation of a master row: a copy of the level's pattern view bound to the child rows.</summary>
        GridView CreateDetailView(int rowHandle, int relationIndex, IList childList)
        {
            var level = GridControl == null ? null : FindLevel(GridControl.LevelTree.Nodes, GetRelationName(rowHandle, relationIndex));
            var e = new MasterRowGetLevelDefaultViewEventArgs(rowHandle, relationIndex, level?.LevelTemplate);
            V.MasterRowGetLevelDefaultView?.Invoke(this, e);
            var pattern = e.DefaultView as GridView;
            GridView view = pattern == null ? new GridView() : pattern.CreateClone();
            view.ParentView = this; view.SourceRowHandle = rowHandle; view.Name = pattern?.Name ?? "";
            if (GridControl != null) GridControl.Register(view);
            view.SetDataSource(childList, "");
            return view;
        }
        protected virtual GridView CreateInstance() => (GridView)Activator.CreateInstance(GetType());
        internal GridView CreateClone()
        {
            var v = CreateInstance();
            v.Pattern = Pattern ?? this;
            foreach (var c in Columns) { var n = v.CreateColumn(); c.CopyTo(n); n.Owner = v; v.Columns.AddNoLayout(n); }
            foreach (var o in new object[][] { new object[] { OptionsView, v.OptionsView }, new object[] { OptionsBehavior, v.OptionsBehavior }, new object[] { OptionsCustomization, v.OptionsCustomization },
                new object[] { OptionsSelection, v.OptionsSelection }, new object[] { OptionsMenu, v.OptionsMenu }, new object[] { OptionsPrint, v.OptionsPrint } })
                foreach (var p in o[0].GetType().GetProperties().Where(p => p.CanWrite)) p.SetValue(o[1], p.GetValue(o[0]));
            foreach (var p in typeof(GridViewAppearances).GetProperties()) ((AppearanceObject)p.GetValue(v.Appearance)).Assign((AppearanceObject)p.GetValue(Appearance));
            v.filter = filter; v.filterEnabled = filterEnabled; v.Tag = Tag;
            CopyTo(v);
            return v;
        }
        internal virtual void CopyTo(GridView clone) { }
        internal virtual float PrintBands(BrickGraphics graph, float x, float y, List<GridColumn> cols, List<float> widths) => y;

        public bool GetMasterRowExpanded(int rowHandle) => IsValidRowHandle(rowHandle) && details.ContainsKey(RowKey(rowHandle));
        public BaseView GetDetailView(int rowHandle, int relationIndex)
            => IsValidRowHandle(rowHandle) && details.TryGetValue(RowKey(rowHandle), out var h) && h.Views.TryGetValue(relationIndex, out var v) ? v : null;
        public int GetVisibleDetailRelationIndex(int rowHandle)
            => IsValidRowHandle(rowHandle) && details.TryGetValue(RowKey(rowHandle), out var h) ? (h.Tabs != null ? h.Tabs.SelectedIndex : h.Views.Keys.FirstOrDefault()) : -1;
        public void ExpandMasterRow(int rowHandle) => SetMasterRowExpandedEx(rowHandle, 0, true);
        public void ExpandMasterRow(int rowHandle, int relationIndex) => SetMasterRowExpandedEx(rowHandle, relationIndex, true);
        public void SetMasterRowExpanded(int rowHandle, bool expand) => SetMasterRowExpandedEx(rowHandle, -1, expand);

        /// <summary>Opens (or closes) the details of a master row; relationIndex picks the relation shown (-1: the first one with rows).</summary>
        public void SetMasterRowExpandedEx(int rowHandle, int relationIndex, bool expand)
        {
            if (!IsValidRowHandle(rowHandle)) return;
            var key = RowKey(rowHandle);
            if (!expand)
            {
                if (!details.TryGetValue(key, out var old)) return;
                var c = new MasterRowCanExpandEventArgs(rowHandle, GetVisibleDetailRelationIndex(rowHandle));
                V.MasterRowCollapsing?.Invoke(this, c);
                if (!c.Allow) return;
                RemoveHost(key, old);
                SetDetailSpace(rowHandle, 0);
                V.MasterRowCollapsed?.Invoke(this, new CustomMasterRowEventArgs(rowHandle, c.RelationIndex));
                return;
            }
            int count = GetRelationCount(rowHandle);
            if (count <= 0) return;
            if (details.TryGetValue(key, out var host))
            {
                if (relationIndex >= 0 && !host.Views.ContainsKey(relationIndex) && relationIndex < count) AddDetail(host, rowHandle, relationIndex, ChildList(rowHandle, relationIndex));
                if (relationIndex >= 0 && host.Tabs != null && relationIndex < host.Tabs.TabCount) host.Tabs.SelectedIndex = relationIndex;
                return;
            }
            host = new DetailHost { BorderStyle = BorderStyle.FixedSingle, Visible = false };
            var lists = new Dictionary<int, IList>();
            var shown = new List<int>();
            for (int i = 0; i < count; i++) { var l = ChildList(rowHandle, i); if (!IsEmptyRelation(rowHandle, i, l)) { lists[i] = l; shown.Add(i); } }
            if (shown.Count == 0) return;
            if (shown.Count > 1)
            {
                host.Tabs = new TabControl { Dock = DockStyle.Fill };
                foreach (int i in shown) host.Tabs.TabPages.Add(new TabPage(GetRelationDisplayName(rowHandle, i)) { Tag = i });
                host.Tabs.SelectedIndexChanged += (s, a) =>
                {
                    int rel = (int)host.Tabs.SelectedTab.Tag;
                    if (!host.Views.ContainsKey(rel)) { int h = RowHandleOf(host); if (h >= 0) AddDetail(host, h, rel, ChildList(h, rel)); }
                };
                host.Controls.Add(host.Tabs);
            }
            details[key] = host;
            Surface.Controls.Add(host);
            int first = relationIndex >= 0 && shown.Contains(relationIndex) ? relationIndex : shown[0];
            AddDetail(host, rowHandle, first, lists[first]);
            if (host.Tabs != null) host.Tabs.SelectedIndex = shown.IndexOf(first);
            SetDetailSpace(rowHandle, host.Height0);
            Surface.InvalidateCell(0, rowHandle);
            V.MasterRowExpanded?.Invoke(this, new CustomMasterRowEventArgs(rowHandle, first));
        }
        void AddDetail(DetailHost host, int rowHandle, int relationIndex, IList childList)
        {
            var view = CreateDetailView(rowHandle, relationIndex, childList);
            host.Views[relationIndex] = view;
            view.Surface.Dock = DockStyle.Fill;
            var page = host.Tabs?.TabPages.Cast<TabPage>().FirstOrDefault(p => (int)p.Tag == relationIndex);
            if (page != null) page.Controls.Add(view.Surface); else if (host.Tabs == null) host.Controls.Add(view.Surface);
            int rows = Math.Min(12, Math.Max(2, view.RowCount));
            host.Height0 = Math.Max(host.Height0 == 180 ? 0 : host.Height0, view.Surface.ColumnHeadersHeight + rows * view.Surface.RowTemplate.Height + (host.Tabs != null ? 30 : 6) + 18);
            SetDetailSpace(rowHandle, host.Height0);
        }
        int RowHandleOf(DetailHost host) { foreach (var kv in details) if (kv.Value == host) for (int i = 0; i < RowCount; i++) if (Equals(RowKey(i), kv.Key)) return i; return -1; }
        void RemoveHost(object key, DetailHost host)
        {
            details.Remove(key);
            foreach (var v in host.Views.Values) { v.CollapseAllDetails(); v.Dispose(); }
            Surface.Controls.Remove(host);
            host.Dispose();
        }
        public void CollapseAllDetails()
        {
            foreach (var kv in details.ToList()) RemoveHost(kv.Key, kv.Value);
            for (int i = 0; i < Surface.Rows.Count; i++) SetDetailSpace(i, 0);
        }
        /// <summary>Binds the surface to the rows, following their changes to drop the details of rows that went away.</summary>
        void ShowList()
        {
            if (Surface.DataSource is IBindingList old) old.ListChanged -= OnListChanged;
            Surface.DataSource = list;
            if (list is IBindingList now) now.ListChanged += OnListChanged;
        }
        void OnListChanged(object sender, ListChangedEventArgs e)
        {
            if (details.Count == 0 || e.ListChangedType == ListChangedType.ItemChanged || e.ListChangedType == ListChangedType.ItemAdded) return;
            if (Surface.IsHandleCreated) Surface.BeginInvoke((Action)ApplyRowLayout); else ApplyRowLayout();
        }
        void ApplyRowLayout()
        {
            if (details.Count == 0) return;
            var keys = new HashSet<object>(Enumerable.Range(0, RowCount).Select(RowKey));
            foreach (var kv in details.Where(kv => !keys.Contains(kv.Key)).ToList()) RemoveHost(kv.Key, kv.Value);
            for (int i = 0; i < Surface.Rows.Count; i++) SetDetailSpace(i, details.TryGetValue(RowKey(i), out var h) ? h.Height0 : 0);
        }
        /// <summary>Makes a row taller by the detail's height, its cells' text kept in the top part (the detail panel covers the rest).</summary>
        void SetDetailSpace(int rowIndex, int height)
        {
            if (rowIndex < 0 || rowIndex >= Surface.Rows.Count) return;
            var row = Surface.Rows[rowIndex];
            int want = Surface.RowTemplate.Height + height;
            if (row.Height == want && row.DefaultCellStyle.Padding.Bottom == height) return;
            row.DefaultCellStyle = new DataGridViewCellStyle(row.DefaultCellStyle) { Padding = new Padding(0, 0, 0, height) };
            row.Height = want;
        }
        void OnRowPostPaint(object sender, DataGridViewRowPostPaintEventArgs e)
        {
            if (details.Count == 0 || !details.TryGetValue(RowKey(e.RowIndex), out var host)) return;
            var r = e.RowBounds;
            int left = Surface.RowHeadersVisible ? Surface.RowHeadersWidth : 0;
            var b = new Rectangle(left + 20, r.Bottom - host.Height0, Math.Max(50, Surface.DisplayRectangle.Width - left - 22), host.Height0 - 1);
            if (host.Bounds != b) host.Bounds = b;
            if (!host.Visible) host.Visible = true;
        }
        #endregion

        #region printing
        /// <summary>Lays the rows out as a table of bricks (and the detail rows of expanded or, with ExpandAllDetails, all master rows); returns the y below.</summary>
        internal float CreateBricks(BrickGraphics graph, float x, float y)
        {
            var cols = VisibleColumnsOrdered.ToList();
            if (cols.Count == 0) return y;
            var widths = cols.Select(c => (float)(SurfaceColumn(c)?.Width ?? c.Width)).ToList();
            if (OptionsPrint.AutoWidth && widths.Sum() > 0) { float k = Math.Max(200f, graph.PageWidth - x) / widths.Sum(); widths = widths.Select(w => w * k).ToList(); }
            Func<GridColumn, bool> numeric = c => { var t = props?.Find(c.FieldName, true)?.PropertyType; t = t == null ? null : Nullable.GetUnderlyingType(t) ?? t; return t != null && t.IsPrimitive && t != typeof(bool) && t != typeof(char) || t == typeof(decimal); };
            var aligns = cols.Select(c => c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Far || c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Default && numeric(c) ? StringAlignment.Far
                : c.AppearanceCell.TextOptions.HAlignment == HorzAlignment.Center ? StringAlignment.Center : StringAlignment.Near).ToList();
            y = PrintBands(graph, x, y, cols, widths);
            y = graph.DrawTable(x, y, cols.Select(c => c.Caption).ToList(), widths, new string[0][]);
            for (int r = 0; r < RowCount; r++)
            {
                int row = r;
                y = graph.DrawTable(x, y, null, widths, new[] { cols.Select(c => GetRowCellDisplayText(row, c)).ToArray() }, null, aligns);
                if (!OptionsPrint.PrintDetails || !(OptionsPrint.ExpandAllDetails || GetMasterRowExpanded(r)) || !HasDetailLevels) continue;
                int count = GetRelationCount(r);
                for (int rel = 0; rel < count; rel++)
                {
                    var shown = GetDetailView(r, rel) as GridView;
                    var list = shown == null ? ChildList(r, rel) : null;
                    if (shown == null && IsEmptyRelation(r, rel, list)) continue;
                    var view = shown ?? CreateDetailView(r, rel, list);
                    y = view.CreateBricks(graph, x + 20, y + 2) + 4;
                    if (shown == null) view.Dispose();
                }
            }
            return y;
        }
        #endregion
    }

    public class GridColumnReadOnlyCollection : List<GridColumn>
    {
        internal GridColumnReadOnlyCollection(IEnumerable<GridColumn> columns) : base(columns) { }
    }
}
