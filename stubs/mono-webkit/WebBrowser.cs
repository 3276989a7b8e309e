// Stand-in for the browser engine behind Mono's WebBrowser control (IE on Windows). Mono creates
// Mono.WebKit.WebBrowser from the assembly mono-webkit when MONO_BROWSER_ENGINE=webkit. It fetches
// the page, parses it with HtmlAgilityPack and hands the control a document of elements
// (Document.cs); a <meta http-equiv="refresh"> loads the page again after its seconds. It draws
// nothing. Members nothing calls throw NotSupportedException.
using System;
using System.IO;
using System.Net;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
    public class WebBrowser : IWebBrowser, INavigation
    {
        bool isLoaded;
        string pageUrl;
        Document page;
        // The args of the control's last Navigating event, whose Cancel the program may have set.
        System.ComponentModel.CancelEventArgs navigatingArgs;
        readonly System.Windows.Forms.Timer timerRefresh = new System.Windows.Forms.Timer();

        public WebBrowser()
        {
            timerRefresh.Tick += (sender, e) => Go(pageUrl);
        }

        // The page's HTML, or for a failed fetch a page with the error's text, as IE shows it.
        static string Fetch(string url)
        {
            if (url == "about:blank")
                return "";
            try {
                var request = WebRequest.Create(url);
                request.Timeout = 5000;
                using (var response = request.GetResponse())
                using (var reader = new StreamReader(response.GetResponseStream()))
                    return reader.ReadToEnd();
            } catch (System.Exception ex) {
                return "<html><body>" + WebUtility.HtmlEncode(ex.Message) + "</body></html>";
            }
        }

        public bool Load(IntPtr handle, int width, int height)
        {
            // The program's Navigating handler is added after this one, so Go reads the Cancel once
            // LoadStarted has returned.
            if (System.Windows.Forms.Control.FromHandle(handle) is System.Windows.Forms.WebBrowser control)
                control.Navigating += (sender, e) => navigatingArgs = e;
            isLoaded = true;
            return true;
        }

        public void Shutdown() => timerRefresh.Stop();
        public void Resize(int width, int height) { }
        public bool Initialized => isLoaded;
        public IDocument Document => page;
        public INavigation Navigation => this;
        // The stand-in opens no windows.
        public event CreateNewWindowEventHandler CreateNewWindow { add { } remove { } }

        public void Reload() => Reload(ReloadOption.None);

        public void Reload(ReloadOption option)
        {
            if (pageUrl != null)
                Go(pageUrl);
        }

        // Loads the page in one call on the UI thread: LoadStarted, the fetch, LoadCommited and
        // LoadFinished, so the control never holds a page half loaded.
        public void Go(string url)
        {
            timerRefresh.Stop();
            // As in IE, "" is about:blank and a URL without a scheme is taken as http.
            if (url == "")
                url = "about:blank";
            else if (!Uri.IsWellFormedUriString(url, UriKind.Absolute))
                url = "http://" + url;
            navigatingArgs = null;
            LoadStarted?.Invoke(this, new LoadStartedEventArgs(url, ""));
            if (navigatingArgs != null && navigatingArgs.Cancel)
                return;
            pageUrl = url;
            page = new Document(Fetch(url), url);
            if (page.RefreshSeconds > 0) {
                timerRefresh.Interval = page.RefreshSeconds * 1000;
                timerRefresh.Start();
            }
            LoadCommited?.Invoke(this, new LoadCommitedEventArgs(url));
            LoadFinished?.Invoke(this, new LoadFinishedEventArgs(url));
        }

        public void Go(string url, LoadFlags flags) => Go(url);

        public void FocusIn(FocusOption focus) => throw new NotSupportedException();
        public void FocusOut() => throw new NotSupportedException();
        public void Activate() => throw new NotSupportedException();
        public void Deactivate() => throw new NotSupportedException();
        public void Render(byte[] data) => throw new NotSupportedException();
        public void Render(string html) => throw new NotSupportedException();
        public void Render(string html, string uri, string contentType) => throw new NotSupportedException();
        public void ExecuteScript(string script) => throw new NotSupportedException();
        public IWindow Window { get => throw new NotSupportedException(); }
        public bool Offline { get => throw new NotSupportedException(); set => throw new NotSupportedException(); }
        public event NodeEventHandler KeyDown;
        public event NodeEventHandler KeyPress;
        public event NodeEventHandler KeyUp;
        public event NodeEventHandler MouseClick;
        public event NodeEventHandler MouseDoubleClick;
        public event NodeEventHandler MouseDown;
        public event NodeEventHandler MouseEnter;
        public event NodeEventHandler MouseLeave;
        public event NodeEventHandler MouseMove;
        public event NodeEventHandler MouseUp;
        public event EventHandler Focus;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;
        public bool Back() => throw new NotSupportedException();
        public bool Forward() => throw new NotSupportedException();
        public void Home() => throw new NotSupportedException();
        public void Stop() => throw new NotSupportedException();
        public void Go(int index) => throw new NotSupportedException();
        public void Go(int index, bool relative) => throw new NotSupportedException();
        public bool CanGoBack { get => throw new NotSupportedException(); }
        public bool CanGoForward { get => throw new NotSupportedException(); }
        public int HistoryCount { get => throw new NotSupportedException(); }
    }
}
