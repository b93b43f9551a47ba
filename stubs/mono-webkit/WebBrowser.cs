// STAND-IN, not a browser engine. Mono's System.Windows.Forms.WebBrowser loads this assembly
// (mono-webkit, class Mono.WebKit.WebBrowser) when MONO_BROWSER_ENGINE=webkit. It fetches pages
// with System.Net (so http_proxy applies), keeps back/forward history and builds a small document
// of the received HTML: its title, its address and its elements with their attributes and text.
// It draws nothing and runs no script. Its events are raised on the control's message loop, after
// the call that started the load has returned. As Internet Explorer ignores an event sink that
// fails, an exception thrown by a handler of its events is written to standard error and the
// stand-in goes on. Members that Mono's WebBrowser, HtmlDocument and
// HtmlElement do not call for the program's job throw NotSupportedException, and so does a write
// of an input element's text, as in Internet Explorer: an input's field is its value.
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Windows.Forms;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

#pragma warning disable 67 // events the stand-in never raises

namespace Mono.WebKit
{
    public class WebBrowser : IWebBrowser, INavigation
    {
        private Control owner;
        private readonly List<string> history = new List<string>();
        private int current = -1;
        private int loadId;
        private WebRequest request;
        private Document document;

        internal static System.Exception NotSupported()
        {
            return new NotSupportedException("not supported by the mono-webkit stand-in");
        }

        public bool Load(IntPtr handle, int width, int height)
        {
            // Only the control behind the handle is looked up, and width and height are ignored;
            // no view is created in it, unlike a real engine, which embeds its renderer in that
            // window.
            owner = Control.FromHandle(handle);
            return owner != null;
        }

        public bool Initialized => owner != null;
        public IWindow Window => null;
        public IDocument Document => document;
        public bool Offline { get; set; }
        public INavigation Navigation => this;

        public void Shutdown() { Stop(); }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void Activate() { }
        public void Deactivate() { }
        public void Resize(int width, int height) { }
        public void Render(byte[] data) { throw NotSupported(); }
        public void Render(string html) { throw NotSupported(); }
        public void Render(string html, string uri, string contentType) { throw NotSupported(); }
        public void ExecuteScript(string script) { throw NotSupported(); }

        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event Mono.WebBrowser.ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;

        // INavigation
        public bool CanGoBack => current > 0;
        public bool CanGoForward => current < history.Count - 1;
        public int HistoryCount => history.Count;

        public bool Back()
        {
            if (!CanGoBack) return false;
            Start(history[--current]);
            return true;
        }

        public bool Forward()
        {
            if (!CanGoForward) return false;
            Start(history[++current]);
            return true;
        }

        public void Reload()
        {
            if (current >= 0) Start(history[current]);
        }

        public void Reload(ReloadOption option) { Reload(); }

        public void Go(string url)
        {
            Uri uri;
            if (!Uri.TryCreate(url, UriKind.Absolute, out uri)) uri = new Uri("http://" + url);
            history.RemoveRange(current + 1, history.Count - current - 1);
            history.Add(uri.AbsoluteUri);
            current = history.Count - 1;
            Start(uri.AbsoluteUri);
        }

        public void Go(string url, LoadFlags flags) { Go(url); }
        public void Go(int index) { throw NotSupported(); }
        public void Go(int index, bool relative) { throw NotSupported(); }
        public void Home() { throw NotSupported(); }

        public void Stop()
        {
            Interlocked.Increment(ref loadId);
            WebRequest pending = request;
            if (pending != null) pending.Abort();
        }

        // Runs on the message loop, unless this load has been stopped or replaced since. A handler's
        // exception is written to standard error and dropped, as Internet Explorer's event sink does.
        private void Post(int id, Action action)
        {
            MethodInvoker step = delegate
            {
                if (id != loadId) return;
                try { action(); }
                catch (System.Exception e) { Console.Error.WriteLine(e); }
            };
            try
            {
                owner.BeginInvoke(step);
            }
            catch (InvalidOperationException)
            {
                // The control is gone: nobody waits for this load any more.
            }
        }

        private void Start(string url)
        {
            Stop();
            int id = loadId;
            Post(id, () =>
            {
                LoadStarted?.Invoke(this, new LoadStartedEventArgs(url, ""));
                StatusChanged?.Invoke(this, new StatusChangedEventArgs("Loading " + url, 0));
            });
            ThreadPool.QueueUserWorkItem(_ => Fetch(id, url));
        }

        private void Fetch(int id, string url)
        {
            string address = url;
            string html = "";
            try
            {
                WebRequest req = WebRequest.Create(url);
                request = req;
                using (WebResponse response = req.GetResponse())
                using (Stream body = response.GetResponseStream())
                {
                    address = response.ResponseUri.AbsoluteUri;
                    Post(id, () => LoadCommited?.Invoke(this, new LoadCommitedEventArgs(address)));
                    int total = (int)Math.Max(0, response.ContentLength);
                    MemoryStream received = new MemoryStream();
                    byte[] buffer = new byte[8192];
                    int n;
                    while ((n = body.Read(buffer, 0, buffer.Length)) > 0)
                    {
                        received.Write(buffer, 0, n);
                        int done = (int)received.Length;
                        Post(id, () => ProgressChanged?.Invoke(this, new Mono.WebBrowser.ProgressChangedEventArgs(done, total)));
                    }
                    // The body is always decoded as UTF-8, whatever charset the response header or
                    // the page declares, whereas a browser engine decodes by the declared charset,
                    // so pages in other encodings give different text here.
                    html = Encoding.UTF8.GetString(received.ToArray());
                }
            }
            catch (System.Exception)
            {
                // As a browser shows an error page, the load finishes with an empty document.
            }
            Document page = new Document(address, html);
            Post(id, () =>
            {
                document = page;
                StatusChanged?.Invoke(this, new StatusChangedEventArgs("Done", 0));
                LoadFinished?.Invoke(this, new LoadFinishedEventArgs(address));
            });
        }
    }

    // The parts of a node that the stand-in's document and elements share.
    public abstract class Node : INode
    {
        public IAttributeCollection Attributes => throw WebBrowser.NotSupported();
        public INodeList ChildNodes => throw WebBrowser.NotSupported();
        public INode FirstChild => throw WebBrowser.NotSupported();
        public INode LastChild => throw WebBrowser.NotSupported();
        public abstract string LocalName { get; }
        public INode Next => throw WebBrowser.NotSupported();
        public abstract IDocument Owner { get; }
        public INode Parent => throw WebBrowser.NotSupported();
        public INode Previous => throw WebBrowser.NotSupported();
        public abstract NodeType Type { get; }
        public string Value { get => null; set => throw WebBrowser.NotSupported(); }
        public IntPtr AccessibleObject => throw WebBrowser.NotSupported();

        public event NodeEventHandler Click, DoubleClick, KeyDown, KeyPress, KeyUp, MouseDown, MouseEnter, MouseLeave, MouseMove, MouseOver, MouseUp, OnFocus, OnBlur;

        public INode InsertBefore(INode newChild, INode refChild) { throw WebBrowser.NotSupported(); }
        public INode ReplaceChild(INode newChild, INode oldChild) { throw WebBrowser.NotSupported(); }
        public INode RemoveChild(INode child) { throw WebBrowser.NotSupported(); }
        public INode AppendChild(INode child) { throw WebBrowser.NotSupported(); }
        public void FireEvent(string eventName) { throw WebBrowser.NotSupported(); }
        public void AttachEventHandler(string eventName, EventHandler handler) { throw WebBrowser.NotSupported(); }
        public void DetachEventHandler(string eventName, EventHandler handler) { throw WebBrowser.NotSupported(); }
        public void AttachEventHandler(string eventName, Delegate handler) { throw WebBrowser.NotSupported(); }
        public void DetachEventHandler(string eventName, Delegate handler) { throw WebBrowser.NotSupported(); }
    }

    public class Document : Node, IDocument
    {
        private static readonly Regex TitlePattern = new Regex(@"<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase | RegexOptions.Singleline);
        private static readonly Regex TagPattern = new Regex(@"<([a-zA-Z][a-zA-Z0-9]*)((?:[^>""']|""[^""]*""|'[^']*')*)>", RegexOptions.Singleline);
        private static readonly Regex AttributePattern = new Regex(@"([^\s=/""']+)(?:\s*=\s*(?:""([^""]*)""|'([^']*)'|([^\s""'>]+)))?");
        private readonly List<Element> elements = new List<Element>();

        public Document(string url, string html)
        {
            Url = url;
            Match title = TitlePattern.Match(html);
            Title = title.Success ? WebUtility.HtmlDecode(title.Groups[1].Value.Trim()) : "";
            // Tags are matched by pattern across the whole text, inside comments and scripts too,
            // and kept as a flat list in order of appearance, unlike an HTML parser, which builds
            // a tree and treats comment and script content as no elements.
            foreach (Match tag in TagPattern.Matches(html))
            {
                Element element = new Element(this, tag.Groups[1].Value.ToUpperInvariant());
                foreach (Match attribute in AttributePattern.Matches(tag.Groups[2].Value))
                {
                    string value = attribute.Groups[2].Success ? attribute.Groups[2].Value
                        : attribute.Groups[3].Success ? attribute.Groups[3].Value : attribute.Groups[4].Value;
                    // A repeated attribute overwrites the earlier value here, and names match
                    // ignoring case; an HTML parser keeps the first occurrence instead.
                    element.SetAttribute(attribute.Groups[1].Value, WebUtility.HtmlDecode(value));
                }
                int start = tag.Index + tag.Length;
                int end = html.IndexOf("</" + tag.Groups[1].Value, start, StringComparison.OrdinalIgnoreCase);
                // Inner text is set only when the first tag after the opening one is its own
                // closing tag, so <p>a<b>c</b></p> leaves the P with empty text, where a DOM's
                // innerText would give ac.
                if (end >= 0 && html.IndexOf('<', start) == end)
                    element.InnerText = WebUtility.HtmlDecode(html.Substring(start, end - start));
                elements.Add(element);
            }
        }

        public string Title { get; set; }
        public string Url { get; }
        public override string LocalName => "#document";
        public override IDocument Owner => null;
        public override NodeType Type => NodeType.Document;

        public IElement GetElementById(string id)
        {
            return elements.Find(element => element.GetAttribute("id") == id);
        }

        public IElement Active => throw WebBrowser.NotSupported();
        public string ActiveLinkColor { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IElementCollection Anchors => throw WebBrowser.NotSupported();
        public IElementCollection Applets => throw WebBrowser.NotSupported();
        public string Background { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public string BackColor { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IElement Body => throw WebBrowser.NotSupported();
        public string Charset { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public string Cookie { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IElement DocumentElement => throw WebBrowser.NotSupported();
        public IDocumentType DocType => throw WebBrowser.NotSupported();
        public string Domain => throw WebBrowser.NotSupported();
        public string ForeColor { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IElementCollection Forms => throw WebBrowser.NotSupported();
        public IElementCollection Images => throw WebBrowser.NotSupported();
        public IDOMImplementation Implementation => throw WebBrowser.NotSupported();
        public string LinkColor { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IElementCollection Links => throw WebBrowser.NotSupported();
        public IStylesheetList Stylesheets => throw WebBrowser.NotSupported();
        public string VisitedLinkColor { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public IWindow Window => throw WebBrowser.NotSupported();
        public event EventHandler LoadStopped;
        public IAttribute CreateAttribute(string name) { throw WebBrowser.NotSupported(); }
        public IElement CreateElement(string tagName) { throw WebBrowser.NotSupported(); }
        public IElement GetElement(int x, int y) { throw WebBrowser.NotSupported(); }
        public IElementCollection GetElementsByTagName(string id) { throw WebBrowser.NotSupported(); }
        public void Write(string text) { throw WebBrowser.NotSupported(); }
        public string InvokeScript(string script) { throw WebBrowser.NotSupported(); }
    }

    public class Element : Node, IElement
    {
        private readonly Document owner;
        private readonly Dictionary<string, string> attributes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        private string innerText = "";

        public Element(Document owner, string tagName)
        {
            this.owner = owner;
            TagName = tagName;
        }

        public string TagName { get; }

        public string InnerText
        {
            get => innerText;
            set
            {
                if (TagName == "INPUT") throw new NotSupportedException("an input element has no inner text");
                innerText = value;
            }
        }
        public override string LocalName => TagName.ToLowerInvariant();
        public override IDocument Owner => owner;
        public override NodeType Type => NodeType.Element;

        public bool HasAttribute(string name) { return attributes.ContainsKey(name); }

        public string GetAttribute(string name)
        {
            string value;
            return attributes.TryGetValue(name, out value) ? value : "";
        }

        public void SetAttribute(string name, string value) { attributes[name] = value; }

        public IElementCollection All => throw WebBrowser.NotSupported();
        public IElementCollection Children => throw WebBrowser.NotSupported();
        public int ClientWidth => throw WebBrowser.NotSupported();
        public int ClientHeight => throw WebBrowser.NotSupported();
        public int ScrollHeight => throw WebBrowser.NotSupported();
        public int ScrollWidth => throw WebBrowser.NotSupported();
        public int ScrollLeft { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public int ScrollTop { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public int OffsetHeight => throw WebBrowser.NotSupported();
        public int OffsetWidth => throw WebBrowser.NotSupported();
        public int OffsetLeft => throw WebBrowser.NotSupported();
        public int OffsetTop => throw WebBrowser.NotSupported();
        public IElement OffsetParent => throw WebBrowser.NotSupported();
        public string InnerHTML { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public string OuterText { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public string OuterHTML { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public string Style { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public int TabIndex { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public bool Disabled { get => throw WebBrowser.NotSupported(); set => throw WebBrowser.NotSupported(); }
        public Stream ContentStream => throw WebBrowser.NotSupported();
        public IElement AppendChild(IElement child) { throw WebBrowser.NotSupported(); }
        public void Blur() { throw WebBrowser.NotSupported(); }
        void IElement.Focus() { throw WebBrowser.NotSupported(); }
        public IElementCollection GetElementsByTagName(string id) { throw WebBrowser.NotSupported(); }
        public void ScrollIntoView(bool alignWithTop) { throw WebBrowser.NotSupported(); }
    }
}
