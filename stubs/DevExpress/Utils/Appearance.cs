// Stand-in for DevExpress.Utils (appearance, enums, tooltips) written for this project from its callers.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace DevExpress.Utils
{
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum VertAlignment { Default, Top, Center, Bottom }
    public enum WordWrap { Default, Wrap, NoWrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None, Numeric, DateTime, Custom }
    public enum EditorShowMode { Default, MouseDown, MouseUp, Click, MouseDownFocused }
    public enum ToolTipAnchor { Default, Object, Cursor }

    public class AppearanceOptions
    {
        public bool UseBackColor { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseFont { get; set; }
        public bool UseTextOptions { get; set; }
        public bool UseImage { get; set; }
        public bool UseBorderColor { get; set; }
    }

    public class TextOptions
    {
        public HorzAlignment HAlignment { get; set; }
        public VertAlignment VAlignment { get; set; }
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
    }

    /// <summary>Colours, font and text layout of a painted element; kept as values, the owner reads them where it paints.</summary>
    public partial class AppearanceObject : IDisposable
    {
        Font font;
        public AppearanceObject() { }
        public Color BackColor { get; set; }
        public Color BackColor2 { get; set; }
        public Color ForeColor { get; set; }
        public Color BorderColor { get; set; }
        public Font Font { get => font ?? Control.DefaultFont; set => font = value; }
        public Image Image { get; set; }
        public LinearGradientMode GradientMode { get; set; }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        public Font GetFont() => Font;
        /// <summary>Draws <paramref name="text"/> in <paramref name="bounds"/> with this font, fore colour and text alignment.</summary>
        public void DrawString(Drawing.GraphicsCache cache, string text, Rectangle bounds)
        {
            // This always centres the text vertically and ends cut text with an ellipsis, ignoring
            // TextOptions.VAlignment and Trimming, which DevExpress's DrawString follows.
            var flags = TextFormatFlags.VerticalCenter | TextFormatFlags.EndEllipsis | (TextOptions.WordWrap == WordWrap.Wrap ? TextFormatFlags.WordBreak : TextFormatFlags.SingleLine)
                | (TextOptions.HAlignment == HorzAlignment.Far ? TextFormatFlags.Right : TextOptions.HAlignment == HorzAlignment.Center ? TextFormatFlags.HorizontalCenter : TextFormatFlags.Left);
            TextRenderer.DrawText(cache.Graphics, text, Font, bounds, ForeColor.IsEmpty ? SystemColors.ControlText : ForeColor, flags);
        }
        public void Assign(AppearanceObject source)
        {
            // Only the colours, font and image are copied here; BorderColor, GradientMode, Options
            // and TextOptions keep their old values, unlike DevExpress's Assign, which copies all
            // appearance settings.
            BackColor = source.BackColor; BackColor2 = source.BackColor2; ForeColor = source.ForeColor; font = source.font; Image = source.Image;
        }
        public void Dispose() { }
    }

    public class SerializableAppearanceObject : AppearanceObject { }

    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";
        public string GetDisplayText(object value)
        {
            if (value == null || value == DBNull.Value) return "";
            if (string.IsNullOrEmpty(FormatString) || FormatType == FormatType.None) return Convert.ToString(value);
            try { return FormatString.Contains("{") ? string.Format(FormatString, value) : (value is IFormattable f ? f.ToString(FormatString, null) : value.ToString()); }
            catch (FormatException) { return Convert.ToString(value); }
        }
    }

    public class KeyShortcut
    {
        public KeyShortcut(Keys key) { Key = key; }
        public Keys Key { get; }
    }

    public class ToolTipItem { public string Text { get; set; } }
    public class ToolTipTitleItem : ToolTipItem { }

    public class SuperToolTip
    {
        public List<ToolTipItem> Items { get; } = new List<ToolTipItem>();
        public bool FixedTooltipWidth { get; set; }
        public int MaxWidth { get; set; }
        public Padding Padding { get; set; }
        public override string ToString() => string.Join(Environment.NewLine, Items.ConvertAll(i => i.Text));
    }

    public class ToolTipControlInfo
    {
        public ToolTipControlInfo(object obj, string text) { Object = obj; Text = text; }
        public object Object { get; }
        public string Text { get; set; }
    }

    public class ToolTipControllerGetActiveObjectInfoEventArgs : EventArgs
    {
        public ToolTipControllerGetActiveObjectInfoEventArgs(Control control, Point pos) { SelectedControl = control; ControlMousePosition = pos; }
        public Control SelectedControl { get; }
        public Point ControlMousePosition { get; }
        public ToolTipControlInfo Info { get; set; }
    }
    public delegate void ToolTipControllerGetActiveObjectInfoEventHandler(object sender, ToolTipControllerGetActiveObjectInfoEventArgs e);

    /// <summary>Shows tooltips through a WinForms ToolTip; asks GetActiveObjectInfo for the text under the mouse of the controls it serves.</summary>
    public class ToolTipController : Component
    {
        readonly ToolTip tip = new ToolTip();
        readonly HashSet<Control> watched = new HashSet<Control>();
        Control lastTarget;
        public ToolTipController() { }
        public ToolTipController(IContainer container) { container?.Add(this); }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public bool AllowHtmlText { get; set; }
        public event ToolTipControllerGetActiveObjectInfoEventHandler GetActiveObjectInfo;

        public void SetToolTip(Control control, string text) => tip.SetToolTip(control, text);
        /// <summary>
        /// This does nothing: the value is dropped and the WinForms ToolTip always shows plain
        /// text, whereas DevExpress keeps the setting for each control.
        /// </summary>
        public void SetAllowHtmlText(Control control, DefaultBoolean value) { }

        /// <summary>Lets the controller ask GetActiveObjectInfo while the mouse moves over the control.</summary>
        public void Watch(Control control)
        {
            if (control == null || !watched.Add(control)) return;
            control.MouseMove += (s, e) =>
            {
                if (GetActiveObjectInfo == null) return;
                var args = new ToolTipControllerGetActiveObjectInfoEventArgs(control, e.Location);
                GetActiveObjectInfo(this, args);
                string text = args.Info?.Text;
                // The tip goes on the control actually under the mouse (a child may cover the watched control).
                Control target = control; var p = e.Location;
                for (var child = target.GetChildAtPoint(p); child != null; child = target.GetChildAtPoint(p)) { p = child.PointToClient(target.PointToScreen(p)); target = child; }
                if (lastTarget != null && lastTarget != target) tip.SetToolTip(lastTarget, null);
                lastTarget = target;
                if (text != tip.GetToolTip(target)) tip.SetToolTip(target, text);
            };
        }
        protected override void Dispose(bool disposing) { if (disposing) tip.Dispose(); base.Dispose(disposing); }
    }

    public class DefaultToolTipController : Component
    {
        public DefaultToolTipController() { }
        public DefaultToolTipController(IContainer container) { container?.Add(this); }
        public ToolTipController DefaultController { get; } = new ToolTipController();
        /// <summary>
        /// This is ignored, as on ToolTipController.
        /// </summary>
        public void SetAllowHtmlText(Control control, DefaultBoolean value) { }
        public void SetToolTip(Control control, string text) => DefaultController.SetToolTip(control, text);
    }

    public class ImageCollectionStreamer { }

    public static class ImageHelper
    {
        /// <summary>Image number <paramref name="index"/> of an ImageList, or null.</summary>
        public static Image Get(object images, int index)
        {
            var list = images as ImageList;
            return list != null && index >= 0 && index < list.Images.Count ? list.Images[index] : null;
        }
    }
}

namespace DevExpress.Utils.Win
{
    public enum PopupToolWindowAnchor { Manual, Top, Left, Right, Bottom, Center, TopRight }
}
