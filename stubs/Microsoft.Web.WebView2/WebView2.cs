// Stand-in for Microsoft.Web.WebView2.WinForms.WebView2: a panel that shows the text of the local
// page it navigates to. Its script runner applies the element-text assignments the programs send
// (document.getElementById('id').textContent or .innerHTML = '...'); it runs no other script.
using System;
using System.ComponentModel;
using System.Drawing;
using System.IO;
using System.Net;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using System.Windows.Forms;
using Microsoft.Web.WebView2.Core;

namespace Microsoft.Web.WebView2.WinForms
{
    public class CoreWebView2CreationProperties { }

    public class WebView2 : Panel, ISupportInitialize
    {
        private readonly TextBox view = new TextBox { Dock = DockStyle.Fill, Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, BorderStyle = BorderStyle.None };
        private Uri source;
        private string html = "";

        public WebView2()
        {
            Controls.Add(view);
        }

        public event EventHandler<CoreWebView2InitializationCompletedEventArgs> CoreWebView2InitializationCompleted;
        public event EventHandler<CoreWebView2NavigationCompletedEventArgs> NavigationCompleted;

        public CoreWebView2 CoreWebView2 { get; private set; }
        public bool AllowExternalDrop { get; set; }
        public CoreWebView2CreationProperties CreationProperties { get; set; }
        public double ZoomFactor { get; set; } = 1.0;

        public Color DefaultBackgroundColor
        {
            get => view.BackColor;
            set => view.BackColor = value;
        }

        public override Color ForeColor
        {
            get => base.ForeColor;
            set { base.ForeColor = value; view.ForeColor = value; }
        }

        public Uri Source
        {
            get => source;
            set
            {
                source = value;
                if (CoreWebView2 != null) Navigate();
            }
        }

        public Task EnsureCoreWebView2Async(CoreWebView2Environment environment = null)
        {
            if (CoreWebView2 == null)
            {
                CoreWebView2 = new CoreWebView2();
                var before = source;
                CoreWebView2InitializationCompleted?.Invoke(this, new CoreWebView2InitializationCompletedEventArgs());
                if (before != null && source == before) Navigate();
            }
            return Task.CompletedTask;
        }

        public Task<string> ExecuteScriptAsync(string script)
        {
            const string literal = @"'((?:[^'\\]|\\.)*)'";
            foreach (Match m in Regex.Matches(script, @"document\.getElementById\(" + literal + @"\)\.(textContent|innerText|innerHTML)\s*=\s*" + literal))
            {
                var value = Unescape(m.Groups[3].Value);
                if (m.Groups[2].Value != "innerHTML") value = WebUtility.HtmlEncode(value);
                var id = Regex.Escape(Unescape(m.Groups[1].Value));
                var element = new Regex(@"(<(\w+)[^>]*\bid\s*=\s*[""']" + id + @"[""'][^>]*>)(.*?)(</\2\s*>)", RegexOptions.Singleline | RegexOptions.IgnoreCase);
                html = element.Replace(html, x => x.Groups[1].Value + value + x.Groups[4].Value, 1);
            }
            Show();
            return Task.FromResult("null");
        }

        // A script string's escapes: \n and \r are line breaks, any other escaped character stands for itself.
        private static string Unescape(string literal)
        {
            return Regex.Replace(literal, @"\\(.)", x => x.Groups[1].Value == "n" ? "\n" : x.Groups[1].Value == "r" ? "\r" : x.Groups[1].Value);
        }

        // Only local files are shown; this machine reaches no web site.
        private void Navigate()
        {
            try
            {
                html = source.IsFile ? File.ReadAllText(source.LocalPath) : "";
            }
            catch (Exception ex) when (ex is IOException || ex is UnauthorizedAccessException)
            {
                html = WebUtility.HtmlEncode(ex.Message);
            }
            Show();
            NavigationCompleted?.Invoke(this, new CoreWebView2NavigationCompletedEventArgs());
        }

        // The page as text: no head, scripts or styles; blocks and line breaks start new lines.
        private new void Show()
        {
            var text = Regex.Replace(html, @"<(head|script|style)\b.*?</\1\s*>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
            text = Regex.Replace(text, @"<br\s*/?>|</?(p|div|h\d|li|tr)\b[^>]*>", "\n", RegexOptions.IgnoreCase);
            text = WebUtility.HtmlDecode(Regex.Replace(text, @"<[^>]*>", ""));
            text = Regex.Replace(Regex.Replace(text, @"[ \t]+", " "), @"\s*\n\s*", "\r\n").Trim();
            view.Text = text;
        }

        public void BeginInit() { }

        public void EndInit() { }
    }
}
