// Stand-in for the DevExpress.XtraEditors value editors (BaseEdit, TextEdit and its kin), written for this project from its callers on plain WinForms controls.
using System;
using System.ComponentModel;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors
{
    /// <summary>An editor control: a value (EditValue) shown and edited by an inner WinForms control, with settings in Properties.</summary>
    public class BaseEdit : Control, ISupportInitialize
    {
        static readonly ErrorProvider errors = new ErrorProvider { BlinkStyle = ErrorBlinkStyle.NeverBlink };
        static readonly ToolTip tips = new ToolTip();
        RepositoryItem properties;
        object editValue;
        string errorText = "", toolTip = "";
        protected Control inner;
        protected bool updating;

        public BaseEdit()
        {
            SetProperties(CreateRepositoryItem());
            inner = CreateInner();
            if (inner != null) { inner.Dock = DockStyle.Fill; Controls.Add(inner); Hook(inner); }
            Size = new Size(100, 20);
        }

        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();
        protected virtual Control CreateInner() => null;

        /// <summary>Makes the editor work with the given (shared, e.g. a grid column's) settings.</summary>
        public void SetProperties(RepositoryItem item)
        {
            if (properties != null) properties.PropertiesChanged -= PropertiesChanged;
            properties = item;
            if (item.OwnerEdit == null) item.OwnerEdit = this;
            item.PropertiesChanged += PropertiesChanged;
            if (inner != null) ApplyProperties();
        }
        void PropertiesChanged(object sender, EventArgs e) => ApplyProperties();
        /// <summary>Brings the inner control in line with Properties.</summary>
        protected virtual void ApplyProperties() { }

        public RepositoryItem Properties => properties;
        /// <summary>
        /// MenuManager and AutoSizeInLayoutControl are only stored and never read here, whereas
        /// DevExpress editors use the menu manager to supply their context menus and the layout
        /// flag to size the editor inside a layout control.
        /// </summary>
        public object MenuManager { get; set; }
        public bool AutoSizeInLayoutControl { get; set; }
        public bool IsModified { get; set; }
        /// <summary>
        /// SuperTip is only stored: nothing here ever shows it, unlike DevExpress, which displays
        /// the SuperToolTip when the pointer rests on the editor.
        /// </summary>
        public SuperToolTip SuperTip { get; set; }
        public string ToolTip { get => toolTip; set { toolTip = value; tips.SetToolTip(this, value); if (inner != null) tips.SetToolTip(inner, value); } }
        /// <summary>
        /// ErrorText goes to one shared WinForms ErrorProvider, which draws its icon beside the
        /// control, while DevExpress draws the error icon inside the editor itself.
        /// </summary>
        public string ErrorText { get => errorText; set { errorText = value ?? ""; errors.SetError(this, errorText); } }

        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;

        [Bindable(true)]
        public virtual object EditValue { get => editValue; set => SetEditValue(value, false); }

        /// <summary>Sets the value, asking EditValueChanging first; false when a handler cancelled (the display goes back to the old value).</summary>
        protected bool SetEditValue(object value, bool byUser)
        {
            if (Equals(value, editValue)) return true;
            var e = new ChangingEventArgs(editValue, value);
            OnEditValueChanging(e);
            if (e.Cancel) { ShowValue(); return false; }
            editValue = e.NewValue;
            if (byUser) IsModified = true;
            if (!byUser || !Equals(e.NewValue, value)) ShowValue();
            OnEditValueChanged(EventArgs.Empty);
            return true;
        }
        protected virtual void OnEditValueChanging(ChangingEventArgs e) { EditValueChanging?.Invoke(this, e); properties.RaiseEditValueChanging(this, e); }
        protected virtual void OnEditValueChanged(EventArgs e) { EditValueChanged?.Invoke(this, e); properties.RaiseEditValueChanged(this, e); }

        /// <summary>Shows EditValue in the inner control.</summary>
        void ShowValue() { updating = true; try { DisplayValue(editValue); } finally { updating = false; } }
        protected virtual void DisplayValue(object value) { }

        /// <summary>Text of the value as shown.</summary>
        public virtual string GetDisplayText() => properties.GetDisplayText(editValue);

        /// <summary>Passes the inner control's keyboard, mouse and focus events on as this editor's.</summary>
        protected void Hook(Control c)
        {
            c.KeyDown += (s, e) => { OnKeyDown(e); if (!e.Handled) properties.RaiseKeyDown(this, e); };
            c.KeyPress += (s, e) => OnKeyPress(e);
            c.KeyUp += (s, e) => OnKeyUp(e);
            c.Click += (s, e) => OnClick(e);
            c.DoubleClick += (s, e) => OnDoubleClick(e);
            c.MouseDown += (s, e) => OnMouseDown(e);
            c.MouseUp += (s, e) => OnMouseUp(e);
            c.MouseWheel += (s, e) => OnMouseWheel(e);
            c.LostFocus += (s, e) => base.OnLostFocus(e);
            c.GotFocus += (s, e) => base.OnGotFocus(e);
        }
        protected override void OnGotFocus(EventArgs e) { if (inner != null && inner.CanFocus) inner.Focus(); else base.OnGotFocus(e); }
        protected override void OnLostFocus(EventArgs e) { if (inner == null) base.OnLostFocus(e); }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); ApplyProperties(); }
        public new void Select() { if (inner != null) inner.Select(); else base.Select(); }

        public override Color BackColor { get => base.BackColor; set { base.BackColor = value; if (inner != null) inner.BackColor = value; } }
        public override Font Font { get => base.Font; set { base.Font = value; if (inner != null) inner.Font = value; } }

        public void BeginInit() { }
        public void EndInit() => ApplyProperties();
    }

    /// <summary>A one-line text editor (a TextBox) with an optional input mask.</summary>
    public class TextEdit : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        protected override Control CreateInner()
        {
            var tb = new TextBox();
            tb.TextChanged += InnerTextChanged;
            tb.KeyPress += MaskKeyPress;
            return tb;
        }
        protected TextBox TextBox => inner as TextBox;

        /// <summary>Typed text becomes the value when it fits the mask; otherwise the value stays and the text goes back to it on leaving.</summary>
        protected void InnerTextChanged(object sender, EventArgs e)
        {
            if (updating) return;
            string text = inner.Text;
            if (Properties.Mask.MaskType != MaskType.None && !Properties.Mask.IsValid(text)) return;
            SetEditValue(ParseText(text), true);
            OnTextChanged(EventArgs.Empty);
        }
        /// <summary>A blank numeric box has no value (Nothing), as the callers expect.</summary>
        protected virtual object ParseText(string text) => text == "" && Properties.Mask.MaskType == MaskType.Numeric ? null : text;

        void MaskKeyPress(object sender, KeyPressEventArgs e)
        {
            var mask = Properties.Mask;
            // Only a Numeric mask filters keystrokes: digits, control keys, the negative sign, and
            // the culture's decimal separator when the mask allows decimals. Other mask types
            // restrict nothing while typing; text that fails IsValid just does not become the
            // value. DevExpress masks, by contrast, restrict input as it is typed.
            if (mask.MaskType != MaskType.Numeric || char.IsControl(e.KeyChar) || char.IsDigit(e.KeyChar)) return;
            string sep = mask.Culture.NumberFormat.NumberDecimalSeparator, neg = mask.Culture.NumberFormat.NegativeSign;
            if (!(sep.IndexOf(e.KeyChar) >= 0 && MaskProperties.DecimalPlaces(mask.EditMask) != 0) && neg.IndexOf(e.KeyChar) < 0) e.Handled = true;
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.KeyCode == Keys.Enter && Properties.ValidateOnEnterKey && !e.Handled)
            {
                var c = new CancelEventArgs();
                OnValidating(c);
                if (!c.Cancel) OnValidated(EventArgs.Empty);
            }
        }
        protected override void OnLeave(EventArgs e) { base.OnLeave(e); if (inner.Text != DisplayText(EditValue)) DisplayValue(EditValue); }

        protected override void DisplayValue(object value) { updating = true; try { inner.Text = DisplayText(value); } finally { updating = false; } }
        protected virtual string DisplayText(object value) => value == null || value == DBNull.Value ? "" :
            Properties.Mask.UseMaskAsDisplayFormat && Properties.Mask.MaskType == MaskType.Numeric && value is IFormattable f ? f.ToString(Properties.Mask.EditMask, Properties.Mask.Culture) :
            Properties.DisplayFormat.FormatType != FormatType.None ? Properties.DisplayFormat.GetDisplayText(value) : Convert.ToString(value);

        public override string Text { get => inner?.Text ?? ""; set { if (inner != null) inner.Text = value ?? ""; } }
        public void SelectAll() => TextBox?.SelectAll();

        protected override void ApplyProperties()
        {
            if (TextBox == null) return;
            var p = Properties;
            TextBox.ReadOnly = p.ReadOnly;
            // A MaxLength of 0 becomes the TextBox default of 32767 characters, while in
            // DevExpress a MaxLength of 0 means no limit on length.
            TextBox.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            TextBox.CharacterCasing = p.CharacterCasing;
            TextBox.BorderStyle = p.BorderStyle == BorderStyles.NoBorder ? BorderStyle.None : BorderStyle.Fixed3D;
        }
    }

    /// <summary>A TextEdit with buttons beside the text; ButtonClick tells which was pressed.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly FlowLayoutPanel buttonPanel = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, WrapContents = false, Margin = Padding.Empty, Padding = Padding.Empty };
        public ButtonEdit() { Controls.Add(buttonPanel); buttonPanel.SendToBack(); ApplyProperties(); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        public override string Text { get => base.Text; set { base.Text = value; if (Properties.TextEditStyle == TextEditStyles.HideTextEditor) ApplyProperties(); } }
        protected override void DisplayValue(object value) { base.DisplayValue(value); if (Properties.TextEditStyle == TextEditStyles.HideTextEditor) ApplyProperties(); }

        /// <summary>Buttons the inner control doesn't already draw itself.</summary>
        protected virtual bool ShowsButton(EditorButton b) => b.Visible;

        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (buttonPanel == null) return;
            var p = Properties;
            if (TextBox != null)
            {
                TextBox.Visible = p.TextEditStyle != TextEditStyles.HideTextEditor;
                TextBox.ReadOnly = p.ReadOnly || p.TextEditStyle == TextEditStyles.DisableTextEditor;
            }
            buttonPanel.Controls.Clear();
            foreach (var b in p.Buttons)
            {
                if (!ShowsButton(b)) continue;
                // With the text box hidden, the button shows the editor's text (a value the callers set), if any. Under
                // Mono a button lower than 22 pixels draws no text: the editor clips a taller one instead.
                var btn = new Button { Text = p.TextEditStyle == TextEditStyles.HideTextEditor && Text != "" ? Text : b.Image == null ? b.Text : "", Image = b.Image, Enabled = b.Enabled && Enabled, Margin = Padding.Empty, Tag = b, Height = Math.Max(Height, 22) };
                btn.Width = b.Width > 0 ? b.Width : (p.TextEditStyle == TextEditStyles.HideTextEditor && p.Buttons.Count == 1 ? Width : Math.Max(20, TextRenderer.MeasureText(btn.Text, Font).Width + 8));
                btn.Click += (s, e) => PerformClick((EditorButton)((Control)s).Tag);
                buttonPanel.Controls.Add(btn);
            }
            buttonPanel.Visible = buttonPanel.Controls.Count > 0;
            buttonPanel.Dock = TextBox != null && !TextBox.Visible ? DockStyle.Fill : DockStyle.Right;
        }

        public void PerformClick(EditorButton button)
        {
            if (button == null || !Enabled) return;
            var e = new ButtonPressedEventArgs(button);
            OnButtonClick(e);
        }
        protected virtual void OnButtonClick(ButtonPressedEventArgs e) { ButtonClick?.Invoke(this, e); Properties.RaiseButtonClick(this, e); }
    }

    /// <summary>A number editor (a NumericUpDown); values are kept within MinValue..MaxValue when MaxValue is the greater.</summary>
    public class SpinEdit : ButtonEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        NumericUpDown Spin => inner as NumericUpDown;
        protected override Control CreateInner()
        {
            var n = new NumericUpDown { Minimum = decimal.MinValue, Maximum = decimal.MaxValue, TextAlign = HorizontalAlignment.Left };
            n.TextChanged += InnerTextChanged;
            n.ValueChanged += InnerTextChanged;
            return n;
        }
        protected override bool ShowsButton(EditorButton b) => false;
        public SpinEdit() { base.EditValue = 0m; ApplyProperties(); }

        public decimal Value { get => EditValue == null || EditValue == DBNull.Value ? 0m : Convert.ToDecimal(EditValue); set => EditValue = value; }
        public override object EditValue
        {
            get => base.EditValue;
            set => base.EditValue = value == null || value == DBNull.Value ? value : Limit(Convert.ToDecimal(value));
        }
        decimal Limit(decimal v)
        {
            var p = Properties;
            if (p.MaxValue > p.MinValue) v = Math.Max(p.MinValue, Math.Min(p.MaxValue, v));
            return p.IsFloatValue ? v : Math.Round(v);
        }
        protected override object ParseText(string text)
        {
            if (!decimal.TryParse(text, System.Globalization.NumberStyles.Number | System.Globalization.NumberStyles.AllowExponent, Properties.Mask.Culture, out decimal v)) return EditValue;
            return Limit(v);
        }
        public override string Text
        {
            get => Spin?.Text ?? "";
            set { if (Spin == null) return; if (decimal.TryParse(value, System.Globalization.NumberStyles.Number | System.Globalization.NumberStyles.AllowExponent, null, out decimal v)) EditValue = v; else Spin.Text = value; }
        }
        protected override void DisplayValue(object value)
        {
            updating = true;
            try
            {
                if (value == null || value == DBNull.Value) Spin.Text = "";
                else { decimal v = Convert.ToDecimal(value); Spin.Value = v; Spin.Text = v.ToString("F" + Spin.DecimalPlaces); }
            }
            finally { updating = false; }
        }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Spin == null) return;
            var p = Properties;
            Spin.ReadOnly = p.ReadOnly;
            Spin.Increment = p.Increment;
            int places = MaskProperties.DecimalPlaces(p.Mask.EditMask);
            if (places < 0) places = MaskProperties.DecimalPlaces(p.DisplayFormat.FormatString);
            Spin.DecimalPlaces = !p.IsFloatValue ? 0 : places >= 0 ? places : Math.Max(DecimalsOf(p.Increment), 2);
            if (EditValue != null) DisplayValue(EditValue);
        }
        static int DecimalsOf(decimal d) => (decimal.GetBits(d)[3] >> 16) & 0xFF;
        protected override void OnMouseWheel(MouseEventArgs e) { if (Properties.AllowMouseWheel) base.OnMouseWheel(e); else if (e is HandledMouseEventArgs h) h.Handled = true; }
    }

    /// <summary>A drop-down list editor (a ComboBox) over Properties.Items; EditValue is the chosen item (or the typed text).</summary>
    public class ComboBoxEdit : ButtonEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        protected ComboBox Combo => inner as ComboBox;
        protected override Control CreateInner()
        {
            var c = new ComboBox { IntegralHeight = false };
            c.TextChanged += InnerTextChanged;
            c.SelectedIndexChanged += (s, e) => { if (updating) return; SetEditValue(c.SelectedItem ?? c.Text, true); OnSelectedIndexChanged(EventArgs.Empty); };
            c.DropDown += (s, e) => OnPopup();
            return c;
        }
        protected virtual void OnPopup() { Properties.RaiseBeforePopup(this, EventArgs.Empty); }
        /// <summary>The inner ComboBox draws the drop-down arrow; only custom (Glyph) buttons are added beside it.</summary>
        protected override bool ShowsButton(EditorButton b) => b.Visible && b.Kind == ButtonPredefines.Glyph;
        public event EventHandler SelectedIndexChanged;
        protected virtual void OnSelectedIndexChanged(EventArgs e) { SelectedIndexChanged?.Invoke(this, e); Properties.RaiseSelectedIndexChanged(this, e); }

        public object SelectedItem { get => Combo.SelectedItem; set => EditValue = value; }
        public int SelectedIndex { get => Combo.SelectedIndex; set => EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null; }
        public override string Text { get => Combo?.Text ?? ""; set { if (Combo != null) EditValue = value; } }

        protected override void DisplayValue(object value)
        {
            bool was = updating; updating = true;
            try
            {
                int i = Properties.Items.IndexOf(value);
                if (i < 0 && value != null) for (int k = 0; k < Properties.Items.Count; k++) if (Equals(Convert.ToString(Properties.Items[k]), Convert.ToString(value))) { i = k; break; }
                int old = Combo.SelectedIndex;
                Combo.SelectedIndex = i;
                if (i < 0) Combo.Text = DisplayText(value);
                if (old != i && !was) OnSelectedIndexChanged(EventArgs.Empty);
            }
            finally { updating = was; }
        }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Combo == null) return;
            var p = Properties;
            updating = true;
            try
            {
                Combo.DropDownStyle = p.TextEditStyle == TextEditStyles.Standard && !p.ReadOnly ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                Combo.MaxDropDownItems = Math.Max(1, p.DropDownRows);
                if (!SameItems()) { Combo.Items.Clear(); foreach (var o in p.Items) Combo.Items.Add(o); }
            }
            finally { updating = false; }
            DisplayValue(EditValue);
        }
        bool SameItems()
        {
            if (Combo.Items.Count != Properties.Items.Count) return false;
            for (int i = 0; i < Combo.Items.Count; i++) if (!ReferenceEquals(Combo.Items[i], Properties.Items[i])) return false;
            return true;
        }
    }

    /// <summary>A drop-down list over a data source: shows DisplayMember, EditValue is the chosen row's ValueMember.</summary>
    public class LookUpEdit : ButtonEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemLookUpEdit();
        public new RepositoryItemLookUpEdit Properties => (RepositoryItemLookUpEdit)base.Properties;
        ComboBox Combo => inner as ComboBox;
        object boundSource;
        protected override Control CreateInner()
        {
            var c = new ComboBox { DropDownStyle = ComboBoxStyle.DropDownList, IntegralHeight = false };
            c.SelectedIndexChanged += (s, e) => { if (!updating && c.SelectedIndex >= 0) SetEditValue(c.SelectedValue ?? c.SelectedItem, true); };
            c.DropDown += (s, e) => OnBeforePopup();
            return c;
        }
        public event EventHandler BeforePopup;
        protected virtual void OnBeforePopup() { BeforePopup?.Invoke(this, EventArgs.Empty); Properties.RaiseBeforePopup(this, EventArgs.Empty); }
        /// <summary>The inner ComboBox draws the drop-down arrow; only custom (Glyph) buttons are added beside it.</summary>
        protected override bool ShowsButton(EditorButton b) => b.Visible && b.Kind == ButtonPredefines.Glyph;
        public override string Text { get => Combo?.Text ?? ""; set { } }
        protected override void DisplayValue(object value)
        {
            updating = true;
            try
            {
                if (value == null || value == DBNull.Value) Combo.SelectedIndex = -1;
                else if (!string.IsNullOrEmpty(Properties.ValueMember) && Combo.DataSource != null) Combo.SelectedValue = value;
                else Combo.SelectedItem = value;
            }
            finally { updating = false; }
        }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (Combo == null) return;
            var p = Properties;
            if (ReferenceEquals(boundSource, p.DataSource) && Combo.DisplayMember == p.DisplayMember && Combo.ValueMember == p.ValueMember) return;
            updating = true;
            try
            {
                boundSource = p.DataSource;
                Combo.DataSource = null;
                Combo.DisplayMember = p.DisplayMember ?? "";
                Combo.ValueMember = p.ValueMember ?? "";
                if (p.DataSource != null) Combo.DataSource = p.DataSource;
            }
            finally { updating = false; }
            DisplayValue(EditValue);
        }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); boundSource = null; ApplyProperties(); }
    }

    /// <summary>A text editor whose text is a link; clicking it raises OpenLink and, unless handled, opens it.</summary>
    public class HyperLinkEdit : ButtonEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemHyperLinkEdit();
        public new RepositoryItemHyperLinkEdit Properties => (RepositoryItemHyperLinkEdit)base.Properties;
        protected override Control CreateInner()
        {
            var l = new LinkLabel { AutoSize = false };  // Mono's LinkLabel draws no text aligned to the middle
            l.LinkClicked += (s, e) => ShowLink();
            return l;
        }
        public void ShowLink()
        {
            var e = new OpenLinkEventArgs(EditValue);
            Properties.RaiseOpenLink(this, e);
            if (!e.Handled && e.EditValue != null) try { System.Diagnostics.Process.Start(Convert.ToString(e.EditValue)); } catch (Exception) { }
        }
        protected override void DisplayValue(object value) { inner.Text = DisplayText(value); }
    }

    /// <summary>A check box editor; EditValue is the Checked state.</summary>
    public class CheckEdit : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        CheckBox Box => inner as CheckBox;
        protected override Control CreateInner()
        {
            var c = new CheckBox();
            c.CheckedChanged += (s, e) => { if (!updating) SetEditValue(c.Checked, true); };
            return c;
        }
        public CheckEdit() { base.EditValue = false; }
        public event EventHandler CheckedChanged;
        public bool Checked { get => EditValue is bool b && b; set => EditValue = value; }
        /// <summary>
        /// Any CheckState other than Checked, Indeterminate included, becomes unchecked, so no
        /// third state is kept. DevExpress CheckEdit can hold Indeterminate when grayed checks are
        /// allowed.
        /// </summary>
        public CheckState CheckState { get => Box.CheckState; set => Checked = value == CheckState.Checked; }
        public override string Text { get => base.Properties == null ? "" : Properties.Caption; set { if (base.Properties != null) Properties.Caption = value; } }
        protected override void OnEditValueChanged(EventArgs e)
        {
            base.OnEditValueChanged(e);
            CheckedChanged?.Invoke(this, e);
            Properties.RaiseCheckedChanged(this, e);
        }
        protected override void DisplayValue(object value) { Box.Checked = value is bool b && b; }
        protected override void ApplyProperties()
        {
            if (Box == null) return;
            Box.Text = Properties.Caption;
            Box.AutoCheck = !Properties.ReadOnly;
            var t = Properties.Appearance.TextOptions;
            Box.TextAlign = t.VAlignment == VertAlignment.Top ? ContentAlignment.TopLeft : ContentAlignment.MiddleLeft;
            Box.CheckAlign = Box.TextAlign;
        }
    }

    /// <summary>A set of radio buttons over Properties.Items; EditValue is the chosen item's Value.</summary>
    public class RadioGroup : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRadioGroup();
        public new RepositoryItemRadioGroup Properties => (RepositoryItemRadioGroup)base.Properties;
        protected override Control CreateInner() => new TableLayoutPanel();
        TableLayoutPanel Table => inner as TableLayoutPanel;
        int selectedIndex = -1;
        public event EventHandler SelectedIndexChanged;

        int pendingIndex = -2;
        /// <summary>The chosen item; items may share a value (e.g. all Nothing), so the index is kept apart from EditValue.</summary>
        public int SelectedIndex
        {
            get => selectedIndex;
            set
            {
                if (value < -1 || value >= Properties.Items.Count) value = -1;
                if (value == selectedIndex) return;
                object v = value < 0 ? null : Properties.Items[value].Value;
                if (Equals(v, EditValue)) { selectedIndex = value; ShowSelection(); SelectedIndexChanged?.Invoke(this, EventArgs.Empty); return; }
                pendingIndex = value;
                try { SetEditValue(v, false); } finally { pendingIndex = -2; }
            }
        }
        protected override void OnEditValueChanged(EventArgs e)
        {
            var items = Properties.Items;
            int i = pendingIndex >= 0 && Equals(items[pendingIndex].Value, EditValue) ? pendingIndex : items.GetItemIndexByValue(EditValue);
            bool changed = i != selectedIndex;
            selectedIndex = i;
            ShowSelection();
            base.OnEditValueChanged(e);
            if (changed) SelectedIndexChanged?.Invoke(this, EventArgs.Empty);
        }
        protected override void DisplayValue(object value) => ShowSelection();
        void ShowSelection()
        {
            updating = true;
            try { for (int i = 0; i < Table.Controls.Count; i++) ((RadioButton)Table.Controls[i]).Checked = (int)Table.Controls[i].Tag == selectedIndex; }
            finally { updating = false; }
        }
        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            int i = SelectedIndex + (e.Delta > 0 ? -1 : 1);
            if (i >= 0 && i < Properties.Items.Count && !Properties.ReadOnly) SelectedIndex = i;
        }
        protected override void ApplyProperties()
        {
            if (Table == null) return;
            var items = Properties.Items;
            int cols = Properties.Columns > 0 ? Properties.Columns : Math.Max(1, items.Count);
            if (Properties.Columns <= 0 && Width < Height * items.Count / 2) cols = 1;
            Table.SuspendLayout();
            Table.Controls.Clear();
            Table.ColumnStyles.Clear(); Table.RowStyles.Clear();
            Table.ColumnCount = cols;
            int rows = Math.Max(1, (items.Count + cols - 1) / cols);
            Table.RowCount = rows;
            for (int c = 0; c < cols; c++) Table.ColumnStyles.Add(new ColumnStyle(SizeType.Percent, 100f / cols));
            for (int r = 0; r < rows; r++) Table.RowStyles.Add(new RowStyle(SizeType.Percent, 100f / rows));
            for (int i = 0; i < items.Count; i++)
            {
                var rb = new RadioButton { Text = items[i].Description, Tag = i, Enabled = items[i].Enabled && !Properties.ReadOnly, AutoSize = false, Dock = DockStyle.Fill, Margin = Padding.Empty, Checked = i == selectedIndex };
                rb.CheckedChanged += (s, e) => { var b = (RadioButton)s; if (!updating && b.Checked) SelectedIndex = (int)b.Tag; };
                Hook(rb);
                Table.Controls.Add(rb, i % cols, i / cols);
            }
            Table.ResumeLayout();
            int idx = items.GetItemIndexByValue(EditValue);
            if (idx != selectedIndex && EditValue != null) { selectedIndex = idx; ShowSelection(); }
        }
        protected override void OnResize(EventArgs e) { base.OnResize(e); }
    }

    public class ProgressBarControl : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemProgressBar();
        public new RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)base.Properties;
        ProgressBar Bar => inner as ProgressBar;
        protected override Control CreateInner() => new ProgressBar();
        public int Position { get => Bar.Value; set => EditValue = value; }
        public void Increment(int step) => Position = Math.Min(Bar.Maximum, Math.Max(Bar.Minimum, Position + step));
        protected override void DisplayValue(object value) { int v = value == null ? 0 : Convert.ToInt32(value); Bar.Value = Math.Min(Bar.Maximum, Math.Max(Bar.Minimum, v)); }
        protected override void ApplyProperties() { if (Bar != null) { Bar.Minimum = Properties.Minimum; Bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum); } }
    }

    /// <summary>Shows the value as text (the editor of a plain RepositoryItem).</summary>
    public class DisplayEdit : BaseEdit
    {
        protected override Control CreateInner() => new Label { TextAlign = ContentAlignment.MiddleLeft, AutoEllipsis = true };
        protected override void DisplayValue(object value) => inner.Text = Properties.GetDisplayText(value);
    }

    /// <summary>A progress bar that runs continuously.</summary>
    public class MarqueeProgressBarControl : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMarqueeProgressBar();
        protected override Control CreateInner() => new ProgressBar { Style = ProgressBarStyle.Marquee };
    }

    /// <summary>A track bar; EditValue is its position (an Integer).</summary>
    public class ZoomTrackBarControl : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemZoomTrackBar();
        public new RepositoryItemZoomTrackBar Properties => (RepositoryItemZoomTrackBar)base.Properties;
        TrackBar Bar => inner as TrackBar;
        protected override Control CreateInner()
        {
            var t = new TrackBar { TickStyle = TickStyle.None, AutoSize = false };
            t.ValueChanged += (s, e) => { if (!updating) SetEditValue(t.Value, true); };
            return t;
        }
        public int Value { get => Bar.Value; set => EditValue = value; }
        protected override void DisplayValue(object value) { int v = value == null || value == DBNull.Value ? Bar.Minimum : Convert.ToInt32(value); Bar.Value = Math.Min(Bar.Maximum, Math.Max(Bar.Minimum, v)); }
        protected override void ApplyProperties() { if (Bar != null) { Bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum); Bar.Minimum = Properties.Minimum; } }
    }

    /// <summary>
    /// A drop-down check list over Properties.DataSource (DisplayMember shown, ValueMember kept); EditValue is the checked values
    /// joined by the separator and a space. Closing the list raises CloseUp (AcceptValue decides whether the checks become the value) and Closed.
    /// </summary>
    public class CheckedComboBoxEdit : ButtonEdit
    {
        PopupCloseMode closeMode;
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckedComboBoxEdit();
        public new RepositoryItemCheckedComboBoxEdit Properties => (RepositoryItemCheckedComboBoxEdit)base.Properties;
        public CheckedComboBoxEdit()
        {
            TextBox.ReadOnly = true;
            TextBox.DoubleClick += (s, e) => { if (Properties.ShowDropDown == ShowDropDown.DoubleClick) ShowPopup(); };
            TextBox.Click += (s, e) => { if (Properties.ShowDropDown == ShowDropDown.SingleClick) ShowPopup(); };
        }
        protected override bool ShowsButton(EditorButton b) => b.Visible;
        protected override void OnButtonClick(ButtonPressedEventArgs e) { base.OnButtonClick(e); ShowPopup(); }
        protected override void ApplyProperties() { base.ApplyProperties(); if (TextBox != null) TextBox.ReadOnly = true; }

        string Separator => Properties.SeparatorChar + " ";
        /// <summary>(value, text) of each entry of the list.</summary>
        System.Collections.Generic.List<(object Value, string Text)> Entries()
        {
            var p = Properties;
            var result = new System.Collections.Generic.List<(object, string)>();
            if (p.DataSource != null && System.Windows.Forms.ListBindingHelper.GetList(p.DataSource) is System.Collections.IList rows)
                foreach (var row in rows)
                {
                    var props = TypeDescriptor.GetProperties(row);
                    object v = string.IsNullOrEmpty(p.ValueMember) ? row : props[p.ValueMember]?.GetValue(row);
                    object t = string.IsNullOrEmpty(p.DisplayMember) ? v : props[p.DisplayMember]?.GetValue(row);
                    result.Add((v, Convert.ToString(t)));
                }
            return result;
        }
        System.Collections.Generic.HashSet<string> CheckedValues(object value) =>
            new System.Collections.Generic.HashSet<string>(Convert.ToString(value ?? "").Split(Properties.SeparatorChar).Select(x => x.Trim()).Where(x => x.Length > 0));

        protected override string DisplayText(object value)
        {
            var values = CheckedValues(value);
            return string.Join(Separator, Entries().Where(e => values.Contains(Convert.ToString(e.Value))).Select(e => e.Text));
        }

        public void ShowPopup()
        {
            var q = new CancelEventArgs();
            Properties.RaiseQueryPopUp(this, q);
            if (q.Cancel || Properties.ReadOnly) return;
            Properties.RaiseBeforePopup(this, EventArgs.Empty);
            var entries = Entries();
            var values = CheckedValues(EditValue);
            var list = new CheckedListBox { CheckOnClick = true, IntegralHeight = false, Dock = DockStyle.Fill, BorderStyle = BorderStyle.None };
            bool all = Properties.SelectAllItemVisible;
            if (all) list.Items.Add("(Select All)");
            foreach (var e in entries) list.Items.Add(e.Text, values.Contains(Convert.ToString(e.Value)));
            if (all) list.ItemCheck += (s, e) => { if (e.Index == 0) for (int i = 1; i < list.Items.Count; i++) list.SetItemChecked(i, e.NewValue == CheckState.Checked); };
            var ok = new Button { Text = "OK", Dock = DockStyle.Right, Width = 60 };
            var cancel = new Button { Text = "Cancel", Dock = DockStyle.Right, Width = 60 };
            var buttons = new Panel { Dock = DockStyle.Bottom, Height = 26 };
            buttons.Controls.Add(ok); buttons.Controls.Add(cancel);
            var panel = new Panel { Size = new Size(Math.Max(Width, 160), Math.Min(300, 30 + 18 * Math.Max(3, list.Items.Count))) };
            panel.Controls.Add(list); panel.Controls.Add(buttons);
            var popup = new ToolStripDropDown { Padding = Padding.Empty };
            popup.Items.Add(new ToolStripControlHost(panel) { Margin = Padding.Empty, Padding = Padding.Empty, AutoSize = false, Size = panel.Size });
            closeMode = PopupCloseMode.Normal;
            ok.Click += (s, e) => { closeMode = PopupCloseMode.ButtonClick; popup.Close(); };
            cancel.Click += (s, e) => { closeMode = PopupCloseMode.Cancel; popup.Close(); };
            popup.Closed += (s, e) =>
            {
                var mode = e.CloseReason == ToolStripDropDownCloseReason.Keyboard && closeMode == PopupCloseMode.Normal ? PopupCloseMode.Cancel : closeMode;
                var chosen = entries.Where((x, i) => list.GetItemChecked(i + (all ? 1 : 0))).Select(x => Convert.ToString(x.Value));
                var args = new CloseUpEventArgs(string.Join(Separator, chosen), mode != PopupCloseMode.Cancel, mode);
                Properties.RaiseCloseUp(this, args);
                if (args.AcceptValue) EditValue = args.Value;
                Properties.RaiseClosed(this, new ClosedEventArgs(mode));
                // The popup is not disposed: Mono's message loop read the disposed drop-down's Handle on the next message
                // (ObjectDisposedException in Application.RunLoop, which ended the program).
            };
            popup.Show(this, new Point(0, Height));
            list.Focus();
        }
    }
}
