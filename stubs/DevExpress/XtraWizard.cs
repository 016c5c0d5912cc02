// Stand-in for the DevExpress WinForms suite: DevExpress.XtraWizard (WizardControl and its pages). Only the
// members the project's files call. The wizard is a WinForms control that shows one page at a time above a row
// of Back / Next / Finish / Cancel buttons; Back and Next move through Pages.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraWizard
{
    public enum WizardStyle { Wizard97 = 0, WizardAero }
    public enum Direction { Forward = 0, Backward }

    /// <summary>A page of a wizard; its Text is the page's title.</summary>
    public class BaseWizardPage : Panel
    {
        public BaseWizardPage() { Visible = false; }
        public WizardControl Owner => Parent as WizardControl;
        public bool AllowNext { get; set; } = true;
        public bool AllowBack { get; set; } = true;
    }

    public class WizardPage : BaseWizardPage
    {
        /// <summary>
        /// Stored only and never drawn in this stub, unlike DevExpress, where the page header shows
        /// this text under the page title.
        /// </summary>
        public string DescriptionText { get; set; } = "";
    }

    public class WelcomeWizardPage : BaseWizardPage
    {
        /// <summary>
        /// Never drawn in this stub, unlike DevExpress, where the welcome page shows this text
        /// above the buttons.
        /// </summary>
        public string ProceedText { get; set; } = "";
    }

    public class CompletionWizardPage : BaseWizardPage
    {
        public string ProceedText { get; set; } = "";
    }

    public class WizardPageChangedEventArgs : EventArgs
    {
        public WizardPageChangedEventArgs(BaseWizardPage prevPage, BaseWizardPage page, Direction direction) { PrevPage = prevPage; Page = page; Direction = direction; }
        public BaseWizardPage PrevPage { get; }
        public BaseWizardPage Page { get; }
        public Direction Direction { get; }
    }
    public delegate void WizardPageChangedEventHandler(object sender, WizardPageChangedEventArgs e);

    /// <summary>One of the wizard's command buttons, as the CustomizeCommandButtons handler sees it.</summary>
    public class WizardButton
    {
        internal readonly Button Button;
        internal WizardButton(Button button) { Button = button; }
        public bool Visible { get => Button.Visible; set => Button.Visible = value; }
        public bool Enabled { get => Button.Enabled; set => Button.Enabled = value; }
        public string Text { get => Button.Text; set => Button.Text = value; }
    }

    public class CustomizeCommandButtonsEventArgs : EventArgs
    {
        internal CustomizeCommandButtonsEventArgs(WizardControl owner, BaseWizardPage page)
        {
            Page = page;
            PrevButton = new WizardButton(owner.prev); NextButton = new WizardButton(owner.next);
            FinishButton = new WizardButton(owner.finish); CancelButton = new WizardButton(owner.cancel);
        }
        public BaseWizardPage Page { get; }
        public WizardButton PrevButton { get; }
        public WizardButton NextButton { get; }
        public WizardButton FinishButton { get; }
        public WizardButton CancelButton { get; }
    }
    public delegate void CustomizeCommandButtonsEventHandler(object sender, CustomizeCommandButtonsEventArgs e);

    public class WizardPageCollection : IEnumerable<BaseWizardPage>
    {
        readonly List<BaseWizardPage> list = new List<BaseWizardPage>();
        readonly WizardControl owner;
        internal WizardPageCollection(WizardControl owner) { this.owner = owner; }
        public int Count => list.Count;
        public BaseWizardPage this[int index] => list[index];
        public int IndexOf(BaseWizardPage page) => list.IndexOf(page);
        public bool Contains(BaseWizardPage page) => list.Contains(page);
        public void Add(BaseWizardPage page) { if (page == null || list.Contains(page)) return; list.Add(page); owner.PageAdded(page); }
        public void AddRange(BaseWizardPage[] pages) { foreach (var p in pages) Add(p); }
        /// <summary>Takes the page out of the wizard; a shown page gives way to its neighbour.</summary>
        public void Remove(BaseWizardPage page)
        {
            int i = list.IndexOf(page);
            if (i < 0) return;
            list.RemoveAt(i);
            owner.PageRemoved(page, i);
        }
        public IEnumerator<BaseWizardPage> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class WizardControl : Control, ISupportInitialize
    {
        const int ButtonRowHeight = 44;
        internal readonly Button prev = new Button { Text = "< Back", AutoSize = true };
        internal readonly Button next = new Button { Text = "Next >", AutoSize = true };
        internal readonly Button finish = new Button { Text = "Finish", AutoSize = true };
        internal readonly Button cancel = new Button { Text = "Cancel", AutoSize = true };
        readonly FlowLayoutPanel buttonRow = new FlowLayoutPanel { FlowDirection = FlowDirection.RightToLeft, Dock = DockStyle.Bottom, Height = ButtonRowHeight, Padding = new Padding(6) };
        BaseWizardPage selected; int init;

        public WizardControl()
        {
            Pages = new WizardPageCollection(this);
            buttonRow.Controls.AddRange(new Control[] { cancel, finish, next, prev });
            Controls.Add(buttonRow);
            // In this stub, Back and Next change the page at once by index. DevExpress first
            // raises its PrevClick and NextClick events, and a handler there can stop the move.
            prev.Click += (s, e) => { if (SelectedPageIndex > 0) SelectedPageIndex--; };
            next.Click += (s, e) => { if (SelectedPageIndex < Pages.Count - 1) SelectedPageIndex++; };
            finish.Click += (s, e) => FinishClick?.Invoke(this, new CancelEventArgs());
            cancel.Click += (s, e) => CancelClick?.Invoke(this, new CancelEventArgs());
        }

        public WizardPageCollection Pages { get; }
        /// <summary>
        /// In this stub the style is only stored and the look never changes, unlike DevExpress,
        /// where WizardAero gives the Aero layout.
        /// </summary>
        public WizardStyle WizardStyle { get; set; }
        public bool ShowBackButton { get => prev.Visible; set => prev.Visible = value; }
        public event WizardPageChangedEventHandler SelectedPageChanged;
        public event CustomizeCommandButtonsEventHandler CustomizeCommandButtons;
        public event CancelEventHandler FinishClick;
        public event CancelEventHandler CancelClick;
        public void BeginInit() => init++;
        /// <summary>Ends the designer's set-up: the first page is shown (without a SelectedPageChanged) if none was chosen.</summary>
        public void EndInit() { if (init > 0) init--; if (selected == null && Pages.Count > 0) selected = Pages[0]; ShowPage(); }

        public BaseWizardPage SelectedPage
        {
            get => selected;
            set
            {
                // No SelectedPageChanging event is raised before the switch in this stub, unlike
                // DevExpress, where a handler can cancel the page change.
                if (value == selected || value != null && !Pages.Contains(value)) return;
                var old = selected;
                selected = value;
                ShowPage();
                int o = old == null ? -1 : Pages.IndexOf(old), n = value == null ? -1 : Pages.IndexOf(value);
                SelectedPageChanged?.Invoke(this, new WizardPageChangedEventArgs(old, value, n >= o ? Direction.Forward : Direction.Backward));
            }
        }

        public int SelectedPageIndex
        {
            get => selected == null ? -1 : Pages.IndexOf(selected);
            set { if (value >= 0 && value < Pages.Count) SelectedPage = Pages[value]; }
        }

        internal void PageAdded(BaseWizardPage page)
        {
            if (page.Parent != this) Controls.Add(page);
            if (init == 0 && selected == null) SelectedPage = page; else ShowPage();
        }

        internal void PageRemoved(BaseWizardPage page, int index)
        {
            page.Visible = false;
            if (page.Parent == this) Controls.Remove(page);
            if (page == selected) { selected = null; SelectedPageIndex = Math.Min(index, Pages.Count - 1); }
            ShowPage();
        }

        /// <summary>Shows the selected page in the area the button row and docked controls leave free.</summary>
        void ShowPage()
        {
            if (init > 0) return;
            int i = SelectedPageIndex;
            prev.Enabled = i > 0 && (selected?.AllowBack ?? true);
            next.Enabled = i >= 0 && i < Pages.Count - 1 && (selected?.AllowNext ?? true);
            next.Visible = !(selected is CompletionWizardPage);
            finish.Visible = selected is CompletionWizardPage || i == Pages.Count - 1;
            CustomizeCommandButtons?.Invoke(this, new CustomizeCommandButtonsEventArgs(this, selected));
            foreach (var p in Pages) if (p != selected) p.Visible = false;
            if (selected != null) { selected.Visible = true; selected.BringToFront(); }
            PerformLayout();
        }

        protected override void OnLayout(LayoutEventArgs levent)
        {
            base.OnLayout(levent);
            var r = DisplayRectangle;
            int top = r.Top, bottom = r.Bottom;
            foreach (Control c in Controls)
            {
                if (c is BaseWizardPage || !c.Visible) continue;
                if (c.Dock == DockStyle.Top) top = Math.Max(top, c.Bottom);
                else if (c.Dock == DockStyle.Bottom) bottom = Math.Min(bottom, c.Top);
            }
            r = new Rectangle(r.Left, top, r.Width, Math.Max(0, bottom - top));
            if (selected != null) selected.Bounds = r;
        }
    }
}
