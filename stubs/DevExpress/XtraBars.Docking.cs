// Stand-in for the DevExpress WinForms suite: DevExpress.XtraBars.Docking (DockManager, DockPanel).
// Only the members the project's files call. A DockPanel is a WinForms Panel docked to one side of the
// manager's form (or floated in a tool window); its caption bar closes it, its inner edge resizes it,
// an auto-hidden panel leaves a tab in its side's strip: a click on the tab slides it open, a click on
// the tab again or anywhere outside the panel hides it. Layouts are saved as XML.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using System.Xml.Linq;

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float = 0, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible = 0, Hidden, AutoHide }

    public class DockPanelEventArgs : EventArgs
    {
        public DockPanelEventArgs(DockPanel panel) { Panel = panel; }
        public DockPanel Panel { get; }
    }
    public delegate void DockPanelEventHandler(object sender, DockPanelEventArgs e);

    public class DockPanelCancelEventArgs : DockPanelEventArgs
    {
        public DockPanelCancelEventArgs(DockPanel panel) : base(panel) { }
        public bool Cancel { get; set; }
    }

    /// <summary>Raised while the user drags a panel's edge; Cancel keeps the old size.</summary>
    public class SizingEventArgs : DockPanelCancelEventArgs
    {
        public SizingEventArgs(DockPanel panel, Size newSize) : base(panel) { NewSize = newSize; }
        public Size NewSize { get; }
    }
    public delegate void SizingEventHandler(object sender, SizingEventArgs e);

    public class EndDockingEventArgs : DockPanelEventArgs
    {
        public EndDockingEventArgs(DockPanel panel, bool canceled) : base(panel) { Canceled = canceled; }
        public bool Canceled { get; }
    }
    public delegate void EndDockingEventHandler(object sender, EndDockingEventArgs e);

    /// <summary>The strip at one side of the form that holds that side's auto-hidden panels.</summary>
    public class AutoHideContainer : FlowLayoutPanel
    {
        public DockingStyle Position { get; internal set; }
    }

    public class AutoHideContainerEventArgs : EventArgs
    {
        public AutoHideContainerEventArgs(AutoHideContainer container) { Container = container; }
        public AutoHideContainer Container { get; }
        public DockingStyle Position => Container.Position;
    }
    public delegate void AutoHideContainerEventHandler(object sender, AutoHideContainerEventArgs e);

    /// <summary>A list of panels (the manager's panels, its root panels, or a panel's children).</summary>
    public class DockPanelCollection : IEnumerable<DockPanel>
    {
        readonly List<DockPanel> list = new List<DockPanel>();
        public int Count => list.Count;
        public DockPanel this[int index] => list[index];
        public DockPanel this[string text] => list.FirstOrDefault(p => p.Text == text);
        public bool Contains(DockPanel panel) => list.Contains(panel);
        public int IndexOf(DockPanel panel) => list.IndexOf(panel);
        public void Add(DockPanel panel) { if (panel != null && !list.Contains(panel)) list.Add(panel); }
        public void AddRange(DockPanel[] panels) { foreach (var p in panels) Add(p); }
        internal void Remove(DockPanel panel) => list.Remove(panel);
        public IEnumerator<DockPanel> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    /// <summary>Keeps the dock panels of a form.</summary>
    public class DockManager : Component, ISupportInitialize
    {
        Control form;
        readonly Dictionary<DockingStyle, AutoHideContainer> autoHide = new Dictionary<DockingStyle, AutoHideContainer>();
        public DockManager() { }
        public DockManager(IContainer container) : this() { container?.Add(this); }
        public DockPanelCollection Panels { get; } = new DockPanelCollection();
        public DockPanelCollection RootPanels { get; } = new DockPanelCollection();
        /// <summary>The type names of controls that stay at the form's outer edges (bars, status strips).</summary>
        public List<string> TopZIndexControls { get; } = new List<string>();
        public object MenuManager { get; set; }
        public event DockPanelEventHandler ClosedPanel;
        public event DockPanelEventHandler ClosingPanel;
        public event AutoHideContainerEventHandler CreateAutoHideContainer;
        public event EndDockingEventHandler EndDocking;
        public event SizingEventHandler Sizing;
        public void BeginInit() { }
        public void EndInit() { }

        /// <summary>The control that hosts the panels.</summary>
        public Control Form
        {
            get => form;
            set
            {
                if (form == value) return;
                var old = form; form = value;
                if (old != null) old.Layout -= FitPanels;
                if (form != null) form.Layout += FitPanels;
                foreach (var p in RootPanels) { if (p.Parent == old) old?.Controls.Remove(p); p.Place(); }
            }
        }

        bool fitting;
        /// <summary>The panels shown on the form's sides share its room: where those of one axis (top and bottom, or left
        /// and right) want more than three quarters of what the form's other docked controls leave, each gets its share
        /// in proportion to its own size (kept for when there is room again), so that none lies over another.</summary>
        void FitPanels(object sender, LayoutEventArgs e)
        {
            if (fitting || form == null || !form.Visible) return;
            fitting = true;
            try
            {
                foreach (var across in new[] { false, true })
                {
                    Func<Control, bool> onAxis = c => across ? c.Dock == System.Windows.Forms.DockStyle.Left || c.Dock == System.Windows.Forms.DockStyle.Right
                                                             : c.Dock == System.Windows.Forms.DockStyle.Top || c.Dock == System.Windows.Forms.DockStyle.Bottom;
                    var panels = RootPanels.Where(p => p.Parent == form && p.Visibility == DockVisibility.Visible && onAxis(p)).ToList();
                    int room = (across ? form.DisplayRectangle.Width : form.DisplayRectangle.Height)
                               - form.Controls.Cast<Control>().Where(c => c.Visible && !panels.Contains(c as DockPanel) && onAxis(c)).Sum(c => across ? c.Width : c.Height);
                    int want = panels.Sum(p => p.OwnLength);
                    double share = want > 0 && want > room * 3 / 4 ? Math.Max(room * 3 / 4, 0) / (double)want : 1;
                    foreach (var p in panels) p.FitTo((int)(p.OwnLength * share));
                }
            }
            finally { fitting = false; }
        }

        /// <summary>Makes a new root panel docked to that side of the form.</summary>
        public DockPanel AddPanel(DockingStyle dock)
        {
            var p = new DockPanel { Manager = this };
            Panels.Add(p); RootPanels.Add(p);
            p.Dock = dock;
            return p;
        }

        public void RemovePanel(DockPanel panel)
        {
            if (panel == null) return;
            foreach (var c in panel.ChildPanels.ToList()) RemovePanel(c);
            panel.FloatForm?.Close();
            panel.Parent?.Controls.Remove(panel);
            Panels.Remove(panel); RootPanels.Remove(panel);
            panel.Manager = null;
        }

        internal void RaiseClosing(DockPanelCancelEventArgs e) => ClosingPanel?.Invoke(this, e);
        internal void RaiseClosed(DockPanel p) => ClosedPanel?.Invoke(this, new DockPanelEventArgs(p));
        internal void RaiseEndDocking(DockPanel p) => EndDocking?.Invoke(this, new EndDockingEventArgs(p, false));
        internal bool RaiseSizing(DockPanel p, Size newSize)
        {
            var e = new SizingEventArgs(p, newSize);
            Sizing?.Invoke(this, e);
            return !e.Cancel;
        }

        /// <summary>The strip that holds the auto-hidden panels of one side, made (and announced) on first use.</summary>
        internal AutoHideContainer GetAutoHideContainer(DockingStyle side)
        {
            if (form == null) return null;
            if (autoHide.TryGetValue(side, out var c) && !c.IsDisposed) return c;
            bool horizontal = side == DockingStyle.Top || side == DockingStyle.Bottom;
            c = new AutoHideContainer { Position = side, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, FlowDirection = horizontal ? FlowDirection.LeftToRight : FlowDirection.TopDown, WrapContents = false };
            c.Dock = side == DockingStyle.Top ? System.Windows.Forms.DockStyle.Top : side == DockingStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : side == DockingStyle.Right ? System.Windows.Forms.DockStyle.Right : System.Windows.Forms.DockStyle.Left;
            form.Controls.Add(c);
            autoHide[side] = c;
            KeepOuterControls();
            CreateAutoHideContainer?.Invoke(this, new AutoHideContainerEventArgs(c));
            return c;
        }

        /// <summary>Fill panels go in front (laid out last); bars and other named controls stay outermost.</summary>
        internal void KeepOuterControls()
        {
            if (form == null) return;
            foreach (var p in RootPanels) if (p.Parent == form && p.Dock == DockingStyle.Fill) p.BringToFront();
            foreach (var c in autoHide.Values) if (c.Parent == form) c.SendToBack();
            foreach (Control c in form.Controls.Cast<Control>().ToList())
                if (TopZIndexControls.Contains(c.GetType().FullName) || c.GetType().BaseType != null && TopZIndexControls.Contains(c.GetType().BaseType.FullName)) c.SendToBack();
        }

        /// <summary>Writes each panel's caption, side, state and size.</summary>
        public void SaveLayoutToXml(string path)
        {
            var root = new XElement("DockLayout",
                Panels.Select(p => new XElement("Panel",
                    new XAttribute("ID", p.ID.ToString()), new XAttribute("Text", p.Text ?? ""),
                    new XAttribute("Dock", p.Dock.ToString()), new XAttribute("Visibility", p.Visibility.ToString()),
                    new XAttribute("Width", p.Width), new XAttribute("Height", p.Height),
                    new XAttribute("X", p.FloatLocation.X), new XAttribute("Y", p.FloatLocation.Y))));
            new XDocument(root).Save(path);
        }

        /// <summary>Reads a layout written by SaveLayoutToXml: a panel of that ID or caption takes the saved
        /// side, state and size; a saved panel that is not here yet is made.</summary>
        public void RestoreLayoutFromXml(string path)
        {
            var doc = XDocument.Load(path);
            if (doc.Root == null || doc.Root.Name != "DockLayout") throw new FormatException("Not a dock layout: " + path);
            foreach (var e in doc.Root.Elements("Panel"))
            {
                Guid.TryParse((string)e.Attribute("ID"), out var id);
                string text = (string)e.Attribute("Text") ?? "";
                var p = Panels.FirstOrDefault(x => x.ID == id) ?? Panels.FirstOrDefault(x => x.Text == text);
                var dock = (DockingStyle)Enum.Parse(typeof(DockingStyle), (string)e.Attribute("Dock"));
                if (p == null) { p = AddPanel(dock); p.ID = id == Guid.Empty ? p.ID : id; p.Text = text; }
                p.FloatLocation = new Point((int?)e.Attribute("X") ?? 0, (int?)e.Attribute("Y") ?? 0);
                p.Size = new Size((int?)e.Attribute("Width") ?? p.Width, (int?)e.Attribute("Height") ?? p.Height);
                p.Dock = dock;
                p.Visibility = (DockVisibility)Enum.Parse(typeof(DockVisibility), (string)e.Attribute("Visibility"));
            }
        }
    }

    /// <summary>The panel inside a DockPanel that holds its controls.</summary>
    public class ControlContainer : Panel { }

    /// <summary>A docked tool window: a panel with a caption bar that hosts the controls added to it.</summary>
    public class DockPanel : Panel, IMessageFilter
    {
        const int CaptionHeight = 22, Grip = 5;
        DockingStyle dock = DockingStyle.Float;
        DockVisibility visibility = DockVisibility.Visible;
        Size fullSize = new Size(200, 200);
        bool slidOpen, sizing; Point sizeStart; Size sizeStartSize;
        internal Form FloatForm;
        internal readonly DockPanelCollection ChildPanels = new DockPanelCollection();

        readonly ControlContainer container = new ControlContainer { Dock = System.Windows.Forms.DockStyle.Fill };
        Size minimumSize;

        public DockPanel()
        {
            Padding = new Padding(0, CaptionHeight, 0, 0);
            Size = fullSize;
            SetStyle(ControlStyles.ResizeRedraw | ControlStyles.OptimizedDoubleBuffer, true);
            base.Controls.Add(container);
        }
        /// <summary>The controls put in the panel go into its ControlContainer (a form shown inside it,
        /// without its frame); the panels docked inside it stay its own children.</summary>
        protected override ControlCollection CreateControlsInstance() => new HostControls(this);
        class HostControls : ControlCollection
        {
            readonly DockPanel panel;
            public HostControls(DockPanel owner) : base(owner) { panel = owner; }
            public override void Add(Control value)
            {
                if (value is DockPanel || value is ControlContainer || panel.container == null) { base.Add(value); return; }
                if (value is Form f && f.TopLevel) { f.TopLevel = false; f.FormBorderStyle = FormBorderStyle.None; f.Visible = true; }
                panel.container.Controls.Add(value);
            }
            public override void Remove(Control value)
            {
                if (value != null && value.Parent == panel.container) panel.container.Controls.Remove(value); else base.Remove(value);
            }
        }

        /// <summary>The least size of the panel's floating window; a docked panel takes the room its side gives it.</summary>
        public new Size MinimumSize
        {
            get => minimumSize;
            set { minimumSize = value; if (FloatForm != null) FloatForm.MinimumSize = value; }
        }
        public Guid ID { get; set; } = Guid.NewGuid();
        public DockManager Manager { get; internal set; }
        public DockManager DockManager => Manager;
        /// <summary>The panel this one is docked inside, or null for a root panel.</summary>
        public DockPanel ParentPanel { get; private set; }
        /// <summary>The panels docked inside this one.</summary>
        public int Count => ChildPanels.Count;
        public DockPanel this[int index] => ChildPanels[index];
        public Point FloatLocation { get; set; }
        public Size FloatSize { get => fullSize; set => fullSize = value; }
        public override string Text { get => base.Text; set { base.Text = value; if (FloatForm != null) FloatForm.Text = value; Invalidate(); } }

        /// <summary>The side of the form the panel is docked to (Float: its own tool window).</summary>
        public new DockingStyle Dock
        {
            get => dock;
            set { if (dock == value && (Parent != null || FloatForm != null)) return; dock = value; Place(); }
        }

        public DockVisibility Visibility
        {
            get => visibility;
            set
            {
                if (visibility == value) return;
                visibility = value;
                Place();
            }
        }

        /// <summary>Docks a panel inside this one (filling it with the others, in a row).</summary>
        public DockPanel AddPanel()
        {
            var p = new DockPanel { Manager = Manager, ParentPanel = this, dock = DockingStyle.Fill };
            ChildPanels.Add(p); Manager?.Panels.Add(p);
            Controls.Add(p);
            base.Controls.SetChildIndex(p, 0);
            p.SetDock(System.Windows.Forms.DockStyle.Fill);
            return p;
        }

        /// <summary>Docks the panel; its fill container leaves the grip edge (the inner side) free, so the user can drag it.</summary>
        void SetDock(System.Windows.Forms.DockStyle d)
        {
            base.Dock = d;
            Padding = new Padding(d == System.Windows.Forms.DockStyle.Right ? Grip : 0, CaptionHeight, d == System.Windows.Forms.DockStyle.Left ? Grip : 0, d == System.Windows.Forms.DockStyle.Top ? Grip : 0);
        }

        /// <summary>Puts the panel where its side and state say.</summary>
        internal void Place()
        {
            if (ParentPanel != null) { base.Visible = visibility != DockVisibility.Hidden; return; }
            var form = Manager?.Form;
            if (dock == DockingStyle.Float)
            {
                if (Parent != null && Parent != FloatForm) Parent.Controls.Remove(this);
                if (visibility == DockVisibility.Hidden) { FloatForm?.Hide(); return; }
                if (FloatForm == null || FloatForm.IsDisposed)
                {
                    FloatForm = new Form { FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, Text = Text, StartPosition = FormStartPosition.Manual, Location = FloatLocation, ClientSize = fullSize, MinimumSize = minimumSize };
                    FloatForm.FormClosing += (s, e) => { if (e.CloseReason == CloseReason.UserClosing) { e.Cancel = true; Close(); } };
                }
                SetDock(System.Windows.Forms.DockStyle.Fill);
                if (Parent != FloatForm) FloatForm.Controls.Add(this);
                base.Visible = true;
                if (form?.FindForm() is Form owner && FloatForm.Owner == null && owner != FloatForm) FloatForm.Owner = owner;
                if (form != null && form.IsHandleCreated) FloatForm.Show();
                return;
            }
            if (FloatForm != null) { FloatForm.Controls.Remove(this); FloatForm.Hide(); }
            if (form == null) { SetDock(ToWinForms(dock)); base.Visible = visibility != DockVisibility.Hidden; return; }
            // The form lays the panel out once its new state is whole: laid out step by step (its tab leaving the strip,
            // its side, size, visibility, z-order), each step would resize the other panels of its side on the way.
            form.SuspendLayout();
            try
            {
                if (visibility == DockVisibility.AutoHide && dock != DockingStyle.Fill)
                {
                    var strip = Manager.GetAutoHideContainer(dock);
                    if (Parent != form) { Parent?.Controls.Remove(this); form.Controls.Add(this); }
                    strip?.Controls.Remove(StripButton);
                    strip?.Controls.Add(StripButton);
                    StripButton.Text = Text;
                    slidOpen = false;
                }
                else
                {
                    StripButton.Parent?.Controls.Remove(StripButton);
                    if (Parent != form) { Parent?.Controls.Remove(this); form.Controls.Add(this); }
                }
                SetDock(ToWinForms(dock));
                ApplySize();
                base.Visible = visibility == DockVisibility.Visible || visibility == DockVisibility.AutoHide && slidOpen;
                Manager.KeepOuterControls();
            }
            finally { form.ResumeLayout(); }
        }

        Button stripButton;
        /// <summary>The caption button an auto-hidden panel leaves in its side's strip; clicking it slides the panel open or shut.</summary>
        Button StripButton
        {
            get
            {
                if (stripButton != null) return stripButton;
                stripButton = new Button { AutoSize = true, FlatStyle = FlatStyle.Flat, Margin = new Padding(1) };
                stripButton.Click += (s, e) => { if (slidOpen) HideSliding(); else ShowSliding(); };
                return stripButton;
            }
        }

        bool fitted;
        int fitLength = -1;
        /// <summary>The panel's own length across its side (its width on the left or right, else its height).</summary>
        internal int OwnLength => dock == DockingStyle.Left || dock == DockingStyle.Right ? fullSize.Width : fullSize.Height;
        /// <summary>Gives the panel the length its side has room for, keeping its own size.</summary>
        internal void FitTo(int length)
        {
            fitted = true; fitLength = length;
            if (dock == DockingStyle.Left || dock == DockingStyle.Right) base.Width = length; else base.Height = length;
            fitted = false;
        }

        void ApplySize()
        {
            if (dock == DockingStyle.Left || dock == DockingStyle.Right) base.Width = fullSize.Width;
            else if (dock == DockingStyle.Top || dock == DockingStyle.Bottom) base.Height = fullSize.Height;
        }

        protected override void OnSizeChanged(EventArgs e)
        {
            base.OnSizeChanged(e);
            if (fitted) return;
            // A length the side gave it (the form's layout changing only its other side) stays not its own.
            if (dock == DockingStyle.Left || dock == DockingStyle.Right) { if (Width != fitLength) fullSize.Width = Width; }
            else if (dock == DockingStyle.Top || dock == DockingStyle.Bottom) { if (Height != fitLength) fullSize.Height = Height; }
            else if (dock == DockingStyle.Float) fullSize = Size;
        }

        static System.Windows.Forms.DockStyle ToWinForms(DockingStyle d) =>
            d == DockingStyle.Top ? System.Windows.Forms.DockStyle.Top : d == DockingStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom :
            d == DockingStyle.Left ? System.Windows.Forms.DockStyle.Left : d == DockingStyle.Right ? System.Windows.Forms.DockStyle.Right :
            System.Windows.Forms.DockStyle.Fill;

        /// <summary>Makes a hidden panel visible again (an auto-hidden one slides open).</summary>
        public new void Show()
        {
            if (visibility == DockVisibility.Hidden) Visibility = DockVisibility.Visible;
            else if (visibility == DockVisibility.AutoHide) ShowSliding();
            else Place();
        }
        public new void Hide() => Visibility = DockVisibility.Hidden;

        /// <summary>Hides the panel as its caption's close button does, raising ClosingPanel and ClosedPanel.</summary>
        public void Close()
        {
            var e = new DockPanelCancelEventArgs(this);
            Manager?.RaiseClosing(e);
            if (e.Cancel) return;
            Visibility = DockVisibility.Hidden;
            Manager?.RaiseClosed(this);
        }

        public void ShowSliding()
        {
            if (visibility != DockVisibility.AutoHide || slidOpen) return;
            slidOpen = true; base.Visible = true; BringToFront(); Application.AddMessageFilter(this);
        }
        public void HideSliding()
        {
            if (visibility != DockVisibility.AutoHide || !slidOpen) return;
            slidOpen = false; base.Visible = false; Application.RemoveMessageFilter(this);
        }

        /// <summary>A slid-open panel hides when a mouse button goes down outside it and its tab.</summary>
        bool IMessageFilter.PreFilterMessage(ref Message m)
        {
            if ((m.Msg == 0x201 || m.Msg == 0x204) && Control.FromHandle(m.HWnd) is Control c && c != this && c != stripButton && !Contains(c)) HideSliding();
            return false;
        }

        Rectangle CloseBox => new Rectangle(Width - CaptionHeight, 2, CaptionHeight - 4, CaptionHeight - 4);
        Rectangle PinBox => new Rectangle(Width - 2 * CaptionHeight, 2, CaptionHeight - 4, CaptionHeight - 4);

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            var cap = new Rectangle(0, 0, Width, CaptionHeight);
            e.Graphics.FillRectangle(SystemBrushes.ActiveCaption, cap);
            TextRenderer.DrawText(e.Graphics, Text, Font, new Rectangle(4, 0, Width - 2 * CaptionHeight - 4, CaptionHeight), SystemColors.ActiveCaptionText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left | TextFormatFlags.EndEllipsis);
            TextRenderer.DrawText(e.Graphics, "\u00D7", Font, CloseBox, SystemColors.ActiveCaptionText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
            if (dock != DockingStyle.Float && dock != DockingStyle.Fill)
                TextRenderer.DrawText(e.Graphics, visibility == DockVisibility.AutoHide ? "\u25A1" : "\u25A0", Font, PinBox, SystemColors.ActiveCaptionText, TextFormatFlags.HorizontalCenter | TextFormatFlags.VerticalCenter);
        }

        /// <summary>True where the point is on the inner edge that resizes the panel.</summary>
        bool OnGrip(Point p) =>
            dock == DockingStyle.Left ? p.X >= Width - Grip : dock == DockingStyle.Right ? p.X < Grip :
            dock == DockingStyle.Top ? p.Y >= Height - Grip : dock == DockingStyle.Bottom ? p.Y < Grip : false;

        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left) return;
            if (CloseBox.Contains(e.Location)) { Close(); return; }
            if (dock != DockingStyle.Float && dock != DockingStyle.Fill && PinBox.Contains(e.Location))
            {
                Visibility = visibility == DockVisibility.AutoHide ? DockVisibility.Visible : DockVisibility.AutoHide;
                Manager?.RaiseEndDocking(this);
                return;
            }
            if (OnGrip(e.Location)) { sizing = true; sizeStart = MousePosition; sizeStartSize = Size; Capture = true; }
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!sizing)
            {
                Cursor = OnGrip(e.Location) ? (dock == DockingStyle.Left || dock == DockingStyle.Right ? Cursors.VSplit : Cursors.HSplit) : Cursors.Default;
                return;
            }
            int dx = MousePosition.X - sizeStart.X, dy = MousePosition.Y - sizeStart.Y;
            var size = sizeStartSize;
            if (dock == DockingStyle.Left) size.Width += dx; else if (dock == DockingStyle.Right) size.Width -= dx;
            else if (dock == DockingStyle.Top) size.Height += dy; else if (dock == DockingStyle.Bottom) size.Height -= dy;
            size = new Size(Math.Max(size.Width, 20), Math.Max(size.Height, 20));
            if (size != Size && (Manager == null || Manager.RaiseSizing(this, size))) Size = size;
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            base.OnMouseUp(e);
            if (!sizing) return;
            sizing = false; Capture = false;
            Manager?.RaiseEndDocking(this);
        }
    }
}
