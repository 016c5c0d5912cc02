// Stand-in for the DevExpress WinForms suite: repository items for rich text (RTF/HTML shown as its text),
// hypertext labels (HTML-like markup shown without its tags) and image pickers, with their editors.
using System;
using System.Drawing;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using DevExpress.XtraRichEdit;

namespace DevExpress.XtraRichEdit
{
    public enum RichEditScrollbarVisibility { Auto = 0, Visible, Hidden }
    public class ScrollbarOptions { public RichEditScrollbarVisibility Visibility { get; set; } }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>A cell or editor holding a document in DocumentFormat; it shows the document's text.</summary>
    public class RepositoryItemRichTextEdit : RepositoryItem
    {
        public override string EditorTypeName => "RichTextEdit";
        public DocumentFormat DocumentFormat { get; set; } = DocumentFormat.Rtf;
        public ScrollbarOptions OptionsVerticalScrollbar { get; } = new ScrollbarOptions();
        public bool ShowCaretInReadOnly { get; set; } = true;
        /// <summary>The plain text of a document held as RTF, HTML or text.</summary>
        public string ToPlainText(object value)
        {
            var s = value as string;
            if (value is byte[] b) s = System.Text.Encoding.UTF8.GetString(b);
            if (string.IsNullOrEmpty(s)) return "";
            if (s.TrimStart().StartsWith("{\\rtf", StringComparison.Ordinal))
                using (var box = new RichTextBox()) { try { box.Rtf = s; return box.Text; } catch (ArgumentException) { return s; } }
            if (DocumentFormat == DocumentFormat.Html || Regex.IsMatch(s, @"<\s*(html|body|p|div|span|br|b|i|font)\b", RegexOptions.IgnoreCase))
                return HtmlTextOf.ToText(s);
            return s;
        }
        protected override string DefaultDisplayText(object editValue) => ToPlainText(editValue);
        public override BaseEdit CreateEditor() { var e = new RichTextEdit(); e.Properties.Assign(this); return e; }
        public override void Assign(RepositoryItem item)
        {
            base.Assign(item);
            if (item is RepositoryItemRichTextEdit r && r != this) { DocumentFormat = r.DocumentFormat; ShowCaretInReadOnly = r.ShowCaretInReadOnly; }
        }
    }

    /// <summary>A label whose text carries simple markup (&lt;b&gt;, &lt;href&gt; ...); it shows the text without tags.</summary>
    public class RepositoryItemHypertextLabel : RepositoryItem
    {
        public override string EditorTypeName => "HypertextLabel";
        protected override string DefaultDisplayText(object editValue) => HtmlTextOf.ToText(Convert.ToString(editValue));
        public override BaseEdit CreateEditor() { var e = new HypertextLabelEdit(); e.Properties.Assign(this); return e; }
    }

    /// <summary>An editor whose value is an image, picked from a file in its drop-down.</summary>
    public class RepositoryItemImageEdit : RepositoryItemPopupBase
    {
        public override string EditorTypeName => "ImageEdit";
        public DevExpress.XtraEditors.Controls.PictureSizeMode SizeMode { get; set; } = DevExpress.XtraEditors.Controls.PictureSizeMode.Zoom;
        protected override string DefaultDisplayText(object editValue) => editValue == null || editValue is DBNull ? NullText : "(Image)";
        public override BaseEdit CreateEditor() { var e = new ImageEdit(); e.Properties.Assign(this); return e; }
    }

    internal static class HtmlTextOf
    {
        /// <summary>Markup to text: line breaks for br/p/div, tags dropped, entities decoded.</summary>
        public static string ToText(string s)
        {
            if (string.IsNullOrEmpty(s)) return "";
            s = Regex.Replace(s, @"<\s*(script|style)[^>]*>.*?<\s*/\s*\1\s*>", "", RegexOptions.IgnoreCase | RegexOptions.Singleline);
            s = Regex.Replace(s, @"<\s*br\s*/?\s*>|<\s*/\s*(p|div)\s*>", "\n", RegexOptions.IgnoreCase);
            s = Regex.Replace(s, "<[^>]*>", "");
            return System.Net.WebUtility.HtmlDecode(s).Trim();
        }
    }
}

namespace DevExpress.XtraEditors
{
    using DevExpress.XtraEditors.Repository;

    /// <summary>A rich text editor on a WinForms RichTextBox: EditValue is the document as RTF (or the HTML/text given).</summary>
    public class RichTextEdit : BaseEdit
    {
        readonly RichTextBox box = new RichTextBox { Dock = DockStyle.Fill, BorderStyle = System.Windows.Forms.BorderStyle.None };
        bool syncing;
        public RichTextEdit()
        {
            Controls.Add(box);
            box.TextChanged += (s, e) => { if (syncing || Properties.ReadOnly) return; syncing = true; try { EditValue = box.Rtf; } finally { syncing = false; } };
        }
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemRichTextEdit();
        public new RepositoryItemRichTextEdit Properties => (RepositoryItemRichTextEdit)base.Properties;
        protected override void UpdateDisplay()
        {
            if (box == null || syncing) return;
            syncing = true;
            try
            {
                var s = Convert.ToString(EditValue) ?? "";
                if (s.TrimStart().StartsWith("{\\rtf", StringComparison.Ordinal)) { try { box.Rtf = s; } catch (ArgumentException) { box.Text = s; } }
                else box.Text = Properties.ToPlainText(s);
                box.ReadOnly = Properties.ReadOnly;
                box.ScrollBars = Properties.OptionsVerticalScrollbar.Visibility == RichEditScrollbarVisibility.Hidden ? RichTextBoxScrollBars.None : RichTextBoxScrollBars.Both;
            }
            finally { syncing = false; }
        }
        protected override void OnPaint(PaintEventArgs e) { }
    }

    /// <summary>Shows a hypertext label's text without its markup.</summary>
    public class HypertextLabelEdit : BaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemHypertextLabel();
    }

    /// <summary>An image editor: the drop-down offers to load a picture from a file or clear it.</summary>
    public class ImageEdit : PopupBaseEdit
    {
        protected override RepositoryItem CreateRepositoryItem() => new RepositoryItemImageEdit();
        public new RepositoryItemImageEdit Properties => (RepositoryItemImageEdit)base.Properties;
        public Image Image { get => EditValue as Image; set => EditValue = value; }
        public override void ShowPopup()
        {
            if (Properties.ReadOnly) return;
            using (var d = new OpenFileDialog { Filter = "Images|*.png;*.jpg;*.jpeg;*.bmp;*.gif;*.ico|All files|*.*" })
                if (d.ShowDialog(FindForm()) == DialogResult.OK)
                    using (var fs = File.OpenRead(d.FileName)) EditValue = new Bitmap(Image.FromStream(fs));
        }
    }
}
