// Stand-in for DevExpress.XtraGrid.GridControl written for this project from its callers: hosts its main view (a DataGridView inside),
// hands the data source to it, keeps the registered views and the level tree, exports and prints the rows.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid
{
    /// <summary>
    /// Holds the grid's main view and hands it the data source again when the source is set, when
    /// EndInit or RefreshDataSource is called, and when a bound BindingSource resets its list.
    /// Views enter AllViews through Register, which also sets their GridControl and raises
    /// ViewRegistered once per view. Detail lookup by point, mouse forwarding, text export and
    /// printing all work on the main view and AllViews.
    /// </summary>
    public class ViewRepositoryCollection : List<BaseView>
    {
        readonly GridControl owner;
        internal ViewRepositoryCollection(GridControl owner) { this.owner = owner; }
        /// <summary>
        /// Views passed here are registered with the grid but not added to this list, unlike
        /// DevExpress, whose ViewCollection holds the views added to it.
        /// </summary>
        public void AddRange(BaseView[] views) { foreach (var v in views) owner.Register(v); }
    }

    public class GridControl : Control, ISupportInitialize, IPrintable
    {
        public const int InvalidRowHandle = int.MinValue, NewItemRowHandle = int.MinValue + 1, AutoFilterRowHandle = int.MinValue + 2;
        BaseView mainView, focusedView;
        object dataSource;
        internal readonly List<BaseView> AllViews = new List<BaseView>();

        public GridControl()
        {
            ViewCollection = new ViewRepositoryCollection(this);
            LookAndFeel = new DevExpress.LookAndFeel.UserLookAndFeel(this);
            Size = new Size(400, 200);
        }

        public ViewRepositoryCollection ViewCollection { get; }
        /// <summary>Every view: the registered ones and the detail views made for expanded rows.</summary>
        public ViewRepositoryCollection Views { get { var v = new ViewRepositoryCollection(this); v.AddRange(AllViews); return v; } }
        public GridLevelTree LevelTree { get; } = new GridLevelTree();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public object MenuManager { get; set; }
        DevExpress.Utils.ToolTipController toolTips;
        public DevExpress.Utils.ToolTipController ToolTipController { get => toolTips; set { toolTips = value; value?.Watch(this); } }
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; }
        public string DataMember { get; set; } = "";
        public event ViewOperationEventHandler ViewRegistered;

        internal void Register(BaseView view)
        {
            if (AllViews.Contains(view)) return;
            AllViews.Add(view);
            view.GridControl = this;
            ViewRegistered?.Invoke(this, new ViewOperationEventArgs(view));
        }
        internal void Unregister(BaseView view) => AllViews.Remove(view);

        public BaseView MainView
        {
            get => mainView;
            set
            {
                if (mainView == value) return;
                if (mainView != null) Controls.Remove(mainView.Surface);
                mainView = value;
                if (mainView == null) return;
                Register(mainView);
                mainView.Surface.Dock = DockStyle.Fill;
                mainView.Surface.ContextMenuStrip = ContextMenuStrip;
                Controls.Add(mainView.Surface);
                mainView.SetDataSource(dataSource, DataMember);
            }
        }

        /// <summary>The view that last had the focus (a detail view when the user works in one), else the main view.</summary>
        public BaseView FocusedView { get => focusedView != null && AllViews.Contains(focusedView) ? focusedView : mainView; internal set => focusedView = value; }

        public object DataSource
        {
            get => dataSource;
            set
            {
                if (dataSource is BindingSource oldSource) oldSource.ListChanged -= BindingSourceListChanged;
                dataSource = value;
                // A binding source that resolves its list later (after its EndInit, or when its
                // data source or member changes) resets its list; the grid then rebinds.
                if (value is BindingSource source) source.ListChanged += BindingSourceListChanged;
                mainView?.SetDataSource(value, DataMember);
            }
        }

        private void BindingSourceListChanged(object sender, System.ComponentModel.ListChangedEventArgs e)
        {
            if (e.ListChangedType == System.ComponentModel.ListChangedType.Reset || e.ListChangedType == System.ComponentModel.ListChangedType.PropertyDescriptorChanged) RefreshDataSource();
        }

        public void RefreshDataSource() => mainView?.SetDataSource(dataSource, DataMember);
        public void BeginUpdate() => mainView?.BeginUpdate();
        public void EndUpdate() => mainView?.EndUpdate();
        public void BeginInit() { }
        public void EndInit() => mainView?.SetDataSource(dataSource, DataMember);

        /// <summary>The view under a point of this control (a detail view when the point is on one).</summary>
        public BaseView GetViewAt(Point pt)
        {
            Control c = this; var screen = PointToScreen(pt);
            for (Control next; (next = c.GetChildAtPoint(c.PointToClient(screen))) != null;) c = next;
            for (; c != null && c != this; c = c.Parent) { var v = AllViews.FirstOrDefault(x => x.Surface == c); if (v != null) return v; }
            return mainView;
        }

        protected override void OnContextMenuStripChanged(EventArgs e) { base.OnContextMenuStripChanged(e); if (mainView != null) mainView.Surface.ContextMenuStrip = ContextMenuStrip; }
        internal void RaiseMouse(MouseEventArgs e, int kind)
        {
            if (kind == 0) OnMouseDown(e); else if (kind == 1) OnMouseUp(e); else if (kind == 2) OnMouseClick(e); else OnMouseMove(e);
        }

        /// <summary>Writes the main view's visible columns and rows to a file (tab, comma or Excel-readable tab text).</summary>
        public void ExportToCsv(string path) => Export(path, ",");
        public void ExportToText(string path) => Export(path, "\t");
        /// <summary>
        /// Writes the same tab-separated text as ExportToText, not an Excel workbook as the
        /// DevExpress method does.
        /// </summary>
        public void ExportToXls(string path) => Export(path, "\t");
        void Export(string path, string sep)
        {
            var view = mainView as GridView;
            if (view == null) return;
            Func<string, string> q = s => sep == "," ? "\"" + (s ?? "").Replace("\"", "\"\"") + "\"" : (s ?? "").Replace("\t", " ");
            var cols = view.VisibleColumnsOrdered;
            var lines = new List<string> { string.Join(sep, cols.Select(c => q(c.Caption))) };
            for (int r = 0; r < view.RowCount; r++) lines.Add(string.Join(sep, cols.Select(c => q(view.GetRowCellDisplayText(r, c)))));
            File.WriteAllLines(path, lines);
        }

        #region IPrintable: the main view's rows are the Detail area
        void IPrintable.CreateArea(string areaName, IBrickGraphics graph) { if (areaName == "Detail" && graph is BrickGraphics g) (mainView as GridView)?.CreateBricks(g, 0, g.Bottom); }
        void IPrintable.Initialize(IPrintingSystem ps, ILink link) { }
        void IPrintable.Finalize(IPrintingSystem ps, ILink link) { }
        void IPrintable.AcceptChanges() { }
        void IPrintable.RejectChanges() { }
        void IPrintable.ShowHelp() { }
        bool IPrintable.SupportsHelp() => false;
        bool IPrintable.HasPropertyEditor() => false;
        UserControl IPrintable.PropertyEditorControl => null;
        bool IPrintable.CreatesIntersectedBricks => false;
        #endregion

        protected override void Dispose(bool disposing)
        {
            if (disposing) foreach (var v in AllViews.ToArray()) v.Dispose();
            base.Dispose(disposing);
        }
    }
}
