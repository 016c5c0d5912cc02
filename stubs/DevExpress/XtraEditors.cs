// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors (editors, labels, buttons, panels, forms,
// message box). Only the members the project's files call, built on WinForms controls that do the work.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;
using DevExpress.XtraEditors.Repository;
using ItemCheckEventArgs = DevExpress.XtraEditors.Controls.ItemCheckEventArgs;
using ItemCheckEventHandler = DevExpress.XtraEditors.Controls.ItemCheckEventHandler;

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default = 0, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight, BeforeText, AfterText }
    public enum ImageAlignToText { None = 0, LeftTop, LeftCenter, LeftBottom, RightTop, RightCenter, RightBottom, TopLeft, TopCenter, TopRight, BottomLeft, BottomCenter, BottomRight, MiddleRight }
    public enum LabelAutoSizeMode { Default = 0, None, Horizontal, Vertical }

    /// <summary>Base of the suite's controls.</summary>
    public class BaseControl : Control, ISupportInitialize
    {
        /// <summary>
        /// ToolTipController, ToolTip, SuperTip, ToolTipTitle and ToolTipIconType are only stored
        /// here, so no tip appears on hover; the suite shows them.
        /// </summary>
        public DevExpress.Utils.ToolTipIconType ToolTipIconType { get; set; }
        public string ToolTipTitle { get; set; } = "";
        void ISupportInitialize.BeginInit() => SuspendLayout(); void ISupportInitialize.EndInit() => ResumeLayout();
        public BaseControl()
        {
            SetStyle(ControlStyles.SupportsTransparentBackColor, true);
            Appearance.Changed += (s, e) => OnAppearanceChanged();
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        /// <summary>
        /// Only stored here: the border does not change with it, while the suite draws the border
        /// style chosen.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        public ToolTipController ToolTipController { get; set; }
        public string ToolTip { get; set; }
        public SuperToolTip SuperTip { get; set; }
        /// <summary>
        /// Only stored: the controller's appearance and border settings are not copied to the
        /// control here, as the suite copies them.
        /// </summary>
        public IStyleController StyleController { get; set; }
        public bool IsDesignMode => DesignMode || LicenseManager.UsageMode == LicenseUsageMode.Designtime;
        protected virtual void OnAppearanceChanged()
        {
            if (Appearance.Options.UseFont) Font = Appearance.Font;
            if (Appearance.Options.UseForeColor) ForeColor = Appearance.ForeColor;
            if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor;
        }
    }

    /// <summary>Base of all editors: holds an EditValue, raises EditValueChanging (cancellable) and EditValueChanged.</summary>
    public class BaseEdit : BaseControl
    {
        /// <summary>The size that fits the editor's text (and, for check boxes, the glyph).</summary>
        public virtual Size CalcBestSize() { var t = TextRenderer.MeasureText(string.IsNullOrEmpty(Text) ? DisplayText ?? "" : Text, Font); return new Size(t.Width + (EditorTypeName == "CheckEdit" ? 22 : 8), Math.Max(Height, t.Height + 4)); }
        object editValue;
        RepositoryItem properties;
        internal bool settingValue;
        public BaseEdit()
        {
            properties = CreateRepositoryItem();
            properties.OwnerEdit = this;
            SetStyle(ControlStyles.Selectable, true);
        }
        protected virtual RepositoryItem CreateRepositoryItem() => new RepositoryItem();
        /// <summary>The bar manager the form's designer names for the editor's menus.</summary>
        public System.ComponentModel.Component MenuManager { get; set; }
        public RepositoryItem Properties => properties;
        public virtual string EditorTypeName => properties.EditorTypeName;
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        /// <summary>Raised when typed text cannot be turned into a value; the value stays as it was.</summary>
        public event InvalidValueExceptionEventHandler InvalidValue;
        protected void RaiseInvalidValue(object value) => InvalidValue?.Invoke(this, new InvalidValueExceptionEventArgs("Invalid value: " + value, value));
        public event ConvertEditValueEventHandler FormatEditValue { add => properties.FormatEditValue += value; remove => properties.FormatEditValue -= value; }
        public event ConvertEditValueEventHandler ParseEditValue { add => properties.ParseEditValue += value; remove => properties.ParseEditValue -= value; }
        public event CustomDisplayTextEventHandler CustomDisplayText { add => properties.CustomDisplayText += value; remove => properties.CustomDisplayText -= value; }
        public bool IsModified { get; set; }
        /// <summary>The value held before the last change.</summary>
        public object OldEditValue { get; private set; }
        public virtual bool ReadOnly { get => properties.ReadOnly; set => properties.ReadOnly = value; }
        /// <summary>
        /// Only stored here: no error icon or tip appears, while the suite shows an error icon with
        /// this text in its tip.
        /// </summary>
        public string ErrorText { get; set; }

        /// <summary>The value edited. Setting it raises EditValueChanging (which may cancel it) and EditValueChanged.</summary>
        [Bindable(true)]
        public virtual object EditValue
        {
            get => editValue;
            set
            {
                value = ConvertEditValue(value);
                // null and DBNull are both the empty value: one for the other is no edit. (A data binding under Mono
                // formats a source's null as DBNull, and an edit event would send that DBNull back into the source.)
                if (Equals(value, editValue) || ((value == null || value is DBNull) && (editValue == null || editValue is DBNull))) { UpdateDisplay(); return; }
                var ch = new ChangingEventArgs(editValue, value);
                OnEditValueChanging(ch);
                if (ch.Cancel) { UpdateDisplay(); return; }
                OldEditValue = editValue;
                editValue = ch.NewValue;
                IsModified = true;
                UpdateDisplay();
                OnEditValueChanged();
            }
        }
        /// <summary>Normalises a value before it is stored (dates, numbers).</summary>
        protected virtual object ConvertEditValue(object value)
        {
            var e = new ConvertEditValueEventArgs(value);
            if (properties.RaiseParseEditValue(e)) return e.Value;
            return value;
        }
        protected virtual void OnEditValueChanging(ChangingEventArgs e)
        {
            if (properties.IsLoading) return;
            EditValueChanging?.Invoke(this, e);
            properties.RaiseEditValueChanging(this, e);
        }
        protected virtual void OnEditValueChanged()
        {
            if (properties.IsLoading) return;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
            properties.RaiseEditValueChanged(this, EventArgs.Empty);
        }
        /// <summary>Text shown for the current value.</summary>
        public virtual string DisplayText => properties.GetDisplayText(editValue);
        protected virtual void UpdateDisplay() { Invalidate(); }
        protected internal virtual void OnPropertiesChanged() { UpdateDisplay(); }
        public virtual bool DoValidate() { var e = new CancelEventArgs(); OnValidating(e); if (!e.Cancel) OnValidated(EventArgs.Empty); return !e.Cancel; }
        public virtual void Reset() { EditValue = null; }
        int updateCount;
        /// <summary>Between BeginUpdate and EndUpdate the editor is not repainted.</summary>
        public void BeginUpdate() { updateCount++; }
        public void EndUpdate() { if (updateCount > 0 && --updateCount == 0) { UpdateDisplay(); Invalidate(); } }
        /// <summary>Layout of the editor for painting code.</summary>
        public virtual ViewInfo.BaseEditViewInfo GetViewInfo() => new ViewInfo.BaseEditViewInfo(this);
        public virtual void SelectAll() { }
        protected override void OnKeyDown(KeyEventArgs e) { base.OnKeyDown(e); properties.RaiseKeyDown(this, e); }
        protected override void OnKeyUp(KeyEventArgs e) { base.OnKeyUp(e); properties.RaiseKeyUp(this, e); }
        protected override void OnMouseLeave(EventArgs e) { base.OnMouseLeave(e); properties.RaiseMouseLeave(this, e); }
        protected override void OnMouseWheel(MouseEventArgs e) { base.OnMouseWheel(e); (properties as Repository.RepositoryItemTextEdit)?.RaiseTextMouseWheel(this, e); }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, DisplayText, Font, ClientRectangle, ForeColor, TextFormatFlags.VerticalCenter);
        }
    }

    /// <summary>A one-line text editor on a WinForms TextBox. Typed text becomes the EditValue (a decimal under a
    /// numeric mask, a DateTime under a date mask); the EditValue is shown through the display format.</summary>
    public class TextEdit : BaseEdit
    {
        protected internal readonly TextBox MaskBox;
        bool updatingText;
        public TextEdit()
        {
            MaskBox = new TextBox { BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D, Dock = DockStyle.Fill };
            Controls.Add(MaskBox);
            MaskBox.TextChanged += (s, e) => OnMaskBoxTextChanged();
            MaskBox.KeyDown += (s, e) => OnKeyDown(e);
            MaskBox.KeyUp += (s, e) => OnKeyUp(e);
            MaskBox.KeyPress += (s, e) => OnKeyPress(e);
            MaskBox.Click += (s, e) => OnClick(e);
            MaskBox.DoubleClick += (s, e) => OnDoubleClick(e);
            MaskBox.MouseDown += (s, e) => OnMouseDown(e);
            MaskBox.MouseUp += (s, e) => OnMouseUp(e);
            MaskBox.GotFocus += (s, e) => OnGotFocus(e);
            MaskBox.LostFocus += (s, e) => { OnLostFocus(e); UpdateDisplay(); };
            Size = new Size(100, 20);
            ApplyProperties();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTextEdit();
        public new RepositoryItemTextEdit Properties => (RepositoryItemTextEdit)base.Properties;
        public override string Text
        {
            get => MaskBox == null ? base.Text : MaskBox.Text;
            set { EditValue = ParseText(value); if (MaskBox != null && !settingValue) SetBoxText(value ?? ""); }
        }
        public bool AcceptsReturn { get => MaskBox.AcceptsReturn; set => MaskBox.AcceptsReturn = value; }
        public bool AcceptsTab { get => MaskBox.AcceptsTab; set => MaskBox.AcceptsTab = value; }
        /// <summary>The WinForms text box the user types in.</summary>
        protected internal Control InnerControl => MaskBox;
        public int SelectionStart { get => MaskBox.SelectionStart; set => MaskBox.SelectionStart = value; }
        public int SelectionLength { get => MaskBox.SelectionLength; set => MaskBox.SelectionLength = value; }
        public string SelectedText { get => MaskBox.SelectedText; set => MaskBox.SelectedText = value; }
        public override void SelectAll() => MaskBox.SelectAll();
        public void Select(int start, int length) => MaskBox.Select(start, length);
        public void DeselectAll() => MaskBox.DeselectAll();
        public void Copy() => MaskBox.Copy();
        public void Paste() => MaskBox.Paste();
        public void Cut() => MaskBox.Cut();
        public void Undo() => MaskBox.Undo();
        public void ScrollToCaret() => MaskBox.ScrollToCaret();
        public override bool Focused => base.Focused || MaskBox.Focused;
        protected override void OnGotFocus(EventArgs e) { base.OnGotFocus(e); if (!MaskBox.Focused) MaskBox.Focus(); }

        /// <summary>Turns typed text into the value this editor holds.</summary>
        protected virtual object ParseText(string text)
        {
            var e = new ConvertEditValueEventArgs(text);
            if (Properties.RaiseParseEditValue(e)) return e.Value;
            var mask = Properties.Mask;
            if (string.IsNullOrEmpty(text)) return mask.MaskType == MaskType.Numeric || IsDateMask(mask.MaskType) ? null : text;
            if (mask.MaskType == MaskType.Numeric)
            {
                // Other characters are dropped after typing rather than blocked: in a culture with
                // a point for decimals "12a.5" keeps "12.5" and parses to 12.5, and the box keeps
                // showing the typed text until it loses focus; the suite's numeric mask refuses
                // such keys as they are typed.
                string clean = Regex.Replace(text, @"[^\d\.\-,]", "");
                if (decimal.TryParse(clean, NumberStyles.Any, CultureInfo.CurrentCulture, out var d)) return d;
                RaiseInvalidValue(text);
                return EditValue;
            }
            if (IsDateMask(mask.MaskType))
            {
                if (DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out var dt)) return dt;
                RaiseInvalidValue(text);
                return EditValue;
            }
            // Any other mask type passes the text through unchecked here, while the suite's masks
            // limit what may be typed.
            return text;
        }
        protected static bool IsDateMask(MaskType t) => t == MaskType.DateTime || t == MaskType.DateTimeAdvancingCaret || t == MaskType.DateOnly;
        /// <summary>Text shown while editing: the edit format when set, else the display text.</summary>
        protected virtual string EditText(object value)
        {
            var e = new ConvertEditValueEventArgs(value);
            if (Properties.RaiseFormatEditValue(e)) return Convert.ToString(e.Value);
            if (value == null || value is DBNull) return "";
            if (value is string s) return s;
            if (MaskBox.Focused && !string.IsNullOrEmpty(Properties.EditFormat.FormatString)) return Properties.EditFormat.GetDisplayText(value);
            return Properties.GetDisplayText(value);
        }
        public override string DisplayText => EditText(EditValue);
        void OnMaskBoxTextChanged()
        {
            if (!updatingText && !Properties.ReadOnly)
            {
                var mask = Properties.Mask;
                // The whole text must match at every keystroke here, so with the mask \d{3} typing
                // "1" fails ^(\d{3})$ and the box returns to the last accepted text; the suite's
                // RegEx mask accepts an incomplete entry that can still lead to a match.
                if (mask.MaskType == MaskType.RegEx && mask.EditMask.Length > 0 && MaskBox.Text.Length > 0 && !Regex.IsMatch(MaskBox.Text, "^(" + mask.EditMask + ")$"))
                {
                    // refused input: back to the last accepted text
                    SetBoxText(EditText(EditValue));
                    return;
                }
                settingValue = true;
                try { EditValue = ParseText(MaskBox.Text); } finally { settingValue = false; }
            }
            OnTextChanged(EventArgs.Empty);
        }
        void SetBoxText(string text)
        {
            if (MaskBox.Text == text) return;
            updatingText = true;
            try { MaskBox.Text = text; MaskBox.SelectionStart = text.Length; } finally { updatingText = false; }
            OnTextChanged(EventArgs.Empty);
        }
        protected override void UpdateDisplay()
        {
            if (MaskBox != null && !settingValue) SetBoxText(EditText(EditValue));
        }
        protected internal override void OnPropertiesChanged() { ApplyProperties(); base.OnPropertiesChanged(); }
        protected virtual void ApplyProperties()
        {
            if (MaskBox == null) return;
            var p = Properties;
            MaskBox.ReadOnly = p.ReadOnly;
            // A MaxLength of 0, no limit in the suite, caps the text at 32767 characters here,
            // memo editors included.
            MaskBox.MaxLength = p.MaxLength > 0 ? p.MaxLength : 32767;
            MaskBox.CharacterCasing = p.CharacterCasing;
            MaskBox.UseSystemPasswordChar = p.UseSystemPasswordChar;
            MaskBox.PasswordChar = p.PasswordChar;
            MaskBox.TextAlign = p.Appearance.TextOptions.ToHorizontalAlignment();
            if (p.Appearance.Options.UseFont) MaskBox.Font = p.Appearance.Font;
            if (p.Appearance.Options.UseForeColor) MaskBox.ForeColor = p.Appearance.ForeColor;
            if (p.Appearance.Options.UseBackColor) MaskBox.BackColor = p.Appearance.BackColor;
        }
        protected override void OnAppearanceChanged()
        {
            base.OnAppearanceChanged();
            if (MaskBox != null && Appearance.Options.UseBackColor) MaskBox.BackColor = Appearance.BackColor;
            if (MaskBox != null && Appearance.Options.UseForeColor) MaskBox.ForeColor = Appearance.ForeColor;
        }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); if (MaskBox != null) MaskBox.Font = Font; }
        protected override void OnEnabledChanged(EventArgs e) { base.OnEnabledChanged(e); }
        protected override void OnPaint(PaintEventArgs e) { }
    }

    /// <summary>A text editor with buttons at its side; a click raises ButtonPressed and ButtonClick.</summary>
    public class ButtonEdit : TextEdit
    {
        readonly Panel buttonPanel;
        public ButtonEdit()
        {
            buttonPanel = new Panel { Dock = DockStyle.Right, Width = 0 };
            Controls.Add(buttonPanel);
            MaskBox.BringToFront();
            RebuildButtons();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemButtonEdit();
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        /// <summary>Acts as if the user clicked the button.</summary>
        public virtual void PerformClick(EditorButton button)
        {
            if (button == null || !button.Enabled) return;
            var e = new ButtonPressedEventArgs(button);
            OnButtonPressed(e);
            OnClickButton(e);
            button.RaiseClick(this);
        }
        protected virtual void OnButtonPressed(ButtonPressedEventArgs e)
        {
            ButtonPressed?.Invoke(this, e);
            Properties.RaiseButtonPressed(this, e);
        }
        protected virtual void OnClickButton(ButtonPressedEventArgs e)
        {
            ButtonClick?.Invoke(this, e);
            Properties.RaiseButtonClick(this, e);
        }
        protected internal override void OnPropertiesChanged() { base.OnPropertiesChanged(); RebuildButtons(); }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            // HideTextEditor, which in the suite hides the text box and leaves only the buttons,
            // just makes the box read-only here, like DisableTextEditor.
            if (MaskBox != null && Properties.TextEditStyle != TextEditStyles.Standard) MaskBox.ReadOnly = true;
        }
        void RebuildButtons()
        {
            if (buttonPanel == null) return;
            buttonPanel.Controls.Clear();
            int w = 0;
            Panel spin = null;  // the up and down arrows share one narrow column, one above the other
            for (int i = Properties.Buttons.Count - 1; i >= 0; i--)
            {
                var eb = Properties.Buttons[i];
                if (!eb.Visible) continue;
                bool arrow = eb.Kind == ButtonPredefines.SpinUp || eb.Kind == ButtonPredefines.SpinDown;
                var b = new Button { Text = eb.DisplayText(), Image = eb.Image, Enabled = eb.Enabled, Dock = DockStyle.Right, Width = eb.Width > 0 ? eb.Width : 20, Tag = eb, TabStop = false, FlatStyle = FlatStyle.Flat };
                b.Click += (s, e) => PerformClick((EditorButton)((Button)s).Tag);
                if (arrow)
                {
                    if (spin == null) { spin = new Panel { Dock = DockStyle.Right, Width = 16 }; buttonPanel.Controls.Add(spin); w += spin.Width; }
                    b.Dock = eb.Kind == ButtonPredefines.SpinUp ? DockStyle.Top : DockStyle.Fill;
                    b.Height = Math.Max(Height / 2, 1); b.Padding = Padding.Empty; b.Font = new Font(b.Font.FontFamily, 5f);
                    spin.Controls.Add(b);
                    continue;
                }
                buttonPanel.Controls.Add(b);
                w += b.Width;
            }
            buttonPanel.Width = w;
        }
    }

    /// <summary>A button editor that opens a drop-down window.</summary>
    public class PopupBaseEdit : ButtonEdit
    {
        ToolStripDropDown dropDown;
        public PopupBaseEdit() { }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemPopupBase();
        public new RepositoryItemPopupBase Properties => (RepositoryItemPopupBase)base.Properties;
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public event CancelEventHandler QueryCloseUp;
        public event CloseUpEventHandler CloseUp;
        public event ClosedEventHandler Closed;
        public bool IsPopupOpen => dropDown != null && dropDown.Visible;
        protected override void OnClickButton(ButtonPressedEventArgs e)
        {
            base.OnClickButton(e);
            var k = e.Button.Kind;
            if (k == ButtonPredefines.Combo || k == ButtonPredefines.DropDown || k == ButtonPredefines.Down)
            { if (IsPopupOpen) ClosePopup(); else ShowPopup(); }
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (!e.Handled && (e.KeyCode == Keys.F4 || (e.Alt && e.KeyCode == Keys.Down))) { ShowPopup(); e.Handled = true; }
        }
        /// <summary>The control shown in the drop-down; null means nothing to show.</summary>
        protected virtual Control CreatePopupControl() => null;
        /// <summary>The value the popup offers when it closes.</summary>
        protected virtual object PopupValue(Control popup) => EditValue;
        Control popupControl;
        public virtual void ShowPopup()
        {
            if (Properties.ReadOnly || IsPopupOpen) return;
            var q = new CancelEventArgs();
            QueryPopUp?.Invoke(this, q); Properties.RaiseQueryPopUp(this, q);
            if (q.Cancel) return;
            popupControl = CreatePopupControl();
            if (popupControl != null)
            {
                dropDown = new ToolStripDropDown { AutoSize = true, Padding = Padding.Empty };
                dropDown.Items.Add(new ToolStripControlHost(popupControl) { Padding = Padding.Empty, Margin = Padding.Empty, AutoSize = true });
                dropDown.Closed += (s, e) => { if (e.CloseReason != ToolStripDropDownCloseReason.CloseCalled) FinishPopup(false, PopupCloseMode.Cancel); };
                if (IsHandleCreated) dropDown.Show(this, new Point(0, Height));
            }
            Popup?.Invoke(this, EventArgs.Empty); Properties.RaisePopup(this);
        }
        public virtual void ClosePopup() => FinishPopup(true, PopupCloseMode.Normal);
        bool closing;
        /// <summary>Closes the popup: QueryCloseUp, CloseUp (which may change or refuse the value), then Closed.</summary>
        protected void FinishPopup(bool accept, PopupCloseMode mode)
        {
            if (closing || popupControl == null) return;
            closing = true;
            try
            {
                var q = new CancelEventArgs();
                QueryCloseUp?.Invoke(this, q); Properties.RaiseQueryCloseUp(this, q);
                if (q.Cancel && accept) return;
                var e = new CloseUpEventArgs(accept ? PopupValue(popupControl) : EditValue, accept, mode);
                CloseUp?.Invoke(this, e); Properties.RaiseCloseUp(this, e);
                if (dropDown != null && dropDown.Visible) dropDown.Close(ToolStripDropDownCloseReason.CloseCalled);
                dropDown = null; popupControl = null;
                if (e.AcceptValue) EditValue = e.Value;
                var c = new ClosedEventArgs(mode);
                Closed?.Invoke(this, c); Properties.RaiseClosed(this, c);
            }
            finally { closing = false; }
        }
        protected Control PopupControl => popupControl;
    }

    /// <summary>A combo box: EditValue is the chosen item (or typed text); the drop-down lists Properties.Items.</summary>
    public class ComboBoxEdit : PopupBaseEdit
    {
        public ComboBoxEdit() { }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemComboBox();
        public new RepositoryItemComboBox Properties => (RepositoryItemComboBox)base.Properties;
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        public int SelectedIndex
        {
            get => Properties.Items.IndexOf(EditValue);
            set => EditValue = value >= 0 && value < Properties.Items.Count ? Properties.Items[value] : null;
        }
        public virtual object SelectedItem { get => SelectedIndex >= 0 ? EditValue : null; set => EditValue = value; }
        /// <summary>
        /// Only text equal to an item's text picks that item here, and nothing completes partial
        /// typing; the suite's AutoComplete fills in an item that starts with what was typed.
        /// </summary>
        protected override object ParseText(string text)
        {
            foreach (var i in Properties.Items) if (Convert.ToString(i) == text) return i;
            return text;
        }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            // Raised on every value change here, each keystroke of free text included, even when
            // SelectedIndex stays the same, such as -1 for text matching no item; the suite raises
            // these only when the selection changes.
            SelectedIndexChanged?.Invoke(this, EventArgs.Empty); SelectedValueChanged?.Invoke(this, EventArgs.Empty);
            Properties.RaiseSelectedIndexChanged(this);
        }
        protected override Control CreatePopupControl()
        {
            var lb = new ListBox { IntegralHeight = false, Width = Math.Max(Width, 60) };
            foreach (var i in Properties.Items) lb.Items.Add(i);
            lb.Height = Math.Max(1, Math.Min(Properties.Items.Count, Properties.DropDownRows)) * lb.ItemHeight + 4;
            lb.SelectedIndex = SelectedIndex;
            lb.Click += (s, e) => ClosePopup();
            return lb;
        }
        protected override object PopupValue(Control popup) => popup is ListBox lb && lb.SelectedIndex >= 0 ? lb.SelectedItem : EditValue;
    }

    /// <summary>A date editor: EditValue is a DateTime or null, chosen by typing or from a drop-down calendar.</summary>
    public class DateEdit : PopupBaseEdit
    {
        public DateEdit() { }
        public bool UpdateSelectionWhenNavigating { get; set; }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemDateEdit();
        public new RepositoryItemDateEdit Properties => (RepositoryItemDateEdit)base.Properties;
        public event EventHandler DateTimeChanged;
        /// <summary>The date held; DateTime.MinValue when empty.</summary>
        public DateTime DateTime
        {
            get => EditValue is DateTime d ? d : DateTime.MinValue;
            set => EditValue = value;
        }
        protected override object ConvertEditValue(object value)
        {
            value = base.ConvertEditValue(value);
            if (value is string s)
            {
                if (s.Trim().Length == 0) return null;
                return DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) ? (object)d : EditValue;
            }
            if (value is DateTime dt) return Properties.EditValueMinMaxValue(dt);
            return value;
        }
        protected override object ParseText(string text)
        {
            var e = new ConvertEditValueEventArgs(text);
            if (Properties.RaiseParseEditValue(e)) return e.Value;
            if (string.IsNullOrWhiteSpace(text)) return null;
            return DateTime.TryParse(text, CultureInfo.CurrentCulture, DateTimeStyles.None, out var d) ? (object)d : EditValue;
        }
        protected override void OnEditValueChanged() { base.OnEditValueChanged(); DateTimeChanged?.Invoke(this, EventArgs.Empty); }
        protected override Control CreatePopupControl()
        {
            var cal = new CalendarControl();
            if (EditValue is DateTime d && d >= cal.MinDate && d <= cal.MaxDate) cal.SetDate(d);
            cal.DateSelected += (s, e) => ClosePopup();
            return cal;
        }
        protected override object PopupValue(Control popup) => popup is CalendarControl c ? (object)c.SelectionStart.Date : EditValue;
    }

    /// <summary>A time editor: EditValue is a DateTime; spin buttons move the time by a minute.</summary>
    public class TimeEdit : ButtonEdit
    {
        public TimeEdit()
        {
            Properties.Buttons.Add(new EditorButton(ButtonPredefines.SpinUp));
            Properties.Buttons.Add(new EditorButton(ButtonPredefines.SpinDown));
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemTimeEdit();
        public new RepositoryItemTimeEdit Properties => (RepositoryItemTimeEdit)base.Properties;
        public DateTime Time { get => EditValue is DateTime d ? d : DateTime.MinValue; set => EditValue = value; }
        protected override object ConvertEditValue(object value)
        {
            value = base.ConvertEditValue(value);
            if (value is string s) return DateTime.TryParse(s, out var d) ? (object)d : EditValue;
            if (value is TimeSpan ts) return DateTime.MinValue.Add(ts);
            return value;
        }
        protected override object ParseText(string text) =>
            string.IsNullOrWhiteSpace(text) ? null : DateTime.TryParse(text, out var d) ? (object)d : EditValue;
        protected override void OnClickButton(ButtonPressedEventArgs e)
        {
            base.OnClickButton(e);
            if (Properties.ReadOnly) return;
            // Each spin moves the time by one minute here, whatever the caret is on; the suite's
            // spin changes the hour, minute or second under the caret.
            if (e.Button.Kind == ButtonPredefines.SpinUp) Time = Time.AddMinutes(1);
            else if (e.Button.Kind == ButtonPredefines.SpinDown && Time > DateTime.MinValue.AddMinutes(1)) Time = Time.AddMinutes(-1);
        }
    }

    /// <summary>A numeric editor: EditValue is a decimal kept in MinValue..MaxValue; spin buttons and the arrow
    /// keys add or take Increment.</summary>
    public class SpinEdit : ButtonEdit
    {
        public SpinEdit()
        {
            Properties.Buttons.Add(new EditorButton(ButtonPredefines.SpinUp));
            Properties.Buttons.Add(new EditorButton(ButtonPredefines.SpinDown));
            EditValue = 0m;
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemSpinEdit();
        public new RepositoryItemSpinEdit Properties => (RepositoryItemSpinEdit)base.Properties;
        public decimal Value
        {
            get { try { return EditValue == null || EditValue is DBNull ? 0m : Convert.ToDecimal(EditValue); } catch { return 0m; } }
            set => EditValue = value;
        }
        protected override object ConvertEditValue(object value)
        {
            value = base.ConvertEditValue(value);
            if (value == null || value is DBNull) return Properties.AllowNullInput ? value : (object)Properties.CheckMinMax(0m);
            decimal d;
            if (value is string s) { if (!decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out d)) return EditValue; }
            else { try { d = Convert.ToDecimal(value, CultureInfo.CurrentCulture); } catch { return EditValue; } }
            if (!Properties.IsFloatValue) d = Math.Truncate(d);
            return Properties.CheckMinMax(d);
        }
        protected override object ParseText(string text) =>
            string.IsNullOrWhiteSpace(text) ? null : decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out var d) ? (object)d : EditValue;
        protected override void OnClickButton(ButtonPressedEventArgs e)
        {
            base.OnClickButton(e);
            if (e.Button.Kind == ButtonPredefines.SpinUp) DoSpin(true);
            else if (e.Button.Kind == ButtonPredefines.SpinDown) DoSpin(false);
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            base.OnKeyDown(e);
            if (e.Handled) return;
            if (e.KeyCode == Keys.Up) { DoSpin(true); e.Handled = true; }
            else if (e.KeyCode == Keys.Down) { DoSpin(false); e.Handled = true; }
        }
        /// <summary>
        /// Only the spin buttons and the Up and Down keys call this here; the mouse wheel, which
        /// spins the suite's SpinEdit, does not.
        /// </summary>
        public virtual void DoSpin(bool isUp)
        {
            if (Properties.ReadOnly) return;
            Value = Value + (isUp ? Properties.Increment : -Properties.Increment);
        }
        /// <summary>Raised after Value changes (with EditValueChanged).</summary>
        public event EventHandler ValueChanged;
        protected override void OnEditValueChanged() { base.OnEditValueChanged(); ValueChanged?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>A multi-line text editor.</summary>
    public class MemoEdit : TextEdit
    {
        public MemoEdit() { MaskBox.Multiline = true; MaskBox.AcceptsReturn = true; MaskBox.ScrollBars = ScrollBars.Vertical; MaskBox.WordWrap = true; Size = new Size(100, 96); }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemMemoEdit();
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
        public override ViewInfo.BaseEditViewInfo GetViewInfo() => new ViewInfo.MemoEditViewInfo(this);
        public string[] Lines { get => MaskBox.Lines; set => Text = string.Join(Environment.NewLine, value ?? new string[0]); }
        protected override void ApplyProperties()
        {
            base.ApplyProperties();
            if (MaskBox == null || !(base.Properties is RepositoryItemMemoEdit p)) return;
            MaskBox.Multiline = true;
            MaskBox.ScrollBars = p.ScrollBars; MaskBox.WordWrap = p.WordWrap; MaskBox.AcceptsReturn = p.AcceptsReturn; MaskBox.AcceptsTab = p.AcceptsTab;
        }
    }

    /// <summary>A check box editor: EditValue is ValueChecked / ValueUnchecked of its properties.</summary>
    /// <summary>Base of the check editors.</summary>
    public class BaseCheckEdit : BaseEdit { }

    public class CheckEdit : BaseCheckEdit
    {
        /// <summary>Inside a layout control the editor keeps the size its item gives it.</summary>
        public bool AutoSizeInLayoutControl { get; set; }
        readonly CheckBox box;
        bool syncing;
        public CheckEdit()
        {
            box = new CheckBox { Dock = DockStyle.Fill, AutoCheck = true, BackColor = Color.Transparent };
            Controls.Add(box);
            box.CheckStateChanged += (s, e) => { if (!syncing) EditValue = Properties.GetValueByState(box.CheckState); };
            box.Click += (s, e) => OnClick(e);
            box.MouseWheel += (s, e) => (Properties as RepositoryItemCheckEdit)?.RaiseMouseWheel(this, e);
            box.KeyDown += (s, e) => OnKeyDown(e);
            EditValue = false;
            Size = new Size(75, 19);
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemCheckEdit();
        public new RepositoryItemCheckEdit Properties => (RepositoryItemCheckEdit)base.Properties;
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        public bool Checked { get => CheckState == CheckState.Checked; set => CheckState = value ? CheckState.Checked : CheckState.Unchecked; }
        public CheckState CheckState { get => Properties.GetStateByValue(EditValue); set => EditValue = Properties.GetValueByState(value); }
        public override string Text { get => Properties.Caption; set => Properties.Caption = value; }
        public void Toggle() { if (!Properties.ReadOnly) Checked = !Checked; }
        protected override void OnEditValueChanged()
        {
            base.OnEditValueChanged();
            // Editors of one radio group (the same RadioGroupIndex in one container): checking one clears the others.
            if (Checked && Properties.RadioGroupIndex >= 0 && Parent != null)
                foreach (Control c in new System.Collections.ArrayList(Parent.Controls))
                    if (c != this && c is CheckEdit other && other.Properties.RadioGroupIndex == Properties.RadioGroupIndex && other.Checked) other.Checked = false;
            CheckedChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseCheckedChanged(this);
            CheckStateChanged?.Invoke(this, EventArgs.Empty); Properties.RaiseCheckStateChanged(this);
        }
        protected override void UpdateDisplay()
        {
            if (box == null) return;
            syncing = true;
            try { box.ThreeState = Properties.AllowGrayed; box.CheckState = CheckState; } finally { syncing = false; }
        }
        protected internal override void OnPropertiesChanged()
        {
            base.OnPropertiesChanged();
            if (box == null) return;
            box.Text = Properties.Caption;
            box.AutoCheck = !Properties.ReadOnly;
            var p = Properties;
            box.TextAlign = p.Appearance.TextOptions.ToContentAlignment();
            box.CheckAlign = p.GlyphVAlignment == VertAlignment.Top ? ContentAlignment.TopLeft : p.GlyphVAlignment == VertAlignment.Bottom ? ContentAlignment.BottomLeft : ContentAlignment.MiddleLeft;
            if (p.Appearance.Options.UseForeColor) box.ForeColor = p.Appearance.ForeColor;
            if (p.Appearance.Options.UseFont) box.Font = p.Appearance.Font;
        }
        protected override void OnForeColorChanged(EventArgs e) { base.OnForeColorChanged(e); if (box != null) box.ForeColor = ForeColor; }
        protected override void OnPaint(PaintEventArgs e) { }
    }

    /// <summary>A text label built on the WinForms Label; its Appearance drives font, colours and alignment.</summary>
    public class LabelControl : Label
    {
        public ImageAlignToText ImageAlignToText { get; set; }
        /// <summary>The tip shown when the mouse rests on the label.</summary>
        public string ToolTip { get => tip?.GetToolTip(this) ?? ""; set { if (tip == null) tip = new System.Windows.Forms.ToolTip(); tip.SetToolTip(this, value); } }
        System.Windows.Forms.ToolTip tip;
        LabelAutoSizeMode autoSizeMode;
        public LabelControl()
        {
            AutoSize = true;
            Appearance.Changed += (s, e) => ApplyAppearance();
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// AppearanceHovered, AppearanceDisabled and AppearancePressed are only stored here; the
        /// suite switches to them as the label is hovered, disabled or pressed.
        /// </summary>
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public IStyleController StyleController { get; set; }
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        /// <summary>Default and NoBorder draw none; the styles with a line draw a single border.</summary>
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.Default || value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        BorderStyles borderStyle;
        public LabelAutoSizeMode AutoSizeMode
        {
            get => autoSizeMode;
            // Vertical, which in the suite keeps the width and grows the height to fit wrapped
            // text, turns auto-size off here just as None does; Default and Horizontal both use
            // the WinForms AutoSize, which fits the label to its unwrapped text.
            set { autoSizeMode = value; AutoSize = value != LabelAutoSizeMode.None && value != LabelAutoSizeMode.Vertical; }
        }
        protected virtual void ApplyAppearance()
        {
            var a = Appearance;
            if (a.Options.UseFont) Font = a.Font;
            if (a.Options.UseForeColor) base.ForeColor = a.ForeColor;
            if (a.Options.UseBackColor) BackColor = a.BackColor;
            TextAlign = a.TextOptions.ToContentAlignment();
        }
    }

    /// <summary>A label whose text may hold &lt;href=...&gt;links&lt;/href&gt;; a click raises HyperlinkClick.</summary>
    public class HyperlinkLabelControl : LabelControl
    {
        static readonly Regex Href = new Regex(@"<href\s*=\s*([^>]*)>(.*?)</href>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        string rawText = "";
        public HyperlinkLabelControl() { Cursor = Cursors.Hand; ForeColor = SystemColors.HotTrack; }
        LinkBehavior linkBehavior;
        /// <summary>NeverUnderline and HoverUnderline draw the text without an underline.</summary>
        public LinkBehavior LinkBehavior
        {
            get => linkBehavior;
            set { linkBehavior = value; Font = new Font(Font, value == LinkBehavior.AlwaysUnderline || value == LinkBehavior.SystemDefault ? Font.Style | FontStyle.Underline : Font.Style & ~FontStyle.Underline); }
        }
        public event HyperlinkClickEventHandler HyperlinkClick;
        public override string Text
        {
            get => rawText;
            // Every other tag is dropped as well, so "<b>Open</b> <href=x>here</href>" shows as
            // "Open here" in plain type; the suite can draw such formatting tags.
            set { rawText = value ?? ""; base.Text = Regex.Replace(Href.Replace(rawText, "$2"), "<[^>]+>", ""); }
        }
        /// <summary>The first link of the text, or the whole text when it holds no link tag.</summary>
        public string Link { get { var m = Href.Match(rawText); return m.Success ? m.Groups[1].Value.Trim('"', '\'', ' ') : base.Text; } }
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            var m = Href.Match(rawText);
            HyperlinkClick?.Invoke(this, new HyperlinkClickEventArgs { Link = Link, Text = m.Success ? m.Groups[2].Value : base.Text, MouseArgs = e as MouseEventArgs });
        }
    }

    public class SimpleButtonImageOptions
    {
        readonly SimpleButton owner;
        ImageLocation location; ImageAlignToText alignToText; Image image;
        internal SimpleButtonImageOptions(SimpleButton owner) { this.owner = owner; }
        public Image Image { get => image; set { image = value; owner.ApplyImage(); } }
        public ImageLocation Location { get => location; set { location = value; owner.ApplyImage(); } }
        public ImageAlignToText ImageToTextAlignment { get => alignToText; set { alignToText = value; owner.ApplyImage(); } }
        /// <summary>
        /// ImageList, ImageIndex, SvgImage, SvgImageSize and ImageUri are only stored here; only
        /// Image reaches the button, while the suite draws an image from any of them.
        /// </summary>
        public object ImageList { get; set; }
        public int ImageIndex { get; set; } = -1;
        public Image SvgImage { get; set; }
        public Size SvgImageSize { get; set; }
        public DevExpress.XtraBars.ImageUri ImageUri { get; set; } = new DevExpress.XtraBars.ImageUri();
    }

    /// <summary>A push button built on the WinForms Button.</summary>
    public class SimpleButton : Button, ISupportInitialize
    {
        /// <summary>Where the image sits across the button.</summary>
        public HorzAlignment ImageAlignment { get => imageAlignment; set { imageAlignment = value; ImageAlign = value == HorzAlignment.Near ? ContentAlignment.MiddleLeft : value == HorzAlignment.Far ? ContentAlignment.MiddleRight : ContentAlignment.MiddleCenter; } }
        HorzAlignment imageAlignment;
        void ISupportInitialize.BeginInit() => SuspendLayout(); void ISupportInitialize.EndInit() => ResumeLayout();
        public SimpleButton()
        {
            ImageOptions = new SimpleButtonImageOptions(this);
            Appearance.Changed += (s, e) =>
            {
                if (Appearance.Options.UseFont) Font = Appearance.Font;
                if (Appearance.Options.UseForeColor) ForeColor = Appearance.ForeColor;
                if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor;
            };
        }
        public SimpleButtonImageOptions ImageOptions { get; }
        public IStyleController StyleController { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// AppearanceHovered, AppearancePressed and AppearanceDisabled are only stored here; the
        /// suite switches to them with the button's state.
        /// </summary>
        public AppearanceObject AppearanceHovered { get; } = new AppearanceObject();
        public AppearanceObject AppearancePressed { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public BorderStyles ButtonStyle { get; set; }
        public bool AllowFocus { get => GetStyle(ControlStyles.Selectable); set => SetStyle(ControlStyles.Selectable, value); }
        /// <summary>
        /// AllowHtmlDraw and ToolTip are only stored here: tags in the text show as typed and no
        /// tip appears, while the suite formats the tags and shows the tip.
        /// </summary>
        public bool AllowHtmlDraw { get; set; }
        public bool AutoWidthInLayoutControl { get; set; }
        public string ToolTip { get; set; }
        public ImageLocation ImageLocation { get => ImageOptions.Location; set => ImageOptions.Location = value; }
        public ImageAlignToText ImageToTextAlignment { get => ImageOptions.ImageToTextAlignment; set => ImageOptions.ImageToTextAlignment = value; }
        internal void ApplyImage()
        {
            if (ImageOptions.Image != null) Image = ImageOptions.Image;
            switch (ImageOptions.Location)
            {
                case ImageLocation.TopLeft: ImageAlign = ContentAlignment.TopLeft; break;
                case ImageLocation.TopCenter: ImageAlign = ContentAlignment.TopCenter; break;
                case ImageLocation.TopRight: ImageAlign = ContentAlignment.TopRight; break;
                case ImageLocation.MiddleLeft: ImageAlign = ContentAlignment.MiddleLeft; break;
                case ImageLocation.MiddleRight: ImageAlign = ContentAlignment.MiddleRight; break;
                case ImageLocation.BottomLeft: ImageAlign = ContentAlignment.BottomLeft; break;
                case ImageLocation.BottomCenter: ImageAlign = ContentAlignment.BottomCenter; break;
                case ImageLocation.BottomRight: ImageAlign = ContentAlignment.BottomRight; break;
                // Default, MiddleCenter, BeforeText and AfterText all centre the image here, and
                // with ImageToTextAlignment left at None the relation below is Overlay, so
                // BeforeText or AfterText draws the image over the text instead of beside it as in
                // the suite.
                default: ImageAlign = ContentAlignment.MiddleCenter; break;
            }
            switch (ImageOptions.ImageToTextAlignment)
            {
                case ImageAlignToText.LeftTop: case ImageAlignToText.LeftCenter: case ImageAlignToText.LeftBottom: TextImageRelation = TextImageRelation.ImageBeforeText; break;
                case ImageAlignToText.RightTop: case ImageAlignToText.RightCenter: case ImageAlignToText.RightBottom: TextImageRelation = TextImageRelation.TextBeforeImage; break;
                case ImageAlignToText.TopLeft: case ImageAlignToText.TopCenter: case ImageAlignToText.TopRight: TextImageRelation = TextImageRelation.ImageAboveText; break;
                case ImageAlignToText.BottomLeft: case ImageAlignToText.BottomCenter: case ImageAlignToText.BottomRight: TextImageRelation = TextImageRelation.TextAboveImage; break;
                default: TextImageRelation = TextImageRelation.Overlay; break;
            }
        }
    }

    /// <summary>A panel built on the WinForms Panel.</summary>
    public class PanelControl : Panel, ISupportInitialize
    {
        public bool FireScrollEventOnMouseWheel { get; set; }
        void ISupportInitialize.BeginInit() => SuspendLayout(); void ISupportInitialize.EndInit() => ResumeLayout();
        public PanelControl() { Appearance.Changed += (s, e) => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; if (Appearance.Options.UseForeColor) ForeColor = Appearance.ForeColor; }; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        BorderStyles borderStyle;
    }

    /// <summary>A panel with a caption, built on the WinForms GroupBox.</summary>
    public class GroupControl : GroupBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() => SuspendLayout(); void ISupportInitialize.EndInit() => ResumeLayout();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceCaption { get; } = new AppearanceObject();
        /// <summary>
        /// ShowCaption only decides whether CustomDrawCaption runs here; the GroupBox draws the
        /// caption text either way, while the suite hides the caption when it is false.
        /// </summary>
        public bool ShowCaption { get; set; } = true;
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        /// <summary>While it has handlers they paint the caption strip at the top of the group.</summary>
        public event GroupCaptionCustomDrawEventHandler CustomDrawCaption;
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (CustomDrawCaption == null || !ShowCaption) return;
            var bounds = new Rectangle(0, 0, Width, Math.Max(Font.Height + 6, 20));
            var info = new DevExpress.Utils.Drawing.GroupObjectInfoArgs { Caption = Text, AppearanceCaption = AppearanceCaption, Bounds = ClientRectangle, CaptionBounds = bounds };
            if (!AppearanceCaption.Options.UseFont) AppearanceCaption.Font = Font;
            using (var cache = new DevExpress.Utils.Drawing.GraphicsCache(e))
            {
                var a = new GroupCaptionCustomDrawEventArgs(cache, info);
                CustomDrawCaption(this, a);
                if (!a.Handled) TextRenderer.DrawText(e.Graphics, Text, Font, bounds, ForeColor, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            }
        }
    }

    /// <summary>Paints a group's caption: CaptionBounds, Graphics, Cache and Info (caption text and appearance).</summary>
    public class GroupCaptionCustomDrawEventArgs : EventArgs
    {
        public GroupCaptionCustomDrawEventArgs(DevExpress.Utils.Drawing.GraphicsCache cache, DevExpress.Utils.Drawing.GroupObjectInfoArgs info) { Cache = cache; Info = info; }
        public DevExpress.Utils.Drawing.GraphicsCache Cache { get; }
        public Graphics Graphics => Cache.Graphics;
        public DevExpress.Utils.Drawing.GroupObjectInfoArgs Info { get; }
        public Rectangle CaptionBounds => Info.CaptionBounds;
        public Rectangle Bounds => Info.Bounds;
        public bool Handled { get; set; }
    }
    public delegate void GroupCaptionCustomDrawEventHandler(object sender, GroupCaptionCustomDrawEventArgs e);

    /// <summary>A form of the suite; a WinForms Form.</summary>
    public class XtraForm : Form
    {
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        FormIconOptions iconOptions;
        public FormIconOptions IconOptions => iconOptions ?? (iconOptions = new FormIconOptions(this));
        /// <summary>
        /// Only stored here: no shadow or glow is drawn around the form, as the suite draws for
        /// this setting.
        /// </summary>
        public FormBorderEffect FormBorderEffect { get; set; }
        /// <summary>Declared here as well: Mono's WinForms lacks the .NET 4.7 event (its DPI never changes).</summary>
        public new event EventHandler DpiChangedBeforeParent;
        /// <summary>The thread that made the form's window. .NET answers InvokeRequired by the window's thread; Mono's
        /// WinForms may answer false on a worker thread, and Invoke then runs the call there: Invoke marshals by it. Where
        /// that thread has ended, Invoke throws as .NET does (Mono's would wait for it forever).</summary>
        System.Threading.Thread windowThread;
        protected override void OnHandleCreated(EventArgs e)
        {
            windowThread = System.Threading.Thread.CurrentThread;
            base.OnHandleCreated(e);
        }
        internal bool OffWindowThread => IsHandleCreated && windowThread != null && windowThread.IsAlive && windowThread != System.Threading.Thread.CurrentThread;
        public new object Invoke(Delegate method, params object[] args) => OffWindowThread ? EndInvoke(BeginInvoke(method, args))
            : IsHandleCreated && windowThread?.IsAlive == false ? throw new InvalidAsynchronousStateException("The form's thread has ended.") : base.Invoke(method, args);
    }

    /// <summary>A user control of the suite; a WinForms UserControl.</summary>
    public class XtraUserControl : UserControl
    {
        public XtraUserControl()
        {
            Appearance.Changed += (s, e) => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
        }
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>On a suite form, by the thread of the form's window, as .NET answers it (see XtraForm.Invoke).</summary>
        public new bool InvokeRequired => FindForm() is XtraForm f && f.IsHandleCreated ? f.OffWindowThread : base.InvokeRequired;
        /// <summary>Marshals by the same answer, so a call that asks InvokeRequired and Invokes itself runs once on the form's thread.</summary>
        public new object Invoke(Delegate method) => Invoke(method, null);
        public new object Invoke(Delegate method, params object[] args) => FindForm() is XtraForm f && f.OffWindowThread ? f.Invoke(method, args) : base.Invoke(method, args);
    }

    /// <summary>Message boxes; shown by the WinForms MessageBox.</summary>
    public static class XtraMessageBox
    {
        public static DialogResult Show(XtraMessageBoxArgs args) => args.Show();
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption) => MessageBox.Show(text, caption);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(text, caption, buttons);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(text, caption, buttons, icon, defaultButton);
        public static DialogResult Show(IWin32Window owner, string text) => MessageBox.Show(owner, text);
        public static DialogResult Show(IWin32Window owner, string text, string caption) => MessageBox.Show(owner, text, caption);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons) => MessageBox.Show(owner, text, caption, buttons);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(owner, text, caption, buttons, icon);
        public static DialogResult Show(IWin32Window owner, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultButton) => MessageBox.Show(owner, text, caption, buttons, icon, defaultButton);
    }

    /// <summary>A list box built on the WinForms ListBox.</summary>
    public class ListBoxControl : ListBox, ISupportInitialize
    {
        public IStyleController StyleController { get; set; }
        /// <summary>Ascending or Descending sorts the items by their text.</summary>
        public SortOrder SortOrder { get => sortOrder; set { sortOrder = value; Sorted = value == SortOrder.Ascending; if (value == SortOrder.Descending) { DoSort(); var a = new object[Items.Count]; Items.CopyTo(a, 0); Array.Reverse(a); Items.Clear(); Items.AddRange(a); } } }
        SortOrder sortOrder;
        void ISupportInitialize.BeginInit() => SuspendLayout(); void ISupportInitialize.EndInit() => ResumeLayout();
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public int ItemCount => Items.Count;
        public object GetItemValue(int index) => Items[index] is ListBoxItem li ? li.Value : Items[index];
        public void ForceInitialize() { }
        /// <summary>Orders the items by their text.</summary>
        protected virtual void DoSort()
        {
            if (DataSource != null) return;
            var arr = new object[Items.Count];
            Items.CopyTo(arr, 0);
            Array.Sort(arr, (a, b) => string.Compare(GetItemText(a), GetItemText(b), StringComparison.CurrentCulture));
            BeginUpdate(); Items.Clear(); Items.AddRange(arr); EndUpdate();
        }
        public void ApplySort() => DoSort();
    }

    /// <summary>A checked list box: its Items hold CheckedListBoxItem objects shown on a WinForms CheckedListBox.
    /// A user check raises ItemCheck with the new state.</summary>
    public class CheckedListBoxControl : BaseCheckedListBoxControl
    {
        /// <summary>Indices of the checked items.</summary>
        public System.Collections.Generic.List<int> CheckedIndices { get { var l = new System.Collections.Generic.List<int>(); for (int i = 0; i < Items.Count; i++) if (Items[i].CheckState == CheckState.Checked) l.Add(i); return l; } }
        /// <summary>Width of each column when MultiColumn is set (0: the list's own width).</summary>
        public int ColumnWidth { get => box.ColumnWidth; set => box.ColumnWidth = Math.Max(0, value); }
        readonly CheckedListBox box;
        bool syncing;
        public CheckedListBoxControl()
        {
            box = new DrawingCheckedListBox(this) { Dock = DockStyle.Fill, CheckOnClick = true, IntegralHeight = false };
            Controls.Add(box);
            Items = new CheckedListBoxItemCollection(this);
            box.ItemCheck += (s, e) =>
            {
                if (syncing) return;
                var item = Items[e.Index];
                if (!item.Enabled) { e.NewValue = e.CurrentValue; return; }
                syncing = true;
                try { item.CheckState = e.NewValue; } finally { syncing = false; }
                OnItemCheck(new ItemCheckEventArgs(e.Index, e.NewValue));
            };
            box.SelectedIndexChanged += (s, e) => OnSelectedIndexChanged(EventArgs.Empty);
            box.FormattingEnabled = true;
            box.Format += (s, e) =>
            {
                if (!(e.ListItem is CheckedListBoxItem i)) return;
                var a = new CustomItemDisplayTextEventArgs(i, i.Value, i.ToString());
                CustomItemDisplayText?.Invoke(this, a);
                e.Value = a.DisplayText;
            };
            box.Click += (s, e) => OnClick(e);
            box.DoubleClick += (s, e) => OnDoubleClick(e);
            box.KeyDown += (s, e) => OnKeyDown(e);
            box.MouseDown += (s, e) => OnMouseDown(e);
            Size = new Size(120, 95);
        }
        public CheckedListBoxItemCollection Items { get; }
        public event ItemCheckEventHandler ItemCheck;
        /// <summary>
        /// Never raised here: checks go straight to ItemCheck, while the suite raises ItemChecking
        /// first and lets its handler cancel the change.
        /// </summary>
        public event ItemCheckingEventHandler ItemChecking;
        public event EventHandler SelectedIndexChanged;
        /// <summary>Raised for each item's text as it is shown; the handler may replace DisplayText.</summary>
        public event CustomItemDisplayTextEventHandler CustomItemDisplayText;
        /// <summary>Raised as each item is drawn; the handler may change the item's Appearance (font, colours).</summary>
        public event ListBoxDrawItemEventHandler DrawItem;
        /// <summary>The list box that raises DrawItem and draws the item with the appearance the handler left.</summary>
        sealed class DrawingCheckedListBox : CheckedListBox
        {
            readonly CheckedListBoxControl owner;
            internal DrawingCheckedListBox(CheckedListBoxControl owner) { this.owner = owner; }
            protected override void OnDrawItem(DrawItemEventArgs e)
            {
                if (owner.DrawItem != null && e.Index >= 0 && e.Index < owner.Items.Count)
                {
                    var a = new AppearanceObject { Font = e.Font, ForeColor = e.ForeColor, BackColor = e.BackColor };
                    var args = new ListBoxDrawItemEventArgs(e.Graphics, a, e.Bounds, owner.Items[e.Index], e.Index, e.State);
                    owner.DrawItem(owner, args);
                    e = new DrawItemEventArgs(e.Graphics, a.Font ?? e.Font, e.Bounds, e.Index, e.State, a.ForeColor.IsEmpty ? e.ForeColor : a.ForeColor, a.BackColor.IsEmpty ? e.BackColor : a.BackColor);
                }
                base.OnDrawItem(e);
            }
        }
        public bool CheckOnClick { get => box.CheckOnClick; set => box.CheckOnClick = value; }
        public bool MultiColumn { get => box.MultiColumn; set => box.MultiColumn = value; }
        SelectionMode selectionMode = SelectionMode.One;
        /// <summary>WinForms' checked list selects one item at most: a multiple mode is kept here and selects one there.</summary>
        public SelectionMode SelectionMode { get => selectionMode; set { selectionMode = value; box.SelectionMode = value == SelectionMode.None ? value : SelectionMode.One; } }
        public int ItemCount => Items.Count;
        public virtual int SelectedIndex { get => box.SelectedIndex; set => box.SelectedIndex = value; }
        public virtual object SelectedItem { get => box.SelectedItem; set => box.SelectedItem = value; }
        public string DisplayMember { get; set; }
        /// <summary>
        /// DisplayMember and ValueMember are only stored here: with a DataSource each element
        /// itself becomes an item's value, so rows bound with ValueMember naming an id field give
        /// whole rows as values, while the suite takes the named field.
        /// </summary>
        public string ValueMember { get; set; }
        object dataSource;
        /// <summary>A list whose elements become the items (each element is an item's value); setting it replaces the items.</summary>
        public object DataSource
        {
            get => dataSource;
            // The list is read once, when set; later changes to it do not reach the items, unlike
            // the suite, which follows a bound list that reports its changes.
            set { dataSource = value; Items.Clear(); if (value is System.Collections.IEnumerable list) foreach (var o in list) Items.Add(o); }
        }
        protected virtual void OnItemCheck(ItemCheckEventArgs e) => ItemCheck?.Invoke(this, e);
        protected virtual void OnSelectedIndexChanged(EventArgs e) => SelectedIndexChanged?.Invoke(this, e);
        public override bool GetItemChecked(int index) => Items[index].CheckState == CheckState.Checked;
        public void SetItemChecked(int index, bool value) => SetItemCheckState(index, value ? CheckState.Checked : CheckState.Unchecked);
        /// <summary>A change made in code raises ItemCheck, as a user's check does.</summary>
        public void SetItemCheckState(int index, CheckState value) { if (Items[index].CheckState == value) return; Items[index].CheckState = value; OnItemCheck(new ItemCheckEventArgs(index, value)); }
        public void CheckAll() { for (int i = 0; i < Items.Count; i++) SetItemCheckState(i, CheckState.Checked); }
        public void UnCheckAll() { for (int i = 0; i < Items.Count; i++) SetItemCheckState(i, CheckState.Unchecked); }
        public object GetItemValue(int index) => Items[index].Value;
        public string GetItemText(int index) => Items[index].ToString();
        /// <summary>The item (a CheckedListBoxItem) at the index.</summary>
        public object GetItem(int index) => Items[index];
        public void ClearSelected() => box.ClearSelected();
        /// <summary>The checked items, in list order: the CheckedListBoxItem objects, or with a DataSource the values.</summary>
        public System.Collections.Generic.List<object> CheckedItems { get { var l = new System.Collections.Generic.List<object>(); foreach (CheckedListBoxItem i in Items) if (i.CheckState == CheckState.Checked) l.Add(dataSource != null ? i.Value : i); return l; } }
        public int CheckedItemsCount => CheckedItemsValues().Count;
        public System.Collections.Generic.List<object> CheckedItemsValues()
        {
            var l = new System.Collections.Generic.List<object>();
            foreach (CheckedListBoxItem i in Items) if (i.CheckState == CheckState.Checked) l.Add(i.Value);
            return l;
        }
        internal void ItemStateChanged(CheckedListBoxItem item)
        {
            int i = Items.IndexOf(item);
            if (i < 0 || syncing) return;
            syncing = true;
            try { box.SetItemCheckState(i, item.CheckState); } finally { syncing = false; }
        }
        internal CheckedListBox Box => box;
        internal bool Syncing { get => syncing; set => syncing = value; }
    }

    /// <summary>Base of the checked list boxes.</summary>
    public abstract class BaseCheckedListBoxControl : BaseControl
    {
        public abstract bool GetItemChecked(int index);
    }

    /// <summary>Items of a CheckedListBoxControl (the collection of DevExpress.XtraEditors.Controls).</summary>
    public class CheckedListBoxItemCollection : DevExpress.XtraEditors.Controls.CheckedListBoxItemCollection
    {
        internal CheckedListBoxItemCollection(CheckedListBoxControl owner) : base(owner) { }
    }

    public class ListBoxDrawItemEventArgs : EventArgs
    {
        public ListBoxDrawItemEventArgs(Graphics graphics, AppearanceObject appearance, Rectangle bounds, object item, int index, DrawItemState state)
        { Graphics = graphics; Appearance = appearance; Bounds = bounds; Item = item; Index = index; State = state; }
        public Graphics Graphics { get; }
        public AppearanceObject Appearance { get; }
        public Rectangle Bounds { get; }
        public object Item { get; }
        public int Index { get; }
        public DrawItemState State { get; }
        /// <summary>
        /// Setting Handled changes nothing here: the item is drawn after the handler either way,
        /// with the appearance the handler left, while the suite skips its own drawing of an item a
        /// handler marks handled.
        /// </summary>
        public bool Handled { get; set; }
    }
    public delegate void ListBoxDrawItemEventHandler(object sender, ListBoxDrawItemEventArgs e);

    public class CustomItemDisplayTextEventArgs : EventArgs
    {
        public CustomItemDisplayTextEventArgs(object item, object value, string displayText) { Item = item; Value = value; DisplayText = displayText; }
        public object Item { get; }
        public object Value { get; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomItemDisplayTextEventHandler(object sender, CustomItemDisplayTextEventArgs e);

    /// <summary>Asks for one line of text in a small dialog; null when it is cancelled.</summary>
    public static class XtraInputBox
    {
        /// <summary>Shows a dialog with the args' editor; the edited value on OK, else null.</summary>
        public static object Show(XtraInputBoxArgs args) => XtraInputBoxShow.Show(args);
        public static string Show(string prompt, string title, string defaultResponse)
        {
            using (var f = new Form { Text = title, FormBorderStyle = FormBorderStyle.FixedDialog, StartPosition = FormStartPosition.CenterParent, MinimizeBox = false, MaximizeBox = false, ShowInTaskbar = false, ClientSize = new Size(360, 110) })
            {
                var label = new Label { Text = prompt, Location = new Point(12, 12), Size = new Size(336, 20) };
                var text = new TextBox { Text = defaultResponse ?? "", Location = new Point(12, 36), Size = new Size(336, 20) };
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Location = new Point(192, 72) };
                var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, Location = new Point(273, 72) };
                f.Controls.AddRange(new Control[] { label, text, ok, cancel });
                f.AcceptButton = ok; f.CancelButton = cancel;
                return f.ShowDialog() == DialogResult.OK ? text.Text : null;
            }
        }
    }
}
