// Stand-in for DevExpress.XtraPrinting.Preview (the preview toolbar) written for this project from its callers: bar items that carry a
// printing command; the bar manager runs the command of a clicked item on its PrintControl and keeps items enabled, visible and labelled.
using System;
using System.Globalization;
using System.Linq;
using DevExpress.XtraBars;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraPrinting.Control;

namespace DevExpress.XtraPrinting.Preview
{
    internal interface ICommandItem { PrintingSystemCommand Command { get; } }

    public class PreviewBar : Bar { }
    internal static class CommandText
    {
        /// <summary>The caption an item shows for its command when none is given: "ShowNextPage" gives "Show Next Page".</summary>
        internal static void Apply(BarItem item, PrintingSystemCommand command)
        {
            if (string.IsNullOrEmpty(item.Caption)) item.Caption = System.Text.RegularExpressions.Regex.Replace(command.ToString(), "(?<=[a-z])(?=[A-Z])", " ");
        }
    }
    public class PrintPreviewBarItem : BarButtonItem, ICommandItem
    {
        PrintingSystemCommand command;
        public PrintingSystemCommand Command { get => command; set { command = value; CommandText.Apply(this, value); } }
    }
    public class PrintPreviewBarCheckItem : BarCheckItem, ICommandItem
    {
        PrintingSystemCommand command;
        public PrintingSystemCommand Command { get => command; set { command = value; CommandText.Apply(this, value); } }
    }
    public class PrintPreviewSubItem : BarSubItem, ICommandItem
    {
        PrintingSystemCommand command;
        public PrintingSystemCommand Command { get => command; set { command = value; CommandText.Apply(this, value); } }
    }
    /// <summary>Status text: Type "PageOfPages" or "ZoomFactor".</summary>
    public class PrintPreviewStaticItem : BarStaticItem { public string Type { get; set; } }
    public class ZoomBarEditItem : BarEditItem { }
    public class ProgressBarEditItem : BarEditItem { }
    public class ZoomTrackBarEditItem : BarEditItem { public int[] Range { get; set; } = { 10, 500 }; }

    public class PrintPreviewRepositoryItemComboBox : RepositoryItemComboBox
    {
        public PrintPreviewRepositoryItemComboBox() { Items.AddRange(new object[] { "500%", "200%", "150%", "100%", "75%", "50%", "25%", "10%" }); }
    }

    public class PrintBarManager : BarManager
    {
        static readonly PrintingSystemCommand[] Working =
        {
            PrintingSystemCommand.Print, PrintingSystemCommand.PrintDirect, PrintingSystemCommand.PageSetup, PrintingSystemCommand.ExportPdf, PrintingSystemCommand.ExportGraphic,
            PrintingSystemCommand.ExportTxt, PrintingSystemCommand.ExportCsv, PrintingSystemCommand.ExportFile, PrintingSystemCommand.ZoomIn, PrintingSystemCommand.ZoomOut,
            PrintingSystemCommand.ShowFirstPage, PrintingSystemCommand.ShowPrevPage, PrintingSystemCommand.ShowNextPage, PrintingSystemCommand.ShowLastPage,
            PrintingSystemCommand.ClosePreview, PrintingSystemCommand.File, PrintingSystemCommand.View
        };
        PrintControl control;
        bool updating;

        public PrintBarManager()
        {
            ItemClick += (s, e) =>
            {
                if (e.Item is ICommandItem c && !(e.Item is BarSubItem) && control?.PrintingSystem != null) control.PrintingSystem.ExecCommand(c.Command);
            };
        }
        public PreviewBar PreviewBar { get; set; }
        public PrintControl PrintControl
        {
            get => control;
            set
            {
                if (control != null) control.StateChanged -= OnStateChanged;
                control = value;
                if (control != null) control.StateChanged += OnStateChanged;
                UpdateItems();
            }
        }
        void OnStateChanged(object sender, EventArgs e) => UpdateItems();

        /// <summary>Enables the items whose command works on the shown document, hides those the printing system hides, shows page and zoom.</summary>
        void UpdateItems()
        {
            if (updating) return;
            updating = true;
            try
            {
                var ps = control?.PrintingSystem;
                bool doc = ps != null && control.PageCount > 0;
                foreach (var item in Items.ToList())
                {
                    if (item is ICommandItem c)
                    {
                        item.Enabled = doc && Working.Contains(c.Command);
                        item.Visibility = ps != null && ps.GetCommandVisibility(c.Command) == CommandVisibility.None ? BarItemVisibility.Never : BarItemVisibility.Always;
                    }
                    else if (item is PrintPreviewStaticItem s)
                        s.Caption = s.Type == "PageOfPages" ? (doc ? string.Format("Page {0} of {1}", control.SelectedPageIndex + 1, control.PageCount) : "Nothing")
                            : s.Type == "ZoomFactor" ? string.Format(CultureInfo.CurrentCulture, "{0:0}%", (control?.Zoom ?? 1) * 100) : s.Caption;
                    else if (item is ZoomBarEditItem z) { HookZoom(z); z.Enabled = doc; z.EditValue = string.Format(CultureInfo.InvariantCulture, "{0:0}%", (control?.Zoom ?? 1) * 100); }
                    else if (item is ZoomTrackBarEditItem t) { HookZoom(t); t.Enabled = doc; t.EditValue = (int)Math.Round((control?.Zoom ?? 1) * 100); }
                }
            }
            finally { updating = false; }
        }

        readonly System.Collections.Generic.HashSet<BarEditItem> hooked = new System.Collections.Generic.HashSet<BarEditItem>();
        /// <summary>Typing or sliding a zoom value sets the PrintControl's zoom.</summary>
        void HookZoom(BarEditItem item)
        {
            if (!hooked.Add(item)) return;
            item.EditValueChanged += (s, e) =>
            {
                if (updating || control == null) return;
                var text = Convert.ToString(item.EditValue, CultureInfo.InvariantCulture).TrimEnd('%', ' ');
                if (float.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out var percent) && percent > 0) control.Zoom = percent / 100f;
            };
        }
    }
}
