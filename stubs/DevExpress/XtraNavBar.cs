// Stand-in for the DevExpress WinForms suite: DevExpress.XtraNavBar (NavBarControl in its navigation-pane form).
// Only the members the project's files call. The group captions are buttons stacked at the control's bottom;
// clicking one makes that group active, and the active group's control container fills the space above.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace DevExpress.XtraNavBar
{
    public enum NavBarGroupStyle { Default = 0, LargeIconsText, SmallIconsText, LargeIconsList, SmallIconsList, ControlContainer }
    public enum NavBarViewKind { Default = 0, ExplorerBar, SideBar, NavigationPane, Skin }

    public class NavBarGroupEventArgs : EventArgs
    {
        public NavBarGroupEventArgs(NavBarGroup group) { Group = group; }
        public NavBarGroup Group { get; }
    }
    public delegate void NavBarGroupEventHandler(object sender, NavBarGroupEventArgs e);

    public class NavBarImageOptions
    {
        public DevExpress.XtraBars.ImageUri ImageUri { get; } = new DevExpress.XtraBars.ImageUri();
        public DevExpress.Utils.Svg.SvgImage SvgImage { get; set; }
        public SvgImageColorizationMode SvgImageColorizationMode { get; set; }
        public Image LargeImage { get; set; }
    }

    /// <summary>The panel that holds a ControlContainer group's controls.</summary>
    public class NavBarGroupControlContainer : Panel { }

    public class NavBarGroup : Component
    {
        string caption = ""; bool visible = true;
        internal NavBarControl Owner;
        internal readonly Button CaptionButton = new Button { Dock = DockStyle.Bottom, Height = 32, TextAlign = ContentAlignment.MiddleLeft, FlatStyle = FlatStyle.Flat };
        public NavBarGroup() { CaptionButton.Click += (s, e) => { if (Owner != null) Owner.ActiveGroup = this; }; }
        public NavBarGroup(string caption) : this() { Caption = caption; }
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public string Caption { get => caption; set { caption = value ?? ""; CaptionButton.Text = caption; } }
        public bool Visible { get => visible; set { visible = value; Owner?.RefreshLayout(); } }
        public bool Expanded { get; set; }
        public int GroupClientHeight { get; set; }
        public NavBarGroupStyle GroupStyle { get; set; }
        public NavBarImageOptions ImageOptions { get; } = new NavBarImageOptions();
        NavBarGroupControlContainer container;
        public NavBarGroupControlContainer ControlContainer { get => container; set { container = value; Owner?.RefreshLayout(); } }
    }

    public class NavBarGroupCollection : IEnumerable<NavBarGroup>
    {
        readonly List<NavBarGroup> list = new List<NavBarGroup>();
        readonly NavBarControl owner;
        internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
        public int Count => list.Count;
        public NavBarGroup this[int index] => list[index];
        public NavBarGroup this[string caption] => list.FirstOrDefault(g => g.Caption == caption);
        public NavBarGroup Add(NavBarGroup group) { if (!list.Contains(group)) { list.Add(group); group.Owner = owner; owner.RefreshLayout(); } return group; }
        public void AddRange(NavBarGroup[] groups) { foreach (var g in groups) Add(g); }
        public void Remove(NavBarGroup group) { if (list.Remove(group)) { group.Owner = null; owner.RefreshLayout(); } }
        public int IndexOf(NavBarGroup group) => list.IndexOf(group);
        public IEnumerator<NavBarGroup> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class NavPaneOptions
    {
        public int ExpandedWidth { get; set; }
    }

    public class NavBarAppearances
    {
        public AppearanceObject Background { get; } = new AppearanceObject();
        public AppearanceObject Item { get; } = new AppearanceObject();
    }

    public class NavBarControl : Control, ISupportInitialize
    {
        NavBarGroup active; int init;
        public NavBarControl() { Groups = new NavBarGroupCollection(this); }
        public NavBarGroupCollection Groups { get; }
        public NavBarAppearances Appearance { get; } = new NavBarAppearances();
        public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
        public NavPaneOptions OptionsNavPane { get; } = new NavPaneOptions();
        public NavBarViewKind PaintStyleKind { get; set; }
        public event NavBarGroupEventHandler ActiveGroupChanged;
        public void BeginInit() => init++;
        public void EndInit() { if (init > 0) init--; RefreshLayout(); }

        /// <summary>The group whose controls are shown; setting it raises ActiveGroupChanged.</summary>
        public NavBarGroup ActiveGroup
        {
            get => active;
            set
            {
                if (active == value) return;
                active = value;
                RefreshLayout();
                // the designer's set-up (between BeginInit and EndInit) raises no event
                if (init == 0) ActiveGroupChanged?.Invoke(this, new NavBarGroupEventArgs(value));
            }
        }

        /// <summary>Caption buttons at the bottom (first group on top); the active group's container fills the rest.</summary>
        internal void RefreshLayout()
        {
            if (init > 0) return;
            SuspendLayout();
            foreach (var g in Groups)
            {
                if (g.CaptionButton.Parent != this) Controls.Add(g.CaptionButton);
                g.CaptionButton.Visible = g.Visible;
                g.CaptionButton.Font = new Font(Font, g == active ? FontStyle.Bold : FontStyle.Regular);
                var c = g.ControlContainer;
                if (c == null) continue;
                if (c.Parent != this) Controls.Add(c);
                c.Dock = DockStyle.Fill;
                c.Visible = g == active && g.Visible;
                if (c.Visible) c.BringToFront();
            }
            // the control at the back is laid out first (lowest): the last group's button ends at the bottom
            foreach (var g in Groups) g.CaptionButton.SendToBack();
            ResumeLayout(true);
        }
    }
}
