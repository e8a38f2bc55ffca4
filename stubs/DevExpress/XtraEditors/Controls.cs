// Stand-in for DevExpress.XtraEditors.Controls / Mask (enums, event args, item classes) written for this project from its callers.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.Stub;

namespace DevExpress.Stub
{
    /// <summary>A List with the AddRange/change notification the designers and editors use.</summary>
    public class ItemCollection<T> : System.Collections.ObjectModel.Collection<T>
    {
        /// <summary>
        /// Collections, enums, event arguments and mask settings here mostly hold the values
        /// callers set. ItemCollection sends every insert, remove, replace and clear through
        /// OnChanged. The button and combo-box collections turn that into a Changed event, and the
        /// button collection also renumbers each button's Index first.
        /// </summary>
        public void AddRange(T[] items) { foreach (var i in items) Add(i); }
        public void AddRange(IEnumerable items) { foreach (T i in items) Add(i); }
        protected virtual void OnChanged() { }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); OnChanged(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); OnChanged(); }
        protected override void SetItem(int index, T item) { base.SetItem(index, item); OnChanged(); }
        protected override void ClearItems() { base.ClearItems(); OnChanged(); }
        /// <summary>
        /// BeginUpdate and EndUpdate do nothing in this stub, so each Add between them still raises
        /// OnChanged at once, unlike DevExpress, which holds change notifications until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }

}

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }
    public enum SplitFixedPanel { None, Panel1, Panel2 }
    public enum SplitPanelVisibility { Both, Panel1, Panel2 }
    public enum HotTrackSelectMode { SelectItemOnHotTrack, SelectItemOnClick, SelectItemOnHotTrackEx }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum ButtonPredefines { Ellipsis, Delete, OK, Plus, Minus, Redo, Undo, Down, Up, Left, Right, SpinUp, SpinDown, SpinLeft, SpinRight, Combo, Close, Glyph, Clear, DropDown, Search, Separator }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum EditValueChangedFiringMode { Default, Buffered }
    public enum ProgressViewStyle { Broken, Solid }
    public enum ShowDropDown { Never, SingleClick, DoubleClick }
    public enum BestFitMode { None, BestFit, BestFitResizePopup }
    public enum PopupCloseMode { Normal, Cancel, Immediate, CloseUpKey, ButtonClick }

    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        /// <summary>
        /// imageLocation, appearance, superTip and enableImageTransparency are ignored in this
        /// stub, while the DevExpress constructor stores them on the button.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, ImageLocation imageLocation,
            Image image, KeyShortcut shortcut, AppearanceObject appearance, string toolTip, object tag, SuperToolTip superTip, bool enableImageTransparency)
        {
            Kind = kind; Caption = caption; Width = width; Enabled = enabled; Visible = visible; IsLeft = isLeft; Image = image; Shortcut = shortcut; ToolTip = toolTip; Tag = tag;
        }
        public ButtonPredefines Kind { get; set; } = ButtonPredefines.Ellipsis;
        public string Caption { get; set; } = "";
        public int Width { get; set; } = -1;
        public bool Enabled { get; set; } = true;
        public bool Visible { get; set; } = true;
        public bool IsLeft { get; set; }
        public Image Image { get; set; }
        public KeyShortcut Shortcut { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public int Index { get; internal set; }
        /// <summary>Text shown on the button.</summary>
        public string Text => Kind == ButtonPredefines.Glyph ? Caption : Kind switch
        {
            ButtonPredefines.Ellipsis => "...", ButtonPredefines.Plus => "+", ButtonPredefines.Minus => "-", ButtonPredefines.Delete => "X", ButtonPredefines.Close => "X",
            ButtonPredefines.OK => "OK", ButtonPredefines.Search => "?", ButtonPredefines.Clear => "X", _ => "\u25BC"
        };
    }

    public class EditorButtonCollection : ItemCollection<EditorButton>
    {
        public event EventHandler Changed;
        protected override void OnChanged() { for (int i = 0; i < Count; i++) this[i].Index = i; Changed?.Invoke(this, EventArgs.Empty); }
    }

    public class ComboBoxItemCollection : ItemCollection<object>
    {
        public event EventHandler Changed;
        protected override void OnChanged() => Changed?.Invoke(this, EventArgs.Empty);
    }

    public class RadioGroupItem
    {
        public RadioGroupItem() { }
        public RadioGroupItem(object value, string description) { Value = value; Description = description; }
        public object Value { get; set; }
        public string Description { get; set; }
        public bool Enabled { get; set; } = true;
        public override string ToString() => Description;
    }

    public class RadioGroupItemCollection : ComboBoxItemCollection
    {
        public new RadioGroupItem this[int index] => (RadioGroupItem)base[index];
        public int GetItemIndexByValue(object value)
        {
            for (int i = 0; i < Count; i++) if (Equals(this[i].Value, value)) return i;
            return -1;
        }
    }

    public class ImageComboBoxItem
    {
        public ImageComboBoxItem() { }
        public ImageComboBoxItem(string description, object value, int imageIndex) { Description = description; Value = value; ImageIndex = imageIndex; }
        public string Description { get; set; }
        public object Value { get; set; }
        public int ImageIndex { get; set; } = -1;
        public override string ToString() => Description;
    }

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; }
        public CheckState State { get; }
    }
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);

    public class CloseUpEventArgs : EventArgs
    {
        public CloseUpEventArgs(object value, bool acceptValue, PopupCloseMode mode) { Value = value; AcceptValue = acceptValue; CloseMode = mode; }
        public object Value { get; set; }
        public bool AcceptValue { get; set; }
        public PopupCloseMode CloseMode { get; }
    }
    public delegate void CloseUpEventHandler(object sender, CloseUpEventArgs e);

    public class ClosedEventArgs : EventArgs
    {
        public ClosedEventArgs(PopupCloseMode mode) { CloseMode = mode; }
        public PopupCloseMode CloseMode { get; }
    }
    public delegate void ClosedEventHandler(object sender, ClosedEventArgs e);

    public class OpenLinkEventArgs : EventArgs
    {
        public OpenLinkEventArgs(object editValue) { EditValue = editValue; }
        public object EditValue { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void OpenLinkEventHandler(object sender, OpenLinkEventArgs e);

    public class QueryResultValueEventArgs : EventArgs
    {
        public object Value { get; set; }
    }
    public delegate void QueryResultValueEventHandler(object sender, QueryResultValueEventArgs e);
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom }
    public enum AutoCompleteType { Default, None, Strong, Optimistic }

    /// <summary>The input mask of a text editor: which texts the editor accepts.</summary>
    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; } = "";
        public bool ShowPlaceHolders { get; set; } = true;
        public bool IgnoreMaskBlank { get; set; } = true;
        public bool UseMaskAsDisplayFormat { get; set; }
        public AutoCompleteType AutoComplete { get; set; }
        public bool BeepOnError { get; set; }
        public char PlaceHolder { get; set; } = '_';
        public bool SaveLiteral { get; set; } = true;
        public CultureInfo Culture { get; set; } = CultureInfo.CurrentCulture;

        /// <summary>The mask as a .NET pattern: "\R." is the culture's decimal separator, and a quantified "?" ("x?+") is "x*".</summary>
        string NetPattern => EditMask.Replace(@"\R.", System.Text.RegularExpressions.Regex.Escape(Culture.NumberFormat.NumberDecimalSeparator)).Replace("?+", "*");

        /// <summary>True when the (whole) text fits the mask; an empty text passes when IgnoreMaskBlank.</summary>
        public bool IsValid(string text)
        {
            if (string.IsNullOrEmpty(text)) return IgnoreMaskBlank || MaskType == MaskType.None;
            switch (MaskType)
            {
                case MaskType.Numeric: return decimal.TryParse(text, NumberStyles.Number, Culture, out _);
                case MaskType.RegEx:
                case MaskType.Regular: return string.IsNullOrEmpty(EditMask) || System.Text.RegularExpressions.Regex.IsMatch(text, "^(?:" + NetPattern + ")$");
                case MaskType.DateTime:
                case MaskType.DateTimeAdvancingCaret: return DateTime.TryParse(text, Culture, DateTimeStyles.None, out _);
                default: return true;
            }
        }

        /// <summary>Digits after the decimal point a numeric mask like "n2", "f3" or "0.00" shows, or -1 when it doesn't say.</summary>
        public static int DecimalPlaces(string format)
        {
            if (string.IsNullOrEmpty(format)) return -1;
            int dot = format.IndexOf('.');
            if (dot >= 0) { int n = 0; while (dot + 1 + n < format.Length && (format[dot + 1 + n] == '0' || format[dot + 1 + n] == '#')) n++; return n; }
            char c = char.ToUpperInvariant(format[0]);
            if ("NFCPE".IndexOf(c) >= 0) return format.Length > 1 && int.TryParse(format.Substring(1), out int n) ? n : 2;
            if (c == 'D') return 0;
            return -1;
        }
    }
}
