// Stand-in for DevExpress.XtraGrid columns, bands, level tree and option sets, written for this project from its callers.
// Option properties that only style the grid are kept as values.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.BandedGrid;
using DevExpress.XtraGrid.Views.Grid;

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Value, DisplayText, Custom }

    /// <summary>Says which view shows the rows of a relation (by name) under the master rows.</summary>
    public class GridLevelNode
    {
        public string RelationName { get; set; }
        public BaseView LevelTemplate { get; set; }
        public GridLevelNodeCollection Nodes { get; } = new GridLevelNodeCollection();
    }
    public class GridLevelNodeCollection : List<GridLevelNode> { }
    public class GridLevelTree : GridLevelNode { }

    public class ViewOperationEventArgs : EventArgs
    {
        public ViewOperationEventArgs(BaseView view) { View = view; }
        public BaseView View { get; }
    }
    public delegate void ViewOperationEventHandler(object sender, ViewOperationEventArgs e);
}

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn
    {
        public bool AllowEdit { get; set; } = true;
        public bool ReadOnly { get; set; }
        public bool AllowFocus { get; set; } = true;
        public bool AllowMove { get; set; } = true;
        public bool AllowSort { get; set; } = true;
        public bool AllowGroup { get; set; } = true;
        public bool FixedWidth { get; set; }
        public bool ShowCaption { get; set; } = true;
        public bool ShowInCustomizationForm { get; set; } = true;
    }

    /// <summary>A column of a view: the field it shows, its caption, place (VisibleIndex among the shown columns, -1 = hidden) and editor.</summary>
    public class GridColumn : Component
    {
        int visibleIndex = -1; bool visible; ColumnSortOrder sortOrder; int width = 75;
        public GridColumn() { }
        public string Name { get; set; } = "";
        public string FieldName { get; set; } = "";
        string caption;
        public string Caption { get => caption ?? FieldName; set => caption = value; }
        string toolTip;
        public string ToolTip { get => toolTip; set { toolTip = value; var dc = View?.SurfaceColumn(this); if (dc != null) dc.ToolTipText = value ?? ""; } }
        public object Tag { get; set; }
        internal ColumnView Owner;
        public GridView View => Owner as GridView;
        public int AbsoluteIndex => Owner?.Columns.IndexOf(this) ?? -1;
        public int ColumnHandle => AbsoluteIndex;
        internal bool PlaceSet;
        public bool Visible
        {
            get => visible;
            set { PlaceSet = true; if (visible == value) return; visible = value; if (!value && Owner != null) foreach (var c in Owner.Columns) if (c.visibleIndex > visibleIndex) c.visibleIndex--; visibleIndex = value ? (Owner?.Columns.Count(c => c.Visible && c != this) ?? 0) : -1; Owner?.OnColumnsChanged(); }
        }
        public int VisibleIndex
        {
            get => visibleIndex;
            // Other columns keep their indexes in this stub, so two columns can end up with the
            // same VisibleIndex; DevExpress shifts the other shown columns so their indexes stay
            // consecutive.
            set { PlaceSet = true; visibleIndex = value; visible = value >= 0; Owner?.OnColumnsChanged(); }
        }
        public int Width { get => width; set { width = value; Owner?.OnColumnsChanged(); } }
        public int MinWidth { get; set; } = 20;
        public RepositoryItem ColumnEdit { get; set; }
        public ShowButtonModeEnum ShowButtonMode { get; set; }
        public ColumnSortMode SortMode { get; set; }
        public ColumnSortOrder SortOrder { get => sortOrder; set { sortOrder = value; Owner?.OnSortChanged(); } }
        /// <summary>
        /// Stored only: setting SortIndex neither sorts nor calls OnSortChanged here, while in
        /// DevExpress it adds the column to the view's sorting at that position or, with -1,
        /// removes it.
        /// </summary>
        public int SortIndex { get; set; } = -1;
        public string UnboundExpression { get; set; } = "";
        public UnboundColumnType UnboundType { get; set; }
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public void BestFit() => Owner?.BestFitColumn(this);
        internal void WidthNoLayout(int value) => width = value;
        internal void SortOrderNoLayout(ColumnSortOrder value) => sortOrder = value;
        public override string ToString() => Caption;

        internal void CopyTo(GridColumn c)
        {
            c.Name = Name; c.FieldName = FieldName; c.caption = caption; c.ToolTip = ToolTip; c.Tag = Tag; c.visible = visible; c.visibleIndex = visibleIndex; c.width = width;
            c.MinWidth = MinWidth; c.ColumnEdit = ColumnEdit; c.ShowButtonMode = ShowButtonMode; c.SortMode = SortMode; c.sortOrder = sortOrder; c.SortIndex = SortIndex;
            c.UnboundExpression = UnboundExpression; c.UnboundType = UnboundType; c.DisplayFormat.FormatType = DisplayFormat.FormatType; c.DisplayFormat.FormatString = DisplayFormat.FormatString;
            c.OptionsColumn.AllowEdit = OptionsColumn.AllowEdit; c.OptionsColumn.ReadOnly = OptionsColumn.ReadOnly; c.OptionsColumn.AllowFocus = OptionsColumn.AllowFocus;
            c.OptionsColumn.AllowSort = OptionsColumn.AllowSort; c.OptionsColumn.ShowCaption = OptionsColumn.ShowCaption;
            c.AppearanceCell.Assign(AppearanceCell); c.AppearanceHeader.Assign(AppearanceHeader);
            c.AppearanceCell.TextOptions.HAlignment = AppearanceCell.TextOptions.HAlignment; c.AppearanceHeader.TextOptions.HAlignment = AppearanceHeader.TextOptions.HAlignment;
        }
    }

    public class GridColumnCollection : List<GridColumn>
    {
        readonly ColumnView view;
        internal GridColumnCollection(ColumnView view) { this.view = view; }
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => string.Equals(c.FieldName, fieldName, StringComparison.OrdinalIgnoreCase));
        public new void Add(GridColumn column) { column.Owner = view; base.Add(column); view?.OnColumnsChanged(); }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) { c.Owner = view; base.Add(c); } view?.OnColumnsChanged(); }
        public GridColumn AddField(string fieldName) { var c = view.CreateColumn(); c.FieldName = fieldName; c.Name = "col" + fieldName; Add(c); return c; }
        internal GridColumn AddVisible(string fieldName) { var c = AddField(fieldName); c.Visible = true; return c; }
        public new void Clear() { base.Clear(); view?.OnColumnsChanged(); }
        internal void AddNoLayout(GridColumn column) => base.Add(column);
    }

    public class GridColumnSortInfo
    {
        public GridColumnSortInfo(GridColumn column, ColumnSortOrder sortOrder) { Column = column; SortOrder = sortOrder; }
        public GridColumn Column { get; }
        public ColumnSortOrder SortOrder { get; }
    }

    /// <summary>The sort columns of a view, in order; setting them sorts the view.</summary>
    public class GridColumnSortInfoCollection : List<GridColumnSortInfo>
    {
        readonly ColumnView view;
        internal GridColumnSortInfoCollection(ColumnView view) { this.view = view; }
        public new void Add(GridColumnSortInfo info) { base.Add(info); Apply(); }
        public void AddRange(GridColumnSortInfo[] infos) { base.AddRange(infos); Apply(); }
        public new void Clear() { base.Clear(); Apply(); }
        void Apply() { foreach (var i in this) i.Column.SortOrder = i.SortOrder; view.OnSortChanged(); }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class OptionsBand { public bool AllowMove { get; set; } = true; }

    public class BandedGridColumn : Columns.GridColumn
    {
        public GridBand OwnerBand { get; internal set; }
    }
    public class BandedGridColumnCollection : List<BandedGridColumn>
    {
        readonly GridBand band;
        internal BandedGridColumnCollection(GridBand band) { this.band = band; }
        public new void Add(BandedGridColumn column) { column.OwnerBand = band; base.Add(column); }
    }

    /// <summary>A caption over a group of columns.</summary>
    public class GridBand : Component
    {
        public GridBand() { Columns = new BandedGridColumnCollection(this); }
        public string Name { get; set; } = "";
        public string Caption { get; set; } = "";
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public int VisibleIndex { get; set; }
        public BandedGridColumnCollection Columns { get; }
        public OptionsBand OptionsBand { get; } = new OptionsBand();
    }
    public class GridBandCollection : List<GridBand>
    {
        public void AddRange(GridBand[] bands) => base.AddRange(bands);
    }
}
