// Stand-in for Microsoft.Web.WebView2 (WinForms.WebView2 and the Core objects it hands out): only the members
// that 005, 048 and 090 call. There is no browser engine: the control takes the address or file it is sent to,
// raises NavigationStarting, SourceChanged and NavigationCompleted as the code waits for them, shows a PDF
// file's pages (drawn by the PdfiumViewer stand-in) and, for any other address, the address itself. Web
// pages are not fetched (NavigationCompleted reports IsSuccess false for them); scripts find no page to run in.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Linq;
using System.Threading.Tasks;
using System.Windows.Forms;
using Microsoft.Web.WebView2.Core;

namespace Microsoft.Web.WebView2.Core
{
    public class CoreWebView2Environment { }
    public class CoreWebView2ControllerOptions { }

    public class CoreWebView2NavigationStartingEventArgs : EventArgs
    {
        public CoreWebView2NavigationStartingEventArgs(string uri) { Uri = uri; }
        public string Uri { get; }
        public bool Cancel { get; set; }
    }

    public class CoreWebView2NavigationCompletedEventArgs : EventArgs
    {
        public CoreWebView2NavigationCompletedEventArgs(bool isSuccess) { IsSuccess = isSuccess; }
        public bool IsSuccess { get; }
    }

    public class CoreWebView2SourceChangedEventArgs : EventArgs
    {
    }

    public class CoreWebView2WebMessageReceivedEventArgs : EventArgs
    {
        private readonly string _message;
        public CoreWebView2WebMessageReceivedEventArgs(string source, string message) { Source = source; _message = message; }
        public string Source { get; }
        public string TryGetWebMessageAsString() => _message;
    }

    public class CoreWebView2Cookie { }

    /// <summary>The control's cookies: it holds none, since no page is fetched.</summary>
    public class CoreWebView2CookieManager
    {
        public Task<List<CoreWebView2Cookie>> GetCookiesAsync(string uri) => Task.FromResult(new List<CoreWebView2Cookie>());
        public void DeleteCookie(CoreWebView2Cookie cookie) { }
        public void DeleteAllCookies() { }
    }

    /// <summary>The browser core of a WebView2 control: navigation, scripts and messages.</summary>
    public class CoreWebView2
    {
        private readonly WinForms.WebView2 _owner;
        private int _documentScripts;
        internal CoreWebView2(WinForms.WebView2 owner) { _owner = owner; }

        public string Source { get; internal set; } = "about:blank";
        public CoreWebView2CookieManager CookieManager { get; } = new CoreWebView2CookieManager();
        /// <summary>Raised when the page posts a message; no page runs here to post one.</summary>
        public event EventHandler<CoreWebView2WebMessageReceivedEventArgs> WebMessageReceived;

        public void Navigate(string uri) => _owner.Load(uri);

        /// <summary>There is no script engine: a script's result is JSON null, as for a script that returns nothing.</summary>
        public Task<string> ExecuteScriptAsync(string javaScript) => Task.FromResult("null");

        /// <summary>Hands back the script's id (no document runs it here).</summary>
        public Task<string> AddScriptToExecuteOnDocumentCreatedAsync(string javaScript) => Task.FromResult((++_documentScripts).ToString());

        /// <summary>No page is there to receive the message.</summary>
        public void PostWebMessageAsJson(string webMessageAsJson) { }

        /// <summary>Prints the PDF pages shown (through the print dialog).</summary>
        public void ShowPrintUI() => _owner.PrintPages();
    }
}

namespace Microsoft.Web.WebView2.WinForms
{
    public class CoreWebView2CreationProperties
    {
        public string UserDataFolder { get; set; }
        public string Language { get; set; }
    }

    /// <summary>The browser control: a scrolling pane that shows a PDF's pages or the address it holds.</summary>
    public class WebView2 : Control, ISupportInitialize
    {
        private readonly FlowLayoutPanel _pages = new FlowLayoutPanel { Dock = DockStyle.Fill, AutoScroll = true, FlowDirection = FlowDirection.TopDown, WrapContents = false, BackColor = Color.Gray };
        private readonly List<Image> _images = new List<Image>();
        private Uri _source;

        public WebView2()
        {
            Controls.Add(_pages);
        }

        public CoreWebView2CreationProperties CreationProperties { get; set; }
        public CoreWebView2 CoreWebView2 { get; private set; }
        public bool AllowExternalDrop { get; set; } = true;
        public Color DefaultBackgroundColor { get; set; } = Color.White;
        public double ZoomFactor { get; set; } = 1.0;

        public event EventHandler<CoreWebView2NavigationStartingEventArgs> NavigationStarting;
        public event EventHandler<CoreWebView2NavigationCompletedEventArgs> NavigationCompleted;
        public event EventHandler<CoreWebView2SourceChangedEventArgs> SourceChanged;

        public Task EnsureCoreWebView2Async(CoreWebView2Environment environment = null)
        {
            if (CoreWebView2 == null) CoreWebView2 = new CoreWebView2(this);
            return Task.CompletedTask;
        }
        public Task EnsureCoreWebView2Async(CoreWebView2Environment environment, CoreWebView2ControllerOptions controllerOptions) => EnsureCoreWebView2Async(environment);

        /// <summary>The address shown; setting it navigates there (creating the core first, as the control does).</summary>
        public Uri Source
        {
            get => _source;
            set { EnsureCoreWebView2Async(); Load(value?.OriginalString); }
        }

        internal void Load(string address)
        {
            var starting = new CoreWebView2NavigationStartingEventArgs(address);
            NavigationStarting?.Invoke(this, starting);
            if (starting.Cancel) return;
            string file = File.Exists(address) ? address
                : Uri.TryCreate(address, UriKind.Absolute, out var u) && u.IsFile ? u.LocalPath : null;
            _source = file != null ? new Uri(Path.GetFullPath(file)) : new Uri(address);
            CoreWebView2.Source = _source.AbsoluteUri;
            SourceChanged?.Invoke(this, new CoreWebView2SourceChangedEventArgs());
            bool loaded = ShowContent(file, address);
            NavigationCompleted?.Invoke(this, new CoreWebView2NavigationCompletedEventArgs(loaded));
        }

        // A PDF file: its pages, one under the other; about:blank: nothing; anything else: its address.
        private bool ShowContent(string file, string address)
        {
            _pages.SuspendLayout();
            foreach (Control c in _pages.Controls.Cast<Control>().ToList()) c.Dispose();
            _images.ForEach(i => i.Dispose());
            _images.Clear();
            bool loaded = address == "about:blank";
            if (file != null && File.Exists(file) && string.Equals(Path.GetExtension(file), ".pdf", StringComparison.OrdinalIgnoreCase))
            {
                using (var stream = File.OpenRead(file))
                using (var doc = PdfiumViewer.PdfDocument.Load(stream))
                    for (int p = 0; p < doc.PageCount; p++)
                    {
                        var size = doc.PageSizes[p];
                        var image = doc.Render(p, (int)(size.Width * 96 / 72 * ZoomFactor), (int)(size.Height * 96 / 72 * ZoomFactor), 96, 96, false);
                        _images.Add(image);
                        _pages.Controls.Add(new PictureBox { Image = image, Size = image.Size, Margin = new Padding(8) });
                    }
                loaded = true;
            }
            else if (!loaded)
                _pages.Controls.Add(new Label { Text = address, AutoSize = true, BackColor = DefaultBackgroundColor, Margin = new Padding(8) });
            _pages.ResumeLayout();
            return loaded || file != null && File.Exists(file);
        }

        internal void PrintPages()
        {
            if (_images.Count == 0) return;
            int next = 0;
            using (var doc = new PrintDocument { DocumentName = _source?.LocalPath })
            using (var dialog = new PrintDialog { Document = doc, UseEXDialog = true })
            {
                doc.BeginPrint += (s, e) => next = 0;
                doc.PrintPage += (s, e) =>
                {
                    e.Graphics.DrawImage(_images[next], e.MarginBounds);
                    e.HasMorePages = ++next < _images.Count;
                };
                if (dialog.ShowDialog(FindForm()) == DialogResult.OK) doc.Print();
            }
        }

        public void BeginInit() { }
        public void EndInit() { }
    }
}
