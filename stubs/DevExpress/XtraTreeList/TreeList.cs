// Stand-in for DevExpress.XtraTreeList written for this project from its callers: nodes with a value per column, shown as the rows of a
// DataGridView (the first column indented, with an expand mark); nodes come from AppendNode or from a data source (KeyFieldName/ParentFieldName).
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
using DevExpress.Utils;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraPrinting;
using DevExpress.XtraTreeList.Columns;
using DevExpress.XtraTreeList.Nodes;

namespace DevExpress.XtraTreeList.Columns
{
    public class TreeListOptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowMove { get; set; } = true;
        public bool AllowMoveToCustomizationForm { get; set; } = true;
        public bool AllowFocus { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowSize { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
    }

    public class TreeListColumn : Component
    {
        int visibleIndex = -1; bool visible;
        string caption;
        internal TreeList Tree;
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        public string Caption { get => caption ?? FieldName; set { caption = value; Tree?.OnColumnsChanged(); } }
        internal bool PlaceSet;
        public bool Visible { get => visible; set { PlaceSet = true; visible = value; if (value && visibleIndex < 0) visibleIndex = Tree?.Columns.Count(c => c.Visible) ?? 0; if (!value) visibleIndex = -1; Tree?.OnColumnsChanged(); } }
        public int VisibleIndex { get => visibleIndex; set { PlaceSet = true; visibleIndex = value; visible = value >= 0; Tree?.OnColumnsChanged(); } }
        public int Width { get; set; } = 75;
        public int AbsoluteIndex => Tree?.Columns.IndexOf(this) ?? -1;
        /// <summary>
        /// Setting SortOrder does not reorder nodes in this stub. Only EndSort sorts, and then only
        /// by the first column that has a SortOrder. DevExpress re-sorts the nodes when SortOrder
        /// changes.
        /// </summary>
        public SortOrder SortOrder { get; set; }
        public RepositoryItem ColumnEdit { get; set; }
        public FormatInfo Format { get; } = new FormatInfo();
        public TreeListOptionsColumn OptionsColumn { get; } = new TreeListOptionsColumn();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public override string ToString() => Caption;
    }

    public class TreeListColumnCollection : List<TreeListColumn>
    {
        readonly TreeList tree;
        internal TreeListColumnCollection(TreeList tree) { this.tree = tree; }
        public TreeListColumn this[string fieldName] => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) ?? this.FirstOrDefault(c => c.Name == fieldName);
        public new void Add(TreeListColumn c) { c.Tree = tree; base.Add(c); tree.OnColumnsChanged(); }
        public void AddRange(TreeListColumn[] columns) { foreach (var c in columns) { c.Tree = tree; base.Add(c); } tree.OnColumnsChanged(); }
        public TreeListColumn AddField(string fieldName) { var c = new TreeListColumn { FieldName = fieldName, Name = "col" + fieldName }; Add(c); return c; }
    }
}

namespace DevExpress.XtraTreeList.Nodes
{
    public class TreeListNodes : List<TreeListNode>
    {
        internal TreeListNode Owner;
        public TreeListNode FirstNode => Count > 0 ? this[0] : null;
    }

    /// <summary>A row of the tree: a value per column, child nodes, and a place (ParentNode, Level).</summary>
    public class TreeListNode
    {
        internal readonly Dictionary<string, object> Values = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
        internal object Record;
        bool expanded, hasChildren;
        internal TreeListNode(TreeList tree, int id) { TreeList = tree; Id = id; Nodes = new TreeListNodes { Owner = this }; }
        public TreeList TreeList { get; }
        public int Id { get; }
        public TreeListNodes Nodes { get; }
        public TreeListNode ParentNode { get; internal set; }
        public int Level => ParentNode == null ? 0 : ParentNode.Level + 1;
        public object Tag { get; set; }
        public int StateImageIndex { get; set; } = -1;
        public bool HasChildren { get => hasChildren || Nodes.Count > 0; set { hasChildren = value; TreeList?.Rebuild(); } }
        /// <summary>
        /// In this stub Expanded is internal, so code outside the stub can neither read nor set it;
        /// in DevExpress TreeListNode.Expanded is public. Expanding raises AfterExpand after the
        /// rebuild. The stub declares no BeforeExpand, BeforeCollapse or AfterCollapse events,
        /// which DevExpress raises.
        /// </summary>
        internal bool Expanded
        {
            get => expanded;
            set
            {
                if (expanded == value) return;
                expanded = value;
                TreeList?.Rebuild();
                if (value) TreeList?.RaiseAfterExpand(this);
            }
        }
        internal void SetExpanded(bool value) => expanded = value;

        /// <summary>The value of a column (given as the column, its field name or its index).</summary>
        public object GetValue(object column)
        {
            string key = TreeList.KeyOf(column);
            if (key == null) return null;
            if (Record != null) return TreeList.RecordValue(Record, key);
            return Values.TryGetValue(key, out var v) ? v : null;
        }
        public void SetValue(object column, object value)
        {
            string key = TreeList.KeyOf(column);
            if (key == null) return;
            if (Record != null) TreeList.SetRecordValue(Record, key, value); else Values[key] = value;
            TreeList.OnNodeChanged(this);
        }
        public object this[object column] { get => GetValue(column); set => SetValue(column, value); }
        public string GetDisplayText(object column)
        {
            var c = TreeList.ColumnOf(column);
            object v = GetValue(column);
            if (c?.ColumnEdit != null) return c.ColumnEdit.GetDisplayText(v);
            if (v == null || v is DBNull) return "";
            return c != null && c.Format.FormatType != FormatType.None ? c.Format.GetDisplayText(v) : Convert.ToString(v, CultureInfo.CurrentCulture);
        }
        public override string ToString() => TreeList?.Columns.Count > 0 ? GetDisplayText(0) : base.ToString();
    }
}

namespace DevExpress.XtraTreeList
{
    public enum DrawFocusRectStyle { None, CellFocus, RowFocus, RowFullFocus }
    public enum DragNodesMode { None, Single, Multiple, Standard, Advanced }
    public enum HitInfoType { None, Cell, Column, Button, StateImage, SelectImage, RowIndicator, Row, Empty }

    public class NodeEventArgs : EventArgs
    {
        public NodeEventArgs(TreeListNode node) { Node = node; }
        public TreeListNode Node { get; }
    }
    public delegate void NodeEventHandler(object sender, NodeEventArgs e);
    public class FocusedNodeChangedEventArgs : NodeEventArgs
    {
        public FocusedNodeChangedEventArgs(TreeListNode oldNode, TreeListNode node) : base(node) { OldNode = oldNode; }
        public TreeListNode OldNode { get; }
    }
    public delegate void FocusedNodeChangedEventHandler(object sender, FocusedNodeChangedEventArgs e);
    public class CalcNodeDragImageIndexEventArgs : NodeEventArgs
    {
        public CalcNodeDragImageIndexEventArgs(TreeListNode node, DragEventArgs e) : base(node) { DragArgs = e; }
        public DragEventArgs DragArgs { get; }
        public int ImageIndex { get; set; } = -1;
    }
    public delegate void CalcNodeDragImageIndexEventHandler(object sender, CalcNodeDragImageIndexEventArgs e);

    public class TreeListHitInfo
    {
        public TreeListNode Node { get; internal set; }
        public TreeListColumn Column { get; internal set; }
        public HitInfoType HitInfoType { get; internal set; }
        public Point MousePoint { get; internal set; }
    }

    /// <summary>
    /// This stub never reads FocusRectStyle, ExpandButtonCentered, ShowHorzLines or ShowVertLines,
    /// so unlike in DevExpress they change nothing on screen.
    /// </summary>
    public class TreeListOptionsView
    {
        public bool ShowIndicator { get; set; } = true;
        public DrawFocusRectStyle FocusRectStyle { get; set; }
        public bool ShowRoot { get; set; } = true;
        public bool EnableAppearanceEvenRow { get; set; }
        public bool EnableAppearanceOddRow { get; set; }
        public bool ExpandButtonCentered { get; set; }
        public bool ShowButtons { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
    }
    public class TreeListOptionsBehavior
    {
        public bool Editable { get; set; } = true;
        public bool AllowExpandOnDblClick { get; set; } = true;
        /// <summary>
        /// This stub never reads ImmediateEditor: every left click in an editable cell opens an
        /// editor. In DevExpress, a false value makes the first click only focus the cell.
        /// </summary>
        public bool ImmediateEditor { get; set; } = true;
        public bool AllowIndeterminateCheckState { get; set; }
    }
    public class TreeListOptionsPrint
    {
        public bool PrintAllNodes { get; set; }
        public bool PrintReportFooter { get; set; } = true;
        public bool PrintTree { get; set; } = true;
        public bool UsePrintStyles { get; set; } = true;
    }
    public class TreeListOptionsMenu { public bool EnableColumnMenu { get; set; } = true; public bool EnableFooterMenu { get; set; } = true; }
    public class TreeListOptionsSelection { public bool EnableAppearanceFocusedCell { get; set; } = true; }
    public class TreeListOptionsCustomization { public bool AllowQuickHideColumns { get; set; } = true; }
    public class TreeListOptionsDragAndDrop { public DragNodesMode DragNodesMode { get; set; } public bool ExpandNodeOnDrag { get; set; } = true; }
    public class TreeListOptionsNavigation { public bool MoveOnEdit { get; set; } = true; }
    public class TreeListAppearanceCollection
    {
        public AppearanceObject EvenRow { get; } = new AppearanceObject();
        public AppearanceObject OddRow { get; } = new AppearanceObject();
        public AppearanceObject HeaderPanel { get; } = new AppearanceObject();
        public AppearanceObject Lines { get; } = new AppearanceObject();
        public AppearanceObject Row { get; } = new AppearanceObject();
    }

    public class TreeListMultiSelection : List<TreeListNode> { }

    public class TreeList : Control, ISupportInitialize, IPrintable
    {
        const int Indent = 16;
        readonly DataGridView grid = new DataGridView
        {
            Dock = DockStyle.Fill, VirtualMode = true, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false, AllowUserToResizeRows = false,
            AutoGenerateColumns = false, SelectionMode = DataGridViewSelectionMode.FullRowSelect, MultiSelect = false, RowHeadersWidth = 24,
            BackgroundColor = SystemColors.Window, BorderStyle = BorderStyle.None, EditMode = DataGridViewEditMode.EditProgrammatically
        };
        readonly List<TreeListNode> shown = new List<TreeListNode>();
        object dataSource; PropertyDescriptorCollection props;
        int nextId, updates; bool dirty, rebuilding;
        TreeListNode focused;
        BaseEdit editor; TreeListNode editNode; TreeListColumn editColumn;

        public TreeList()
        {
            Columns = new TreeListColumnCollection(this);
            Nodes = new TreeListNodes();
            Size = new Size(200, 200);
            typeof(DataGridView).GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic)?.SetValue(grid, true);
            grid.CellValueNeeded += (s, e) => { if (e.RowIndex < shown.Count && grid.Columns[e.ColumnIndex].Tag is TreeListColumn c) e.Value = grid.Columns[e.ColumnIndex] is DataGridViewCheckBoxColumn ? CheckValue(shown[e.RowIndex].GetValue(c)) : (object)shown[e.RowIndex].GetDisplayText(c); };
            grid.CellPainting += OnCellPainting;
            grid.CellFormatting += OnCellFormatting;
            grid.CellMouseClick += OnCellMouseClick;
            grid.CellMouseDoubleClick += (s, e) => { if (e.RowIndex >= 0 && OptionsBehavior.AllowExpandOnDblClick && e.RowIndex < shown.Count && shown[e.RowIndex].HasChildren) shown[e.RowIndex].Expanded = !shown[e.RowIndex].Expanded; };
            grid.CurrentCellChanged += (s, e) => { if (!rebuilding && grid.CurrentCell != null && grid.CurrentCell.RowIndex < shown.Count) FocusNode(shown[grid.CurrentCell.RowIndex]); };
            grid.KeyDown += OnGridKeyDown;
            grid.Scroll += (s, e) => CloseEditor();
            grid.MouseDown += (s, e) => { dragNode = e.Button == MouseButtons.Left ? CalcHitInfo(e.Location).Node : null; dragStart = e.Location; OnMouseDown(e); };
            grid.MouseUp += (s, e) => { dragNode = null; OnMouseUp(e); };
            grid.MouseMove += (s, e) => { OnMouseMove(e); StartDrag(e); };
            grid.MouseClick += (s, e) => OnMouseClick(e);
            grid.DoubleClick += (s, e) => OnDoubleClick(e);
            grid.Click += (s, e) => OnClick(e);
            grid.DragOver += (s, e) => OnDragOver(e);
            grid.DragDrop += (s, e) => OnDragDrop(e);
            grid.DragEnter += (s, e) => OnDragEnter(e);
            Controls.Add(grid);
        }

        public TreeListColumnCollection Columns { get; }
        public TreeListNodes Nodes { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public TreeListOptionsView OptionsView { get; } = new TreeListOptionsView();
        public TreeListOptionsBehavior OptionsBehavior { get; } = new TreeListOptionsBehavior();
        public TreeListOptionsPrint OptionsPrint { get; } = new TreeListOptionsPrint();
        public TreeListOptionsMenu OptionsMenu { get; } = new TreeListOptionsMenu();
        public TreeListOptionsSelection OptionsSelection { get; } = new TreeListOptionsSelection();
        public TreeListOptionsCustomization OptionsCustomization { get; } = new TreeListOptionsCustomization();
        public TreeListOptionsDragAndDrop OptionsDragAndDrop { get; } = new TreeListOptionsDragAndDrop();
        public TreeListOptionsNavigation OptionsNavigation { get; } = new TreeListOptionsNavigation();
        public TreeListAppearanceCollection Appearance { get; } = new TreeListAppearanceCollection();
        public TreeListAppearanceCollection AppearancePrint { get; } = new TreeListAppearanceCollection();
        public string KeyFieldName { get; set; } = "ID";
        public string ParentFieldName { get; set; } = "ParentID";
        public string DataMember { get; set; } = "";
        public object StateImageList { get; set; }
        public override bool AllowDrop { get => base.AllowDrop; set { base.AllowDrop = value; grid.AllowDrop = value; } }

        public event FocusedNodeChangedEventHandler FocusedNodeChanged;
        public event NodeEventHandler AfterFocusNode, BeforeFocusNode, AfterExpand;
        public event CalcNodeDragImageIndexEventHandler CalcNodeDragImageIndex;

        #region data
        public object DataSource { get => dataSource; set { dataSource = value; if (initializing == 0) LoadData(); } }
        public void RefreshDataSource() => LoadData();
        internal IList DataList
        {
            get
            {
                var src = dataSource is DataSet ds && string.IsNullOrEmpty(DataMember) && ds.Tables.Count > 0 ? ds.Tables[0] : dataSource;
                return src == null ? null : ListBindingHelper.GetList(src, DataMember ?? "") as IList;
            }
        }

        void LoadData()
        {
            var list = DataList;
            if (list == null) { if (dataSource == null) return; ClearNodes(); return; }
            props = ListBindingHelper.GetListItemProperties(list);
            if (Columns.Count == 0) foreach (PropertyDescriptor p in props) if (!typeof(IList).IsAssignableFrom(p.PropertyType)) { var c = Columns.AddField(p.Name); c.Visible = true; }
            var expandedKeys = new HashSet<object>(All(Nodes).Where(n => n.Expanded && n.Record != null).Select(n => RecordValue(n.Record, KeyFieldName)).Where(k => k != null));
            Nodes.Clear(); nextId = 0;
            var key = props.Find(KeyFieldName, true); var parent = props.Find(ParentFieldName, true);
            var byKey = new Dictionary<object, TreeListNode>();
            var made = new List<TreeListNode>();
            foreach (var item in list)
            {
                var n = new TreeListNode(this, nextId++) { Record = item };
                made.Add(n);
                if (key != null) { var k = key.GetValue(item); if (k != null && !(k is DBNull) && !byKey.ContainsKey(k)) byKey[k] = n; }
            }
            foreach (var n in made)
            {
                TreeListNode p = null;
                if (key != null && parent != null) { var pk = parent.GetValue(n.Record); if (pk != null && !(pk is DBNull)) byKey.TryGetValue(pk, out p); }
                if (p == n) p = null;
                n.ParentNode = p;
                (p?.Nodes ?? Nodes).Add(n);
                if (key != null && expandedKeys.Contains(key.GetValue(n.Record))) n.SetExpanded(true);
            }
            Rebuild();
        }
        internal object RecordValue(object record, string field)
        {
            if (record is DataRowView drv) return drv.Row.Table.Columns.Contains(field) ? drv.Row[field] : null;
            return props?.Find(field, true)?.GetValue(record);
        }
        internal void SetRecordValue(object record, string field, object value)
        {
            if (record is DataRowView drv) { if (drv.Row.Table.Columns.Contains(field)) drv.Row[field] = value ?? DBNull.Value; return; }
            var p = props?.Find(field, true);
            if (p != null && !p.IsReadOnly)
            {
                if (value != null && !p.PropertyType.IsInstanceOfType(value)) value = TypeDescriptor.GetConverter(p.PropertyType).ConvertFrom(null, CultureInfo.CurrentCulture, value.ToString());
                p.SetValue(record, value);
            }
        }
        internal TreeListColumn ColumnOf(object column)
        {
            if (column is TreeListColumn c) return c;
            if (column is int i) return i >= 0 && i < Columns.Count ? Columns[i] : null;
            return column == null ? null : Columns[column.ToString()];
        }
        internal string KeyOf(object column)
        {
            var c = ColumnOf(column);
            if (c != null) return string.IsNullOrEmpty(c.FieldName) ? c.Name : c.FieldName;
            return column as string;
        }
        public object GetDataRecordByNode(TreeListNode node) => node?.Record;
        public TreeListNode FindNodeByKeyID(object keyID) => All(Nodes).FirstOrDefault(n => Equals(n.Record != null ? RecordValue(n.Record, KeyFieldName) : n.GetValue(KeyFieldName), keyID));
        TreeListNode FindNodeByID(int id) => All(Nodes).FirstOrDefault(n => n.Id == id);
        internal static IEnumerable<TreeListNode> All(IEnumerable<TreeListNode> nodes) { foreach (var n in nodes) { yield return n; foreach (var c in All(n.Nodes)) yield return c; } }

        /// <summary>Adds a node whose values are given in the order of Columns.</summary>
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode) => AppendNode(nodeData, parentNode, null);
        public TreeListNode AppendNode(object nodeData, int parentNodeId) => AppendNode(nodeData, parentNodeId < 0 ? null : FindNodeByID(parentNodeId), null);
        public TreeListNode AppendNode(object nodeData, int parentNodeId, object tag) => AppendNode(nodeData, parentNodeId < 0 ? null : FindNodeByID(parentNodeId), tag);
        public TreeListNode AppendNode(object nodeData, TreeListNode parentNode, object tag)
        {
            var n = new TreeListNode(this, nextId++) { Tag = tag, ParentNode = parentNode };
            if (nodeData is object[] values) for (int i = 0; i < values.Length && i < Columns.Count; i++) n.Values[KeyOf(Columns[i])] = values[i];
            else if (nodeData is DataRow row) foreach (var c in Columns) if (row.Table.Columns.Contains(c.FieldName)) n.Values[c.FieldName] = row[c.FieldName];
            (parentNode?.Nodes ?? Nodes).Add(n);
            Rebuild();
            return n;
        }
        public void ClearNodes() { Nodes.Clear(); focused = null; Rebuild(); }
        public void BeginUnboundLoad() => BeginUpdate();
        public void EndUnboundLoad() => EndUpdate();
        public void BeginUpdate() => updates++;
        public void EndUpdate() { if (updates > 0 && --updates == 0 && dirty) Rebuild(); else grid.Invalidate(); }
        public void BeginSort() => BeginUpdate();
        public void EndSort() { SortNodes(Nodes); dirty = true; EndUpdate(); }
        int initializing;
        public void BeginInit() => initializing++;
        public void EndInit()
        {
            if (initializing > 0 && --initializing > 0) return;
            // Designer columns whose place was in resources that are not there: show them all, in order.
            if (Columns.Count > 0 && !Columns.Any(c => c.PlaceSet)) for (int i = 0; i < Columns.Count; i++) Columns[i].VisibleIndex = i;
            if (dataSource != null) LoadData(); else BuildColumns();
        }
        internal void OnNodeChanged(TreeListNode node) { int i = shown.IndexOf(node); if (i >= 0 && i < grid.RowCount) grid.InvalidateRow(i); }

        void SortNodes(TreeListNodes nodes)
        {
            var c = Columns.FirstOrDefault(x => x.SortOrder != SortOrder.None);
            if (c == null) return;
            var sorted = (c.SortOrder == SortOrder.Descending ? nodes.OrderByDescending(n => n.GetValue(c) as IComparable) : nodes.OrderBy(n => n.GetValue(c) as IComparable)).ToList();
            nodes.Clear(); nodes.AddRange(sorted);
            foreach (var n in nodes) SortNodes(n.Nodes);
        }
        #endregion

        #region layout
        internal void OnColumnsChanged() { if (initializing == 0 && (IsHandleCreated || grid.ColumnCount > 0)) BuildColumns(); }
        void BuildColumns()
        {
            CloseEditor();
            grid.Columns.Clear();
            foreach (var c in Columns.Where(x => x.Visible).OrderBy(x => x.VisibleIndex))
            {
                var p = props?.Find(c.FieldName, true);
                bool check = c.ColumnEdit is RepositoryItemCheckEdit || c.ColumnEdit == null && p != null && p.PropertyType == typeof(bool);
                DataGridViewColumn dc = check ? (DataGridViewColumn)new DataGridViewCheckBoxColumn { ThreeState = OptionsBehavior.AllowIndeterminateCheckState } : new DataGridViewTextBoxColumn();
                dc.Tag = c; dc.Name = c.Name; dc.HeaderText = c.Caption; dc.Width = Math.Max(dc.MinimumWidth, c.Width); dc.FillWeight = Math.Max(1, c.Width);
                // Header clicks never sort in this stub, and OptionsColumn.AllowSort and AllowMove
                // are never read. In DevExpress, clicking a header sorts by that column and
                // headers can be dragged to reorder columns.
                dc.SortMode = DataGridViewColumnSortMode.NotSortable;
                if (!c.OptionsColumn.AllowSize) dc.Resizable = DataGridViewTriState.False;
                grid.Columns.Add(dc);
            }
            grid.RowHeadersVisible = OptionsView.ShowIndicator;
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            if (OptionsView.EnableAppearanceEvenRow && !Appearance.EvenRow.BackColor.IsEmpty) grid.AlternatingRowsDefaultCellStyle.BackColor = Appearance.EvenRow.BackColor;
            Rebuild();
        }

        /// <summary>Lays the expanded nodes out as rows again.</summary>
        internal void Rebuild()
        {
            if (updates > 0) { dirty = true; return; }
            dirty = false;
            CloseEditor();
            shown.Clear();
            void Add(IEnumerable<TreeListNode> nodes) { foreach (var n in nodes) { shown.Add(n); if (n.Expanded) Add(n.Nodes); } }
            Add(Nodes);
            rebuilding = true;
            try
            {
                grid.RowCount = 0;
                if (grid.ColumnCount == 0 && Columns.Count > 0) { rebuilding = false; BuildColumns(); return; }
                if (grid.ColumnCount > 0) grid.RowCount = shown.Count;
                int i = focused == null ? -1 : shown.IndexOf(focused);
                if (i < 0 && focused != null) { focused = null; }
                if (i >= 0) { int col = grid.CurrentCell?.ColumnIndex ?? 0; try { grid.CurrentCell = grid[Math.Max(0, col), i]; } catch (InvalidOperationException) { } }
                else grid.ClearSelection();
            }
            finally { rebuilding = false; }
            if (focused == null && shown.Count > 0 && grid.CurrentCell != null) FocusNode(shown[grid.CurrentCell.RowIndex]);
            grid.Invalidate();
        }

        public void ExpandAll() { foreach (var n in All(Nodes)) n.SetExpanded(true); Rebuild(); }
        internal void RaiseAfterExpand(TreeListNode node) => AfterExpand?.Invoke(this, new NodeEventArgs(node));
        /// <summary>
        /// This stub leaves the body empty, so column widths stay as set; in DevExpress
        /// BestFitColumns resizes columns to fit their content.
        /// </summary>
        public void BestFitColumns() { }
        public void MakeNodeVisible(TreeListNode node)
        {
            if (node == null) return;
            bool changed = false;
            for (var p = node.ParentNode; p != null; p = p.ParentNode) if (!p.Expanded) { p.SetExpanded(true); changed = true; }
            if (changed) Rebuild();
            int i = shown.IndexOf(node);
            if (i >= 0 && i < grid.RowCount && !grid.Rows[i].Displayed) try { grid.FirstDisplayedScrollingRowIndex = i; } catch (InvalidOperationException) { }
        }
        public int TopVisibleNodeIndex
        {
            get => Math.Max(0, grid.FirstDisplayedScrollingRowIndex);
            set { if (value >= 0 && value < grid.RowCount) try { grid.FirstDisplayedScrollingRowIndex = value; } catch (InvalidOperationException) { } }
        }
        public int GetVisibleIndexByNode(TreeListNode node) => shown.IndexOf(node);
        public int GetNodeIndex(TreeListNode node) => node == null ? -1 : (node.ParentNode?.Nodes ?? Nodes).IndexOf(node);
        public void SetNodeIndex(TreeListNode node, int index)
        {
            var list = node?.ParentNode?.Nodes ?? Nodes;
            if (node == null || !list.Remove(node)) return;
            list.Insert(Math.Max(0, Math.Min(index, list.Count)), node);
            Rebuild();
        }
        #endregion

        #region focus
        public TreeListNode FocusedNode { get => focused; set => SetFocusedNode(value); }
        /// <summary>
        /// The grid has MultiSelect off, so this holds at most one node: the selected row, or else
        /// the focused node. DevExpress can select several nodes when multiselection is on.
        /// </summary>
        public TreeListMultiSelection Selection
        {
            get
            {
                var sel = new TreeListMultiSelection();
                foreach (DataGridViewRow r in grid.SelectedRows) if (r.Index < shown.Count) sel.Add(shown[r.Index]);
                if (sel.Count == 0 && focused != null) sel.Add(focused);
                return sel;
            }
        }
        public void SetFocusedNode(TreeListNode node)
        {
            if (node != null) MakeNodeVisible(node);
            int i = node == null ? -1 : shown.IndexOf(node);
            if (i >= 0 && grid.ColumnCount > 0)
            {
                int col = Math.Max(0, grid.CurrentCell?.ColumnIndex ?? 0);
                try { grid.CurrentCell = grid[col, i]; } catch (InvalidOperationException) { }
                grid.Rows[i].Selected = true;
            }
            FocusNode(node);
        }
        public void MoveFirst() => SetFocusedNode(shown.FirstOrDefault());
        void FocusNode(TreeListNode node)
        {
            if (node == focused) return;
            // A handler cannot refuse the focus change here, because it only gets a NodeEventArgs.
            // DevExpress passes BeforeFocusNodeEventArgs, whose CanFocus lets a handler cancel it.
            BeforeFocusNode?.Invoke(this, new NodeEventArgs(node));
            var old = focused;
            focused = node;
            FocusedNodeChanged?.Invoke(this, new FocusedNodeChangedEventArgs(old, node));
            AfterFocusNode?.Invoke(this, new NodeEventArgs(node));
        }
        public TreeListHitInfo CalcHitInfo(Point pt)
        {
            var h = grid.HitTest(pt.X, pt.Y);
            var hi = new TreeListHitInfo { MousePoint = pt };
            if (h.RowIndex >= 0 && h.RowIndex < shown.Count) hi.Node = shown[h.RowIndex];
            if (h.ColumnIndex >= 0) hi.Column = grid.Columns[h.ColumnIndex].Tag as TreeListColumn;
            hi.HitInfoType = h.Type == DataGridViewHitTestType.Cell ? HitInfoType.Cell : h.Type == DataGridViewHitTestType.ColumnHeader ? HitInfoType.Column
                : h.Type == DataGridViewHitTestType.RowHeader ? HitInfoType.RowIndicator : HitInfoType.None;
            if (hi.HitInfoType == HitInfoType.Cell && h.ColumnIndex == FirstColumnIndex && hi.Node != null && pt.X - grid.GetCellDisplayRectangle(h.ColumnIndex, h.RowIndex, false).X < (hi.Node.Level + 1) * Indent)
                hi.HitInfoType = HitInfoType.Button;
            return hi;
        }
        int FirstColumnIndex => grid.ColumnCount > 0 ? grid.Columns.GetFirstColumn(DataGridViewElementStates.Visible)?.Index ?? 0 : -1;
        #endregion

        #region painting, mouse, editing
        static object CheckValue(object v) => v is bool b ? (object)b : v == null || v is DBNull ? (object)CheckState.Indeterminate : Convert.ToString(v).Equals("true", StringComparison.OrdinalIgnoreCase);

        void OnCellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= shown.Count || !(grid.Columns[e.ColumnIndex].Tag is TreeListColumn c)) return;
            if (e.ColumnIndex == FirstColumnIndex) e.CellStyle.Padding = new Padding((shown[e.RowIndex].Level + 1) * Indent + (StateImage(shown[e.RowIndex]) != null ? 18 : 0), 0, 0, 0);
            var a = c.AppearanceCell.TextOptions.HAlignment;
            if (a != HorzAlignment.Default) e.CellStyle.Alignment = a == HorzAlignment.Center ? DataGridViewContentAlignment.MiddleCenter : a == HorzAlignment.Far ? DataGridViewContentAlignment.MiddleRight : DataGridViewContentAlignment.MiddleLeft;
            if (OptionsView.EnableAppearanceOddRow && e.RowIndex % 2 == 1 && !Appearance.OddRow.BackColor.IsEmpty && Appearance.OddRow.BackColor.A == 255) e.CellStyle.BackColor = Appearance.OddRow.BackColor;
        }
        /// <summary>
        /// Only a WinForms ImageList yields state images in this stub; DevExpress also accepts its
        /// own image collections for StateImageList.
        /// </summary>
        Image StateImage(TreeListNode n) => n.StateImageIndex >= 0 && StateImageList is ImageList il && n.StateImageIndex < il.Images.Count ? il.Images[n.StateImageIndex] : null;

        void OnCellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= shown.Count || e.ColumnIndex != FirstColumnIndex) return;
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All);
            var n = shown[e.RowIndex]; var r = e.CellBounds;
            int x = r.X + n.Level * Indent + 2, cy = r.Y + r.Height / 2;
            if (n.HasChildren && OptionsView.ShowButtons && (OptionsView.ShowRoot || n.Level > 0))
            {
                var box = new Rectangle(x + 2, cy - 4, 9, 9);
                e.Graphics.FillRectangle(Brushes.White, box);
                e.Graphics.DrawRectangle(Pens.Gray, box);
                e.Graphics.DrawLine(Pens.Black, box.X + 2, cy, box.Right - 2, cy);
                if (!n.Expanded) e.Graphics.DrawLine(Pens.Black, box.X + 4, box.Y + 2, box.X + 4, box.Bottom - 2);
            }
            var img = StateImage(n);
            if (img != null) e.Graphics.DrawImage(img, new Rectangle(x + Indent, cy - 8, 16, 16));
            e.Handled = true;
        }

        void OnCellMouseClick(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex < 0 || e.RowIndex >= shown.Count || e.Button != MouseButtons.Left) return;
            var n = shown[e.RowIndex];
            if (e.ColumnIndex == FirstColumnIndex && e.X < (n.Level + 1) * Indent && n.HasChildren) { n.Expanded = !n.Expanded; return; }
            if (!(grid.Columns[e.ColumnIndex].Tag is TreeListColumn c)) return;
            ShowEditor(n, c, e.ColumnIndex, e.RowIndex, true);
            var r = grid.GetCellDisplayRectangle(e.ColumnIndex, e.RowIndex, false);
            if (editor != null && !(editor is CheckEdit)) DevExpress.XtraGrid.Views.Grid.GridView.ForwardClick(editor, grid.PointToScreen(new Point(r.X + e.X, r.Y + e.Y)));
        }
        void OnGridKeyDown(object sender, KeyEventArgs e)
        {
            if (focused == null) return;
            if (e.KeyCode == Keys.Right && focused.HasChildren && !focused.Expanded) { focused.Expanded = true; e.Handled = true; }
            else if (e.KeyCode == Keys.Left && focused.Expanded) { focused.Expanded = false; e.Handled = true; }
        }

        bool CanEdit(TreeListColumn c) => OptionsBehavior.Editable && c.OptionsColumn.AllowEdit && !c.OptionsColumn.ReadOnly;
        void ShowEditor(TreeListNode n, TreeListColumn c, int col, int row, bool click)
        {
            CloseEditor();
            if (!CanEdit(c) || !c.OptionsColumn.AllowFocus) return;
            var check = grid.Columns[col] is DataGridViewCheckBoxColumn;
            var item = c.ColumnEdit ?? (check ? new RepositoryItemCheckEdit() : (RepositoryItem)new RepositoryItemTextEdit());
            var ed = item.CreateEditor();
            var value = n.GetValue(c);
            ed.EditValue = value is DBNull ? null : value;
            ed.SetProperties(item);
            ed.Bounds = grid.GetCellDisplayRectangle(col, row, false);
            editor = ed; editNode = n; editColumn = c;
            ed.Leave += (s, e) => { if (editor == ed) CloseEditor(); };
            ed.KeyDown += (s, e) => { if (e.KeyCode == Keys.Enter) CloseEditor(); else if (e.KeyCode == Keys.Escape) { editor = null; grid.Controls.Remove(ed); ed.Dispose(); } };
            grid.Controls.Add(ed);
            ed.Focus();
            if (click && ed is CheckEdit ce) ce.Checked = !ce.Checked;
        }
        void CloseEditor()
        {
            var ed = editor;
            if (ed == null) return;
            editor = null;
            object old = editNode.GetValue(editColumn), value = ed.EditValue;
            if (!Equals(old is DBNull ? null : old, value) && !(old == null && value as string == ""))
            {
                editNode.SetValue(editColumn, value);
            }
            grid.Controls.Remove(ed);
            ed.Dispose();
        }
        Point dragStart; TreeListNode dragNode;
        /// <summary>With a DragNodesMode, dragging a node with the left button starts a drag of that node (data: the TreeListNode).</summary>
        void StartDrag(MouseEventArgs e)
        {
            // Any DragNodesMode other than None starts the same single-node drag, and nothing in
            // this stub moves a node when it is dropped. DevExpress moves dropped nodes within the
            // tree itself in its node drag modes.
            if (dragNode == null || e.Button != MouseButtons.Left || OptionsDragAndDrop.DragNodesMode == DragNodesMode.None) return;
            if (Math.Abs(e.X - dragStart.X) < SystemInformation.DragSize.Width && Math.Abs(e.Y - dragStart.Y) < SystemInformation.DragSize.Height) return;
            var node = dragNode; dragNode = null;
            CloseEditor();
            grid.AllowDrop = true;
            grid.DoDragDrop(new DataObject(node), DragDropEffects.Move | DragDropEffects.Copy);
        }
        protected override void OnDragOver(DragEventArgs e)
        {
            base.OnDragOver(e);
            var handler = CalcNodeDragImageIndex;
            if (handler != null) { var hi = CalcHitInfo(PointToClient(new Point(e.X, e.Y))); handler(this, new CalcNodeDragImageIndexEventArgs(hi.Node, e)); }
        }
        #endregion

        void IPrintable.Initialize(IPrintingSystem ps, ILink link) { }
        void IPrintable.Finalize(IPrintingSystem ps, ILink link) { }
        void IPrintable.AcceptChanges() { }
        void IPrintable.RejectChanges() { }
        void IPrintable.ShowHelp() { }
        bool IPrintable.SupportsHelp() => false;
        bool IPrintable.HasPropertyEditor() => false;
        UserControl IPrintable.PropertyEditorControl => null;
        bool IPrintable.CreatesIntersectedBricks => false;
        /// <summary>The Detail area: the columns and the nodes (all, or the expanded ones), indented by level.</summary>
        void IPrintable.CreateArea(string areaName, IBrickGraphics g)
        {
            var graph = g as BrickGraphics;
            if (areaName != "Detail" || graph == null) return;
            var cols = Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
            if (cols.Count == 0) return;
            float total = cols.Sum(c => (float)c.Width), k = total > 0 ? graph.PageWidth / total : 1;
            var nodes = OptionsPrint.PrintAllNodes ? All(Nodes).ToList() : shown.ToList();
            graph.DrawTable(0, graph.Bottom, cols.Select(c => c.Caption).ToList(), cols.Select(c => c.Width * k).ToList(),
                nodes.Select(n => cols.Select((c, i) => (i == 0 && OptionsPrint.PrintTree ? new string(' ', n.Level * 4) : "") + n.GetDisplayText(c)).ToArray()));
        }
    }
}
