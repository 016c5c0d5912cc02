// Stand-in for the DevExpress WinForms suite: DevExpress.XtraEditors.ProgressBarControl. Only the members the
// project's files call, on a WinForms ProgressBar: Position moves the bar within Properties.Minimum..Maximum.
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemProgressBar : RepositoryItem
    {
        /// <summary>Whether the bar's text is the percent done (else the position).</summary>
        public bool PercentView { get; set; } = true;
        int minimum, maximum = 100;
        public override string EditorTypeName => "ProgressBarControl";
        public int Minimum { get => minimum; set { minimum = value; OnPropertiesChanged(); } }
        public int Maximum { get => maximum; set { maximum = value; OnPropertiesChanged(); } }
        public int Step { get; set; } = 10;
        public bool ShowTitle { get; set; }
        /// <summary>Solid or broken (block) bar; WinForms' bar draws blocks either way.</summary>
        public DevExpress.XtraEditors.Controls.ProgressViewStyle ProgressViewStyle { get; set; }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ProgressViewStyle { Broken, Solid }
}

namespace DevExpress.XtraEditors
{
    public class ProgressBarControl : BaseEdit
    {
        readonly ProgressBar bar;
        public ProgressBarControl()
        {
            bar = new ProgressBar { Dock = DockStyle.Fill };
            Controls.Add(bar);
            ApplyRange();
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemProgressBar();
        public new RepositoryItemProgressBar Properties => (RepositoryItemProgressBar)base.Properties;
        /// <summary>The bar's value, kept within Minimum..Maximum.</summary>
        public int Position
        {
            get => EditValue == null ? Properties.Minimum : Convert.ToInt32(EditValue);
            set => EditValue = Math.Max(Properties.Minimum, Math.Min(Properties.Maximum, value));
        }
        public void Increment(int value) => Position += value;
        void ApplyRange()
        {
            if (bar == null) return;
            bar.Minimum = Math.Min(Properties.Minimum, Properties.Maximum);
            bar.Maximum = Math.Max(Properties.Minimum, Properties.Maximum);
            bar.Value = Math.Max(bar.Minimum, Math.Min(bar.Maximum, Position));
        }
        protected internal override void OnPropertiesChanged() { base.OnPropertiesChanged(); ApplyRange(); }
        protected override void OnEditValueChanged() { ApplyRange(); base.OnEditValueChanged(); }
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e) { }
    }
}
