// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.Repository (the settings objects behind
// each editor, also used as in-place editors of grid columns). Only the members the project's files call.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Mask;

namespace DevExpress.XtraEditors.Repository
{
    public enum CalendarSelectionMode { Single = 0, Multiple = 1 }
    /// <summary>Settings of an editor; changes are pushed to the editor that owns them.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        bool readOnly;
        public RepositoryItem()
        {
            Appearance.Changed += (s, e) => OnPropertiesChanged();
        }
        public string Name { get; set; } = "";
        public BaseEdit OwnerEdit { get; internal set; }
        public LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new LookAndFeel.UserLookAndFeel(null);
        public virtual string EditorTypeName => "BaseEdit";
        public bool ReadOnly { get => readOnly; set { readOnly = value; OnPropertiesChanged(); } }
        public bool AutoHeight { get; set; } = true;
        public bool AllowFocused { get; set; } = true;
        public BorderStyles BorderStyle { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public AppearanceObject AppearanceReadOnly { get; } = new AppearanceObject();
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public FormatInfo EditFormat { get; } = new FormatInfo();
        public string NullText { get; set; } = "";
        public object Tag { get; set; }
        public DefaultBoolean AllowHtmlDraw { get; set; }
        public event EventHandler EditValueChanged;
        public event ChangingEventHandler EditValueChanging;
        public event CustomDisplayTextEventHandler CustomDisplayText;
        public event ConvertEditValueEventHandler FormatEditValue;
        public event ConvertEditValueEventHandler ParseEditValue;
        internal void RaiseEditValueChanged(object sender, EventArgs e) => EditValueChanged?.Invoke(sender, e);
        /// <summary>Raised when a key goes down in an editor that uses these settings.</summary>
        public event KeyEventHandler KeyDown;
        internal void RaiseKeyDown(object sender, KeyEventArgs e) => KeyDown?.Invoke(sender, e);
        /// <summary>Raised when a key is released in, or the mouse leaves, an editor that uses these settings.</summary>
        public event KeyEventHandler KeyUp;
        public event EventHandler MouseLeave;
        internal void RaiseKeyUp(object sender, KeyEventArgs e) => KeyUp?.Invoke(sender, e);
        internal void RaiseMouseLeave(object sender, EventArgs e) => MouseLeave?.Invoke(sender, e);
        internal void RaiseEditValueChanging(object sender, ChangingEventArgs e) => EditValueChanging?.Invoke(sender, e);
        internal bool RaiseFormatEditValue(ConvertEditValueEventArgs e) { FormatEditValue?.Invoke(OwnerEdit ?? (object)this, e); return e.Handled; }
        internal bool RaiseParseEditValue(ConvertEditValueEventArgs e) { ParseEditValue?.Invoke(OwnerEdit ?? (object)this, e); return e.Handled; }
        internal string RaiseCustomDisplayText(object value, string text)
        {
            if (CustomDisplayText == null) return text;
            var e = new CustomDisplayTextEventArgs(value, text);
            CustomDisplayText(OwnerEdit ?? (object)this, e);
            return e.DisplayText;
        }
        protected internal virtual void OnPropertiesChanged() => OwnerEdit?.OnPropertiesChanged();

        /// <summary>The text this item shows for a value (grid cells, editor display).</summary>
        public virtual string GetDisplayText(object editValue)
        {
            string text;
            if (editValue == null || editValue is DBNull) text = NullText ?? "";
            else if (DisplayFormat.FormatType != FormatType.None || !string.IsNullOrEmpty(DisplayFormat.FormatString)) text = DisplayFormat.GetDisplayText(editValue);
            else text = DefaultDisplayText(editValue);
            return RaiseCustomDisplayText(editValue, text);
        }
        protected virtual string DefaultDisplayText(object editValue) => Convert.ToString(editValue);
        /// <summary>
        /// Copies only ReadOnly, AutoHeight, NullText, Appearance and the two format settings;
        /// Name, Tag, BorderStyle, AllowFocused, AllowHtmlDraw and the disabled, focused and
        /// read-only appearances keep their own values, whereas DevExpress's Assign carries over
        /// the item's settings as a whole.
        /// </summary>
        public virtual void Assign(RepositoryItem item)
        {
            if (item == null) return;
            readOnly = item.readOnly; AutoHeight = item.AutoHeight; NullText = item.NullText;
            Appearance.Assign(item.Appearance);
            DisplayFormat.FormatType = item.DisplayFormat.FormatType; DisplayFormat.FormatString = item.DisplayFormat.FormatString;
            EditFormat.FormatType = item.EditFormat.FormatType; EditFormat.FormatString = item.EditFormat.FormatString;
        }
        /// <summary>Creates an editor that uses a copy of these settings.</summary>
        public virtual BaseEdit CreateEditor() => new BaseEdit();
        /// <summary>True between the designer's BeginInit and EndInit: the editor raises no value events then.</summary>
        public bool IsLoading { get; private set; }
        public void BeginInit() { IsLoading = true; }
        public void EndInit() { IsLoading = false; }
        /// <summary>
        /// This stub's BeginUpdate does nothing, so every setter that calls OnPropertiesChanged
        /// still refreshes the editor between BeginUpdate and EndUpdate; DevExpress holds those
        /// refreshes back until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() => OnPropertiesChanged();
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        MaskSettingsCollection maskSettings;
        /// <summary>Named mask settings; "mask" sets the edit mask (a numeric one, like N00, makes the mask numeric).</summary>
        public MaskSettingsCollection MaskSettings => maskSettings ?? (maskSettings = new MaskSettingsCollection { Changed = (n, v) => { if (n == "mask") { Mask.EditMask = System.Convert.ToString(v); if (System.Text.RegularExpressions.Regex.IsMatch(Mask.EditMask, @"^[NnCcPpFfDd]\d*$")) Mask.MaskType = MaskType.Numeric; } } });
        int maxLength; CharacterCasing casing; char passwordChar; bool systemPassword;
        public RepositoryItemTextEdit() { Mask = new MaskProperties(this); }
        /// <summary>Raised when the wheel turns over an editor that uses these settings (AllowMouseWheel kept as set:
        /// a text editor's value does not change with the wheel).</summary>
        public event System.Windows.Forms.MouseEventHandler MouseWheel;
        internal void RaiseTextMouseWheel(object sender, System.Windows.Forms.MouseEventArgs e) => MouseWheel?.Invoke(sender, e);
        public bool AllowMouseWheel { get; set; } = true;
        public override string EditorTypeName => "TextEdit";
        public MaskProperties Mask { get; }
        public DefaultBoolean AllowNullInput { get; set; }
        public int MaxLength { get => maxLength; set { maxLength = value; OnPropertiesChanged(); } }
        public CharacterCasing CharacterCasing { get => casing; set { casing = value; OnPropertiesChanged(); } }
        public char PasswordChar { get => passwordChar; set { passwordChar = value; OnPropertiesChanged(); } }
        public bool UseSystemPasswordChar { get => systemPassword; set { systemPassword = value; OnPropertiesChanged(); } }
        public EditValueChangedFiringMode EditValueChangedFiringMode { get; set; }
        public bool ValidateOnEnterKey { get; set; }
        public bool HideSelection { get; set; } = true;
        public HorzAlignment TextAlignment { get => Appearance.TextOptions.HAlignment; set => Appearance.TextOptions.HAlignment = value; }
        public override BaseEdit CreateEditor() { var e = new TextEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemTextEdit t)
            {
                maxLength = t.maxLength; casing = t.casing; passwordChar = t.passwordChar; systemPassword = t.systemPassword;
                Mask.MaskType = t.Mask.MaskType; Mask.EditMask = t.Mask.EditMask; Mask.UseMaskAsDisplayFormat = t.Mask.UseMaskAsDisplayFormat;
            }
        }
        /// <summary>Numeric and date masks also format the shown value when UseMaskAsDisplayFormat is set.</summary>
        protected override string DefaultDisplayText(object editValue)
        {
            if (Mask.UseMaskAsDisplayFormat && !string.IsNullOrEmpty(Mask.EditMask) && editValue is IFormattable f
                && (Mask.MaskType == MaskType.Numeric || Mask.MaskType == MaskType.DateTime || Mask.MaskType == MaskType.DateTimeAdvancingCaret))
                return f.ToString(Mask.EditMask, System.Globalization.CultureInfo.CurrentCulture);
            return base.DefaultDisplayText(editValue);
        }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        TextEditStyles textEditStyle;
        public RepositoryItemButtonEdit()
        {
            Buttons = new EditorButtonCollection();
            Buttons.CollectionChanged += (s, e) => OnPropertiesChanged();
        }
        public override string EditorTypeName => "ButtonEdit";
        public EditorButtonCollection Buttons { get; }
        public TextEditStyles TextEditStyle { get => textEditStyle; set { textEditStyle = value; OnPropertiesChanged(); } }
        public BorderStyles ButtonsStyle { get; set; }
        public event ButtonPressedEventHandler ButtonClick;
        public event ButtonPressedEventHandler ButtonPressed;
        /// <summary>Raised with ButtonClick (a click on any of the buttons).</summary>
        public event EventHandler Click;
        internal void RaiseButtonPressed(object sender, ButtonPressedEventArgs e) => ButtonPressed?.Invoke(sender, e);
        internal void RaiseButtonClick(object sender, ButtonPressedEventArgs e) { ButtonClick?.Invoke(sender, e); Click?.Invoke(sender, e); }
        public override BaseEdit CreateEditor() { var e = new ButtonEdit(); e.Properties.Assign(this); return e; }
        /// <summary>
        /// Beyond the text-editor settings, only TextEditStyle and the buttons are copied here;
        /// ButtonsStyle is not, and each button is rebuilt from its kind, caption, visibility,
        /// enabled state, tag and image alone.
        /// </summary>
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemButtonEdit b && b != this)
            {
                textEditStyle = b.textEditStyle;
                Buttons.Clear();
                foreach (EditorButton btn in b.Buttons) Buttons.Add(new EditorButton(btn.Kind) { Caption = btn.Caption, Visible = btn.Visible, Enabled = btn.Enabled, Tag = btn.Tag, Image = btn.Image });
            }
        }
    }

    public class RepositoryItemPopupBase : RepositoryItemButtonEdit
    {
        public DefaultBoolean AllowDropDownWhenReadOnly { get; set; }
        public RepositoryItemPopupBase() { Buttons.Add(new EditorButton(ButtonPredefines.Combo)); }
        public override string EditorTypeName => "PopupBaseEdit";
        public ShowDropDown ShowDropDown { get; set; }
        public Size PopupFormMinSize { get; set; }
        public event EventHandler Popup;
        public event CancelEventHandler QueryPopUp;
        public event CancelEventHandler QueryCloseUp;
        public event CloseUpEventHandler CloseUp;
        public event ClosedEventHandler Closed;
        internal void RaisePopup(object s) => Popup?.Invoke(s, EventArgs.Empty);
        internal void RaiseQueryPopUp(object s, CancelEventArgs e) => QueryPopUp?.Invoke(s, e);
        internal void RaiseQueryCloseUp(object s, CancelEventArgs e) => QueryCloseUp?.Invoke(s, e);
        internal void RaiseCloseUp(object s, CloseUpEventArgs e) => CloseUp?.Invoke(s, e);
        internal void RaiseClosed(object s, ClosedEventArgs e) => Closed?.Invoke(s, e);
    }

    /// <summary>Items of a combo box editor (the collection of DevExpress.XtraEditors.Controls, under the name
    /// that ControlsLib gives it).</summary>
    public class ComboBoxItemCollection : DevExpress.XtraEditors.Controls.ComboBoxItemCollection { }

    public class RepositoryItemComboBox : RepositoryItemPopupBase
    {
        public bool AllowMouseWheel { get; set; } = true;
        public RepositoryItemComboBox() { }
        public override string EditorTypeName => "ComboBoxEdit";
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
        public bool Sorted { get; set; }
        public bool AutoComplete { get; set; } = true;
        public event EventHandler SelectedIndexChanged;
        public event EventHandler SelectedValueChanged;
        internal void RaiseSelectedIndexChanged(object s) { SelectedIndexChanged?.Invoke(s, EventArgs.Empty); SelectedValueChanged?.Invoke(s, EventArgs.Empty); }
        public override BaseEdit CreateEditor() { var e = new ComboBoxEdit(); e.Properties.Assign(this); return e; }
        /// <summary>
        /// Only Items and TextEditStyle are copied past the button-editor settings; DropDownRows,
        /// Sorted and AutoComplete keep their own values.
        /// </summary>
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemComboBox c && c != this) { Items.Clear(); foreach (var i in c.Items) Items.Add(i); TextEditStyle = c.TextEditStyle; }
        }
    }

    public enum CalendarView { Default = 0, Classic, Vista, TouchUI, Fluent, ClassicNew }
    public enum VistaCalendarViewStyle { Default = 0, MonthView = 1, YearView = 2, YearsGroupView = 4, CenturyView = 8 }

    public class RepositoryItemDateEdit : RepositoryItemPopupBase
    {
        public DefaultBoolean CalendarTimeEditing { get; set; }
        public RepositoryItemDateEdit()
        {
            CalendarTimeProperties = new RepositoryItemTimeEdit();
            DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "d";
            EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "d";
            Mask.MaskType = MaskType.DateTime; Mask.EditMask = "d";
        }
        public override string EditorTypeName => "DateEdit";
        public RepositoryItemTimeEdit CalendarTimeProperties { get; }
        public DateTime MinValue { get; set; } = DateTime.MinValue;
        public DateTime MaxValue { get; set; } = DateTime.MinValue;
        public DateTime NullDate { get; set; } = DateTime.MinValue;
        public DefaultBoolean ShowToday { get; set; }
        public bool ShowClear { get; set; } = true;
        public DefaultBoolean VistaDisplayMode { get; set; }
        public new DefaultBoolean AllowDropDownWhenReadOnly { get; set; }
        /// <summary>Named mask settings (MaskManagerType, useAdvancingCaret ...), kept as set.</summary>
        public MaskSettingsCollection MaskSettings { get; } = new MaskSettingsCollection();
        public DefaultBoolean AllowNullInput { get; set; }
        public CalendarView CalendarView { get; set; }
        public VistaCalendarViewStyle VistaCalendarViewStyle { get; set; }
        public DateTime? EditValueMinMaxValue(DateTime d)
        {
            if (MinValue > DateTime.MinValue && d < MinValue) return MinValue;
            if (MaxValue > DateTime.MinValue && d > MaxValue) return MaxValue;
            return d;
        }
        /// <summary>NullDate is shown as NullText.</summary>
        public override string GetDisplayText(object editValue) =>
            editValue is DateTime d && NullDate != DateTime.MinValue && d == NullDate ? RaiseCustomDisplayText(editValue, NullText ?? "") : base.GetDisplayText(editValue);
        public override BaseEdit CreateEditor() { var e = new DateEdit(); e.Properties.Assign(this); return e; }
        /// <summary>
        /// Only MinValue, MaxValue and NullDate are copied past the popup settings; ShowToday,
        /// ShowClear, CalendarView, CalendarTimeProperties and the other calendar settings keep
        /// their own values.
        /// </summary>
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemDateEdit d) { MinValue = d.MinValue; MaxValue = d.MaxValue; NullDate = d.NullDate; }
        }
    }

    public class RepositoryItemTimeEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemTimeEdit()
        {
            DisplayFormat.FormatType = FormatType.DateTime; DisplayFormat.FormatString = "T";
            EditFormat.FormatType = FormatType.DateTime; EditFormat.FormatString = "T";
            Mask.MaskType = MaskType.DateTime; Mask.EditMask = "T";
        }
        public override string EditorTypeName => "TimeEdit";
        public override BaseEdit CreateEditor() { var e = new TimeEdit(); e.Properties.Assign(this); return e; }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        public RepositoryItemSpinEdit() { }
        public override string EditorTypeName => "SpinEdit";
        public decimal MinValue { get; set; }
        public decimal MaxValue { get; set; }
        public decimal Increment { get; set; } = 1m;
        public bool IsFloatValue { get; set; } = true;
        public bool AllowNullInput { get; set; }
        /// <summary>Keeps a value inside MinValue..MaxValue; with both at 0 there is no limit.</summary>
        public decimal CheckMinMax(decimal v)
        {
            if (MinValue == 0 && MaxValue == 0) return v;
            if (v < MinValue) return MinValue;
            if (v > MaxValue) return MaxValue;
            return v;
        }
        public override BaseEdit CreateEditor() { var e = new SpinEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemSpinEdit s) { MinValue = s.MinValue; MaxValue = s.MaxValue; Increment = s.Increment; IsFloatValue = s.IsFloatValue; }
        }
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public override string EditorTypeName => "MemoEdit";
        public ScrollBars ScrollBars { get; set; } = ScrollBars.Vertical;
        public bool WordWrap { get; set; } = true;
        public bool AcceptsReturn { get; set; } = true;
        public bool AcceptsTab { get; set; }
        ContextMenuStrip contextMenu;
        /// <summary>The menu a right-click on the memo opens.</summary>
        public ContextMenuStrip ContextMenuStrip { get => contextMenu; set { contextMenu = value; if (OwnerEdit != null) OwnerEdit.ContextMenuStrip = value; } }
        public override BaseEdit CreateEditor() { var e = new MemoEdit(); e.Properties.Assign(this); return e; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        string caption = "";
        public RepositoryItemCheckEdit() { }
        public override string EditorTypeName => "CheckEdit";
        public bool FullFocusRect { get; set; }
        public event System.Windows.Forms.MouseEventHandler MouseWheel;
        internal void RaiseMouseWheel(object sender, System.Windows.Forms.MouseEventArgs e) => MouseWheel?.Invoke(sender, e);
        public string Caption { get => caption; set { caption = value ?? ""; OnPropertiesChanged(); } }
        /// <summary>Kept as set; the editor keeps the size its designer gives it.</summary>
        public bool AutoWidth { get; set; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }
        public bool AllowGrayed { get; set; }
        public CheckStyles CheckStyle { get; set; }
        public HorzAlignment GlyphAlignment { get; set; }
        public VertAlignment GlyphVAlignment { get; set; }
        /// <summary>The newer name of GlyphVAlignment.</summary>
        public VertAlignment GlyphVerticalAlignment { get => GlyphVAlignment; set => GlyphVAlignment = value; }
        public int RadioGroupIndex { get; set; } = -1;
        public event EventHandler CheckedChanged;
        public event EventHandler CheckStateChanged;
        internal void RaiseCheckedChanged(object s) => CheckedChanged?.Invoke(s, EventArgs.Empty);
        internal void RaiseCheckStateChanged(object s) => CheckStateChanged?.Invoke(s, EventArgs.Empty);
        /// <summary>Maps an edit value onto a check state.</summary>
        public CheckState GetStateByValue(object value)
        {
            if (Equals(value, ValueChecked) || (value is bool b && b && ValueChecked is bool)) return CheckState.Checked;
            if (Equals(value, ValueUnchecked) || value == null || value is DBNull) return AllowGrayed && (value == null || value is DBNull) ? CheckState.Indeterminate : CheckState.Unchecked;
            return AllowGrayed ? CheckState.Indeterminate : CheckState.Unchecked;
        }
        public object GetValueByState(CheckState state) =>
            state == CheckState.Checked ? ValueChecked : state == CheckState.Unchecked ? ValueUnchecked : ValueGrayed;
        protected override string DefaultDisplayText(object editValue) => GetStateByValue(editValue) == CheckState.Checked ? "Checked" : "Unchecked";
        public ViewInfo.CheckEditViewInfo CreateViewInfo() => new ViewInfo.CheckEditViewInfo(this);
        public Drawing.CheckEditPainter CreatePainter() => new Drawing.CheckEditPainter();
        public override BaseEdit CreateEditor() { var e = new CheckEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemCheckEdit c) { caption = c.caption; ValueChecked = c.ValueChecked; ValueUnchecked = c.ValueUnchecked; AllowGrayed = c.AllowGrayed; }
        }
    }

    /// <summary>A collection of repository items kept by a grid.</summary>
    public class RepositoryItemCollection : System.Collections.CollectionBase
    {
        public RepositoryItem this[int index] => (RepositoryItem)List[index];
        public int Add(RepositoryItem item) => List.Add(item);
        /// <summary>Adds a new item of the editor named ("ImageComboBoxEdit" ...) and returns it.</summary>
        public RepositoryItem Add(string editorName) { var i = RepositoryItemCollectionFactory.Create(editorName); if (i != null) List.Add(i); return i; }
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) List.Add(i); }
        public bool Contains(RepositoryItem item) => List.Contains(item);
        public void Remove(RepositoryItem item) => List.Remove(item);
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>An editor's mask settings by name.</summary>
    public class MaskSettingsCollection
    {
        readonly System.Collections.Generic.Dictionary<string, object> values = new System.Collections.Generic.Dictionary<string, object>();
        internal System.Action<string, object> Changed;
        public void Set(string name, object value) { values[name] = value; Changed?.Invoke(name, value); }
        public object Get(string name) => values.TryGetValue(name, out var v) ? v : null;
    }
}

namespace DevExpress.Data.Mask
{
    /// <summary>The mask manager a date editor's MaskSettings name for date/time masks.</summary>
    public class DateTimeMaskManager { }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None = 0, DateTime, DateTimeAdvancingCaret, Numeric, RegEx, Regular, Simple, Custom, TimeSpan, DateOnly, TimeOnly }
    public enum AutoCompleteType { Default = 0, None, Strong, Optimistic }

    /// <summary>The input mask of a text editor. Numeric masks turn the typed text into a decimal value,
    /// date masks into a DateTime; RegEx masks refuse text that does not match.</summary>
    public class MaskProperties
    {
        readonly Repository.RepositoryItem owner;
        MaskType type; string editMask = "";
        public MaskProperties() { }
        internal MaskProperties(Repository.RepositoryItem owner) { this.owner = owner; }
        public MaskType MaskType { get => type; set { type = value; owner?.OnPropertiesChanged(); } }
        public string EditMask { get => editMask; set { editMask = value ?? ""; owner?.OnPropertiesChanged(); } }
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool ShowPlaceHolders { get; set; } = true;
        public char PlaceHolder { get; set; } = '_';
        public AutoCompleteType AutoComplete { get; set; }
        public System.Globalization.CultureInfo Culture { get; set; }
    }
}
