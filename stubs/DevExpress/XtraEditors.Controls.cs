// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.Controls (editor buttons, event args,
// list items, calendar). Only the members the project's files call, built on WinForms.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraEditors.Controls
{
    public enum ButtonPredefines { Glyph = 0, Ellipsis, Down, Up, Left, Right, Plus, Minus, Redo, Undo, Close, OK, Delete, Clear, Search, Separator, Combo, DropDown, SpinUp, SpinDown, SpinLeft, SpinRight, DateTimeNavigators, Default }
    public enum EditValueChangedFiringMode { Default = 0, Buffered = 1 }
    public enum TextEditStyles { Standard = 0, DisableTextEditor = 1, HideTextEditor = 2 }
    public enum BorderStyles { Default = 0, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum CheckStyles { Standard = 0, Radio, UserDefined }
    public enum ShowDropDown { SingleClick = 0, DoubleClick, Never }
    public enum HighlightStyle { Default = 0, Skinned, Standard }

    /// <summary>The image of an editor button and where it sits.</summary>
    public class EditorButtonImageOptions
    {
        public DevExpress.Utils.DefaultBoolean AllowGlyphSkinning { get; set; }
        public Image Image { get; set; }
        public ImageLocation Location { get; set; }
        public ImageAlignToText ImageToTextAlignment { get; set; }
        public DevExpress.XtraBars.ImageUri ImageUri { get; } = new DevExpress.XtraBars.ImageUri();
    }

    /// <summary>A button shown at the side of a ButtonEdit.</summary>
    public class EditorButton
    {
        ButtonPredefines kind; string caption = ""; bool visible = true, enabled = true;
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { this.kind = kind; }
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            ImageLocation imageLocation, Image image) : this(kind)
        { this.caption = caption ?? ""; Width = width; this.enabled = enabled; this.visible = visible; IsLeft = isLeft; ImageLocation = imageLocation; Image = image; }
        /// <summary>
        /// The superTip and enableImageTransparency arguments are dropped here, while DevExpress
        /// keeps the super tooltip on the button.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            ImageLocation imageLocation, Image image, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            string toolTip, object tag, Utils.SuperToolTip superTip, bool enableImageTransparency)
            : this(kind, caption, width, enabled, visible, isLeft, imageLocation, image)
        { Shortcut = shortcut; if (appearance != null) Appearance.Assign(appearance); ToolTip = toolTip; Tag = tag; }
        /// <summary>
        /// The hovered, pressed and disabled appearances, superTip and toolTipAnchor are dropped
        /// here; only the normal appearance is copied. DevExpress keeps each of them on the button.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            ImageLocation imageLocation, Image image, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed,
            SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, Utils.SuperToolTip superTip,
            Utils.ToolTipAnchor toolTipAnchor)
            : this(kind, caption, width, enabled, visible, isLeft, imageLocation, image)
        { Shortcut = shortcut; if (appearance != null) Appearance.Assign(appearance); ToolTip = toolTip; Tag = tag; }
        /// <summary>
        /// Only the image and its location are read from imageOptions, and the button's own
        /// ImageOptions stays a new, empty one. DevExpress takes the given options as the button's
        /// ImageOptions.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft,
            EditorButtonImageOptions imageOptions, KeyShortcut shortcut, SerializableAppearanceObject appearance,
            SerializableAppearanceObject appearanceHovered, SerializableAppearanceObject appearancePressed,
            SerializableAppearanceObject appearanceDisabled, string toolTip, object tag, Utils.SuperToolTip superTip,
            Utils.ToolTipAnchor toolTipAnchor)
            : this(kind, caption, width, enabled, visible, isLeft, imageOptions?.Location ?? ImageLocation.Default, imageOptions?.Image,
                  shortcut, appearance, appearanceHovered, appearancePressed, appearanceDisabled, toolTip, tag, superTip, toolTipAnchor) { }
        /// <summary>
        /// As above, the rest of imageOptions, such as AllowGlyphSkinning and ImageToTextAlignment,
        /// is lost, and the ImageOptions property does not reflect the argument.
        /// </summary>
        public EditorButton(ButtonPredefines kind, string caption, int width, bool enabled, bool visible, bool isLeft, EditorButtonImageOptions imageOptions)
            : this(kind, caption, width, enabled, visible, isLeft, imageOptions?.Location ?? ImageLocation.Default, imageOptions?.Image) { }
        internal EditorButtonCollection Collection { get; set; }
        void Changed() => Collection?.RaiseChanged();
        public ButtonPredefines Kind { get => kind; set { kind = value; Changed(); } }
        public string Caption { get => caption; set { caption = value ?? ""; Changed(); } }
        public bool Visible { get => visible; set { visible = value; Changed(); } }
        public bool Enabled { get => enabled; set { enabled = value; Changed(); } }
        /// <summary>
        /// Unlike Kind, Caption, Visible and Enabled, a change to IsLeft, Width, Image,
        /// ImageLocation, ToolTip or Shortcut raises no CollectionChanged here. In DevExpress, the
        /// owning editor updates after these changes too.
        /// </summary>
        public bool IsLeft { get; set; }
        public int Width { get; set; } = -1;
        public Image Image { get; set; }
        public ImageLocation ImageLocation { get; set; }
        public string ToolTip { get; set; }
        public object Tag { get; set; }
        public KeyShortcut Shortcut { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public int Index => Collection == null ? -1 : Collection.IndexOf(this);
        public EditorButtonImageOptions ImageOptions { get; } = new EditorButtonImageOptions();
        /// <summary>Raised when the button is clicked in an editor.</summary>
        public event EventHandler Click;
        internal void RaiseClick(object editor) => Click?.Invoke(editor, EventArgs.Empty);

        /// <summary>Text a WinForms button shows for this kind.</summary>
        internal string DisplayText()
        {
            if (caption.Length > 0) return caption;
            switch (kind)
            {
                case ButtonPredefines.Combo: case ButtonPredefines.Down: case ButtonPredefines.DropDown: case ButtonPredefines.SpinDown: return "\u25BC";
                case ButtonPredefines.Up: case ButtonPredefines.SpinUp: return "\u25B2";
                case ButtonPredefines.Left: case ButtonPredefines.SpinLeft: return "<";
                case ButtonPredefines.Right: case ButtonPredefines.SpinRight: return ">";
                case ButtonPredefines.Plus: return "+";
                case ButtonPredefines.Minus: return "-";
                case ButtonPredefines.Close: case ButtonPredefines.Delete: case ButtonPredefines.Clear: return "x";
                case ButtonPredefines.OK: return "OK";
                case ButtonPredefines.Glyph: return "";
                default: return "...";
            }
        }
    }

    public class EditorButtonCollection : CollectionBase
    {
        public event EventHandler CollectionChanged;
        internal void RaiseChanged() => CollectionChanged?.Invoke(this, EventArgs.Empty);
        public EditorButton this[int index] => (EditorButton)List[index];
        public int Add(EditorButton button) { button.Collection = this; return List.Add(button); }
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) { b.Collection = this; InnerList.Add(b); } RaiseChanged(); }
        public void Insert(int index, EditorButton button) { button.Collection = this; List.Insert(index, button); }
        public void Remove(EditorButton button) => List.Remove(button);
        public int IndexOf(EditorButton button) => List.IndexOf(button);
        public bool Contains(EditorButton button) => List.Contains(button);
        protected override void OnInsertComplete(int index, object value) { RaiseChanged(); }
        protected override void OnRemoveComplete(int index, object value) { RaiseChanged(); }
        protected override void OnClearComplete() { RaiseChanged(); }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);

    public class ChangingEventArgs : CancelEventArgs
    {
        public ChangingEventArgs(object oldValue, object newValue) { OldValue = oldValue; NewValue = newValue; }
        public ChangingEventArgs(object oldValue, object newValue, bool cancel) : base(cancel) { OldValue = oldValue; NewValue = newValue; }
        public object OldValue { get; }
        public object NewValue { get; set; }
    }
    public delegate void ChangingEventHandler(object sender, ChangingEventArgs e);

    public class CloseUpEventArgs : EventArgs
    {
        public CloseUpEventArgs(object value) : this(value, true) { }
        public CloseUpEventArgs(object value, bool acceptValue) : this(value, acceptValue, PopupCloseMode.Normal) { }
        public CloseUpEventArgs(object value, bool acceptValue, PopupCloseMode closeMode) { Value = value; AcceptValue = acceptValue; CloseMode = closeMode; }
        public object Value { get; set; }
        public bool AcceptValue { get; set; }
        public PopupCloseMode CloseMode { get; }
    }
    public delegate void CloseUpEventHandler(object sender, CloseUpEventArgs e);

    public class ClosedEventArgs : EventArgs
    {
        public ClosedEventArgs(PopupCloseMode closeMode) { CloseMode = closeMode; }
        public PopupCloseMode CloseMode { get; }
    }
    public delegate void ClosedEventHandler(object sender, ClosedEventArgs e);

    public class ConvertEditValueEventArgs : EventArgs
    {
        public ConvertEditValueEventArgs(object value) { Value = value; }
        public object Value { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void ConvertEditValueEventHandler(object sender, ConvertEditValueEventArgs e);

    public class CustomDisplayTextEventArgs : EventArgs
    {
        public CustomDisplayTextEventArgs(object value, string displayText) { Value = value; DisplayText = displayText; }
        public object Value { get; }
        public string DisplayText { get; set; }
    }
    public delegate void CustomDisplayTextEventHandler(object sender, CustomDisplayTextEventArgs e);

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; }
        public CheckState State { get; set; }
    }
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);

    public class ItemCheckingEventArgs : CancelEventArgs
    {
        public ItemCheckingEventArgs(int index, CheckState newValue, CheckState oldValue) { Index = index; NewValue = newValue; OldValue = oldValue; }
        public int Index { get; }
        public CheckState NewValue { get; set; }
        public CheckState OldValue { get; }
    }
    public delegate void ItemCheckingEventHandler(object sender, ItemCheckingEventArgs e);

    /// <summary>Items of a combo box editor.</summary>
    public class ComboBoxItemCollection : CollectionBase, System.Collections.Generic.IEnumerable<object>
    {
        System.Collections.Generic.IEnumerator<object> System.Collections.Generic.IEnumerable<object>.GetEnumerator() { foreach (var i in List) yield return i; }
        public object this[int index] { get => List[index]; set => List[index] = value; }
        public int Add(object item) => List.Add(item);
        public void AddRange(object[] items) { foreach (var i in items) List.Add(i); }
        public void AddRange(System.Collections.ICollection items) { foreach (var i in items) List.Add(i); }
        public void Insert(int index, object item) => List.Insert(index, item);
        /// <summary>Removes the item; an item not in the list is ignored.</summary>
        public void Remove(object item) { if (List.Contains(item)) List.Remove(item); }
        public int IndexOf(object item) => List.IndexOf(item);
        public bool Contains(object item) => List.Contains(item);
        /// <summary>
        /// BeginUpdate and EndUpdate do nothing in this stub, so each change still takes effect at
        /// once. In DevExpress, they hold back change notifications until EndUpdate.
        /// </summary>
        public void BeginUpdate() { }
        public void EndUpdate() { }
    }

    /// <summary>An item of a list box.</summary>
    public class ListBoxItem
    {
        public ListBoxItem() { }
        public ListBoxItem(object value) { Value = value; }
        public object Value { get; set; }
        public object Tag { get; set; }
        public override string ToString() => Convert.ToString(Value);
    }

    /// <summary>An item of a checked list box: a value, a caption and a check state.</summary>
    public class CheckedListBoxItem : ListBoxItem
    {
        CheckState state;
        public CheckedListBoxItem() { }
        public CheckedListBoxItem(object value) : base(value) { }
        public CheckedListBoxItem(object value, bool isChecked) : base(value) { state = isChecked ? CheckState.Checked : CheckState.Unchecked; }
        public CheckedListBoxItem(object value, string description) : base(value) { Description = description; }
        public CheckedListBoxItem(object value, string description, CheckState checkState) : this(value, description) { state = checkState; }
        public CheckedListBoxItem(object value, CheckState checkState) : base(value) { state = checkState; }
        public CheckedListBoxItem(object value, string description, object tag) : this(value, description) { Tag = tag; }
        public CheckedListBoxItem(object value, string description, CheckState checkState, bool enabled) : this(value, description, checkState) { Enabled = enabled; }
        internal Action<CheckedListBoxItem> StateChanged;
        public string Description { get; set; }
        public bool Enabled { get; set; } = true;
        public CheckState CheckState { get => state; set { if (state == value) return; state = value; StateChanged?.Invoke(this); } }
        public override string ToString() => Description ?? Convert.ToString(Value);
    }

    /// <summary>A month calendar built on the WinForms MonthCalendar. A click on the today link selects today
    /// and raises TodayClick; a selection change sets EditValue and raises SelectionChanged and DateTimeChanged.</summary>
    public class CalendarControl : MonthCalendar
    {
        object editValue;
        public CalendarControl() { MaxSelectionCount = 1; }
        public event EventHandler DateTimeChanged;
        public event EventHandler SelectionChanged;
        public event EventHandler TodayClick;
        public event EventHandler EditValueChanged;
        public DateTime DateTime
        {
            get => SelectionStart;
            set { SetSelection(value); }
        }
        /// <summary>Selects one date, kept inside MinDate..MaxDate.</summary>
        public void SetSelection(DateTime value)
        {
            if (value < MinDate) value = MinDate;
            if (value > MaxDate) value = MaxDate;
            SetDate(value);
            TakeSelection();
        }
        /// <summary>EditValue follows the selected date.</summary>
        void TakeSelection() { if (!(editValue is DateTime d && d.Date == SelectionStart.Date)) EditValue = SelectionStart.Date; }
        public object EditValue
        {
            get => editValue;
            set { if (Equals(editValue, value)) return; editValue = value; if (value is DateTime d) SetSelection(d); RaiseEditValueChanged(); }
        }
        protected void RaiseEditValueChanged() => EditValueChanged?.Invoke(this, EventArgs.Empty);
        public bool ShowTodayButton { get => ShowToday; set => ShowToday = value; }
        /// <summary>
        /// HighlightTodayCell, HighlightTodayCellWhenSelected and ShowYearNavigationButtons are
        /// only stored here and do not change how the MonthCalendar draws, while DevExpress applies
        /// them.
        /// </summary>
        public DefaultBoolean HighlightTodayCell { get; set; }
        public bool HighlightTodayCellWhenSelected { get; set; }
        public DefaultBoolean ShowYearNavigationButtons { get; set; }
        /// <summary>
        /// A value at or before DateTimePicker.MinimumDateTime, such as DateTime.MinValue, leaves
        /// MinDate as it was. DevExpress takes DateTime.MinValue as no lower limit, but here it
        /// does not clear a limit set earlier.
        /// </summary>
        public DateTime MinValue { get => MinDate; set { if (value > DateTimePicker.MinimumDateTime) MinDate = value; } }
        public DateTime MaxValue { get => MaxDate; set { if (value > DateTimePicker.MinimumDateTime) MaxDate = value; } }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>
        /// BorderStyle, ShowClearButton and AllowAnimatedContentChange are stored only; the
        /// WinForms calendar shows no clear button and takes no border or animation from them.
        /// </summary>
        public BorderStyles BorderStyle { get; set; }
        public bool ShowClearButton { get; set; }
        public bool AllowAnimatedContentChange { get; set; }
        /// <summary>
        /// These time-edit settings are only held; the calendar shows no time editor, unlike a
        /// DevExpress CalendarControl that is set to show one.
        /// </summary>
        public Repository.RepositoryItemTimeEdit CalendarTimeProperties { get; } = new Repository.RepositoryItemTimeEdit();
        public Repository.CalendarSelectionMode SelectionMode
        {
            get => MaxSelectionCount == 1 ? Repository.CalendarSelectionMode.Single : Repository.CalendarSelectionMode.Multiple;
            // Multiple maps to the MonthCalendar's MaxSelectionCount of 366, so a range selection
            // is capped at that many days. Single maps to 1.
            set => MaxSelectionCount = value == Repository.CalendarSelectionMode.Single ? 1 : 366;
        }
        protected override void OnMouseDown(MouseEventArgs e)
        {
            bool today = HitTest(e.X, e.Y).HitArea == HitArea.TodayLink;
            base.OnMouseDown(e);
            if (today) { SetSelection(DateTime.Today); TodayClick?.Invoke(this, EventArgs.Empty); }
        }
        protected override void OnDateChanged(DateRangeEventArgs drevent)
        {
            base.OnDateChanged(drevent);
            TakeSelection();
            SelectionChanged?.Invoke(this, EventArgs.Empty);
            DateTimeChanged?.Invoke(this, EventArgs.Empty);
        }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum SearchMode { Default = 0, OnlyInPopup, AutoComplete, AutoFilter, AutoSearch }
    /// <summary>The image a picture editor shows until its own image is loaded.</summary>
    public class PictureInitialImageOptions { public System.Drawing.Image Image { get; set; } }
}
