// Stand-in for the web-browser engine, which Debian does not ship: Mono's WebBrowser control
// loads this assembly (mono-webkit) when MONO_BROWSER_ENGINE=webkit and MONO_PATH names its
// folder. Go(url) fetches the page with WebClient (which honours http_proxy) and raises the load
// events; every member that no caller reaches is a plain default. It is C#, not Visual Basic,
// because IWebBrowser.CreateNewWindow is an event whose delegate returns a value, which Visual
// Basic cannot declare.
using System;
using System.Net;
using System.Text.RegularExpressions;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit {

public class WebBrowser : IWebBrowser, INavigation {
    Page page = new Page("", "about:blank");
    public event LoadStartedEventHandler LoadStarted;
    public event LoadCommitedEventHandler LoadCommited;
    public event LoadFinishedEventHandler LoadFinished;

    /// <summary>
    /// Load creates no view and always reports success, where a real engine would embed its
    /// rendering widget in the given handle; nothing is ever drawn.
    /// </summary>
    public bool Load(IntPtr handle, int width, int height) { return true; }
    public IDocument Document { get { return page; } }
    public INavigation Navigation { get { return this; } }

    /// <summary>
    /// Unlike a real engine, which loads in the background, Go downloads on the calling thread and
    /// raises LoadStarted, LoadCommited and LoadFinished before it returns; cancelling in
    /// LoadStarted keeps the previous page, and exceptions other than WebException reach the
    /// caller.
    /// </summary>
    public void Go(string url) {
        var started = new LoadStartedEventArgs(url, "");
        if (LoadStarted != null) LoadStarted(this, started);
        if (started.Cancel) return;
        string html;
        try {
            html = new WebClient().DownloadString(url);
        } catch (WebException ex) {
            // A failed fetch gives an error page, as a browser shows one.
            html = "<html><head><title>Problem loading page</title></head><body>" + WebUtility.HtmlEncode(ex.Message) + "</body></html>";
        }
        page = new Page(html, url);
        if (LoadCommited != null) LoadCommited(this, new LoadCommitedEventArgs(url));
        if (LoadFinished != null) LoadFinished(this, new LoadFinishedEventArgs(url));
    }

    void IWebBrowser.Shutdown() { }
    void IWebBrowser.FocusIn(FocusOption focus) { }
    void IWebBrowser.FocusOut() { }
    void IWebBrowser.Activate() { }
    void IWebBrowser.Deactivate() { }
    void IWebBrowser.Resize(int width, int height) { }
    void IWebBrowser.Render(byte[] data) { }
    /// <summary>
    /// Supplied HTML is ignored here, so Document still returns the last page Go fetched; a real
    /// engine would display the given markup.
    /// </summary>
    void IWebBrowser.Render(string html) { }
    void IWebBrowser.Render(string html, string uri, string contentType) { }
    void IWebBrowser.ExecuteScript(string script) { }
    event NodeEventHandler IWebBrowser.KeyDown { add { } remove { } }
    event NodeEventHandler IWebBrowser.KeyPress { add { } remove { } }
    event NodeEventHandler IWebBrowser.KeyUp { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseClick { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseDoubleClick { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseDown { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseEnter { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseLeave { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseMove { add { } remove { } }
    event NodeEventHandler IWebBrowser.MouseUp { add { } remove { } }
    event EventHandler IWebBrowser.Focus { add { } remove { } }
    event CreateNewWindowEventHandler IWebBrowser.CreateNewWindow { add { } remove { } }
    event AlertEventHandler IWebBrowser.Alert { add { } remove { } }
    event ProgressChangedEventHandler IWebBrowser.ProgressChanged { add { } remove { } }
    event StatusChangedEventHandler IWebBrowser.StatusChanged { add { } remove { } }
    event SecurityChangedEventHandler IWebBrowser.SecurityChanged { add { } remove { } }
    event ContextMenuEventHandler IWebBrowser.ContextMenuShown { add { } remove { } }
    event NavigationRequestedEventHandler IWebBrowser.NavigationRequested { add { } remove { } }
    bool IWebBrowser.Initialized { get { return default(bool); } }
    IWindow IWebBrowser.Window { get { return default(IWindow); } }
    bool IWebBrowser.Offline { get { return default(bool); } set { } }
    /// <summary>
    /// Back and Forward always return false because no history is kept, where a real engine walks
    /// its session history.
    /// </summary>
    bool INavigation.Back() { return default(bool); }
    bool INavigation.Forward() { return default(bool); }
    void INavigation.Home() { }
    void INavigation.Reload() { }
    void INavigation.Reload(ReloadOption option) { }
    void INavigation.Stop() { }
    void INavigation.Go(int index) { }
    void INavigation.Go(int index, bool relative) { }
    void INavigation.Go(string url, LoadFlags flags) { }
    bool INavigation.CanGoBack { get { return default(bool); } }
    bool INavigation.CanGoForward { get { return default(bool); } }
    int INavigation.HistoryCount { get { return default(int); } }
}

// The loaded page: the document, with its title, and its body, with the text of the body.
public class Page : IDocument, IElement {
    const RegexOptions Options = RegexOptions.IgnoreCase | RegexOptions.Singleline;

    public Page(string html, string url) {
        // Title and body text come from regular expressions, not a DOM: Title is the first title
        // element's text, or empty if there is none. InnerText is the body with every tag removed,
        // so script and style text stays in it. The element and tree members return null, zero or
        // false.
        Title = WebUtility.HtmlDecode(Regex.Match(html, "<title[^>]*>(.*?)</title>", Options).Groups[1].Value).Trim();
        string body = Regex.Match(html, "<body[^>]*>(.*)</body>", Options).Groups[1].Value;
        InnerText = WebUtility.HtmlDecode(Regex.Replace(body, "<[^>]*>", "")).Trim();
        Url = url;
    }

    public string Title { get; set; }
    public string InnerText { get; set; }
    public string Url { get; private set; }
    public IElement Body { get { return this; } }

    IAttribute IDocument.CreateAttribute(string name) { return default(IAttribute); }
    IElement IDocument.CreateElement(string tagName) { return default(IElement); }
    IElement IDocument.GetElementById(string id) { return default(IElement); }
    IElement IDocument.GetElement(int x, int y) { return default(IElement); }
    IElementCollection IDocument.GetElementsByTagName(string id) { return default(IElementCollection); }
    void IDocument.Write(string text) { }
    string IDocument.InvokeScript(string script) { return default(string); }
    int IDocument.GetHashCode() { return default(int); }
    event EventHandler IDocument.LoadStopped { add { } remove { } }
    IElement IDocument.Active { get { return default(IElement); } }
    string IDocument.ActiveLinkColor { get { return default(string); } set { } }
    IElementCollection IDocument.Anchors { get { return default(IElementCollection); } }
    IElementCollection IDocument.Applets { get { return default(IElementCollection); } }
    string IDocument.Background { get { return default(string); } set { } }
    string IDocument.BackColor { get { return default(string); } set { } }
    string IDocument.Charset { get { return default(string); } set { } }
    string IDocument.Cookie { get { return default(string); } set { } }
    IElement IDocument.DocumentElement { get { return default(IElement); } }
    IDocumentType IDocument.DocType { get { return default(IDocumentType); } }
    string IDocument.Domain { get { return default(string); } }
    string IDocument.ForeColor { get { return default(string); } set { } }
    IElementCollection IDocument.Forms { get { return default(IElementCollection); } }
    IElementCollection IDocument.Images { get { return default(IElementCollection); } }
    IDOMImplementation IDocument.Implementation { get { return default(IDOMImplementation); } }
    string IDocument.LinkColor { get { return default(string); } set { } }
    IElementCollection IDocument.Links { get { return default(IElementCollection); } }
    IStylesheetList IDocument.Stylesheets { get { return default(IStylesheetList); } }
    string IDocument.VisitedLinkColor { get { return default(string); } set { } }
    IWindow IDocument.Window { get { return default(IWindow); } }
    IElement IElement.AppendChild(IElement child) { return default(IElement); }
    void IElement.Blur() { }
    void IElement.Focus() { }
    bool IElement.HasAttribute(string name) { return default(bool); }
    string IElement.GetAttribute(string name) { return default(string); }
    IElementCollection IElement.GetElementsByTagName(string id) { return default(IElementCollection); }
    int IElement.GetHashCode() { return default(int); }
    void IElement.ScrollIntoView(bool alignWithTop) { }
    void IElement.SetAttribute(string name, string value) { }
    IElementCollection IElement.All { get { return default(IElementCollection); } }
    IElementCollection IElement.Children { get { return default(IElementCollection); } }
    int IElement.ClientWidth { get { return default(int); } }
    int IElement.ClientHeight { get { return default(int); } }
    int IElement.ScrollHeight { get { return default(int); } }
    int IElement.ScrollWidth { get { return default(int); } }
    int IElement.ScrollLeft { get { return default(int); } set { } }
    int IElement.ScrollTop { get { return default(int); } set { } }
    int IElement.OffsetHeight { get { return default(int); } }
    int IElement.OffsetWidth { get { return default(int); } }
    int IElement.OffsetLeft { get { return default(int); } }
    int IElement.OffsetTop { get { return default(int); } }
    IElement IElement.OffsetParent { get { return default(IElement); } }
    string IElement.InnerHTML { get { return default(string); } set { } }
    string IElement.OuterText { get { return default(string); } set { } }
    string IElement.OuterHTML { get { return default(string); } set { } }
    string IElement.Style { get { return default(string); } set { } }
    int IElement.TabIndex { get { return default(int); } set { } }
    string IElement.TagName { get { return default(string); } }
    bool IElement.Disabled { get { return default(bool); } set { } }
    System.IO.Stream IElement.ContentStream { get { return default(System.IO.Stream); } }
    INode INode.InsertBefore(INode newChild, INode refChild) { return default(INode); }
    INode INode.ReplaceChild(INode newChild, INode oldChild) { return default(INode); }
    INode INode.RemoveChild(INode child) { return default(INode); }
    INode INode.AppendChild(INode child) { return default(INode); }
    void INode.FireEvent(string eventName) { }
    int INode.GetHashCode() { return default(int); }
    bool INode.Equals(object obj) { return default(bool); }
    void INode.AttachEventHandler(string eventName, EventHandler handler) { }
    void INode.DetachEventHandler(string eventName, EventHandler handler) { }
    void INode.AttachEventHandler(string eventName, Delegate handler) { }
    void INode.DetachEventHandler(string eventName, Delegate handler) { }
    event NodeEventHandler INode.Click { add { } remove { } }
    event NodeEventHandler INode.DoubleClick { add { } remove { } }
    event NodeEventHandler INode.KeyDown { add { } remove { } }
    event NodeEventHandler INode.KeyPress { add { } remove { } }
    event NodeEventHandler INode.KeyUp { add { } remove { } }
    event NodeEventHandler INode.MouseDown { add { } remove { } }
    event NodeEventHandler INode.MouseEnter { add { } remove { } }
    event NodeEventHandler INode.MouseLeave { add { } remove { } }
    event NodeEventHandler INode.MouseMove { add { } remove { } }
    event NodeEventHandler INode.MouseOver { add { } remove { } }
    event NodeEventHandler INode.MouseUp { add { } remove { } }
    event NodeEventHandler INode.OnFocus { add { } remove { } }
    event NodeEventHandler INode.OnBlur { add { } remove { } }
    IAttributeCollection INode.Attributes { get { return default(IAttributeCollection); } }
    INodeList INode.ChildNodes { get { return default(INodeList); } }
    INode INode.FirstChild { get { return default(INode); } }
    INode INode.LastChild { get { return default(INode); } }
    string INode.LocalName { get { return default(string); } }
    INode INode.Next { get { return default(INode); } }
    IDocument INode.Owner { get { return default(IDocument); } }
    INode INode.Parent { get { return default(INode); } }
    INode INode.Previous { get { return default(INode); } }
    NodeType INode.Type { get { return default(NodeType); } }
    string INode.Value { get { return default(string); } set { } }
    IntPtr INode.AccessibleObject { get { return default(IntPtr); } }
}
}
