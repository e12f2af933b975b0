// Stand-in for the browser engine behind Mono's WebBrowser control, which has no engine here.
// Mono loads it as assembly mono-webkit, class Mono.WebKit.WebBrowser, when MONO_BROWSER_ENGINE is
// webkit. It renders nothing: a navigation fetches the page over HTTP, and the reply's text is
// the document's OuterHTML, which the control gives back as DocumentText.
// Written in C# because Visual Basic cannot implement IWebBrowser: its CreateNewWindow event's
// delegate returns a Boolean (error BC31084).
using System;
using System.Net;
using System.Runtime.Remoting.Messaging;
using System.Runtime.Remoting.Proxies;
using Mono.WebBrowser;
using Mono.WebBrowser.DOM;

namespace Mono.WebKit
{
#pragma warning disable 67
    public class WebBrowser : IWebBrowser
    {
        string page = "";

        public bool Load(IntPtr handle, int width, int height) { return true; }
        public void Shutdown() { }
        public void FocusIn(FocusOption focus) { }
        public void FocusOut() { }
        public void Activate() { }
        public void Deactivate() { }
        public void Resize(int width, int height) { }
        public void Render(byte[] data) { }
        public void Render(string html) { }
        public void Render(string html, string uri, string contentType) { }
        public void ExecuteScript(string script) { }
        public bool Initialized { get { return true; } }
        public IWindow Window { get { return null; } }
        public bool Offline { get; set; }
        public IDocument Document { get { return (IDocument)new Part(typeof(IDocument), this).GetTransparentProxy(); } }
        public INavigation Navigation { get { return (INavigation)new Part(typeof(INavigation), this).GetTransparentProxy(); } }

        public event NodeEventHandler KeyDown, KeyPress, KeyUp, MouseClick, MouseDoubleClick, MouseDown,
            MouseEnter, MouseLeave, MouseMove, MouseUp;
        public event EventHandler Focus;
        public event CreateNewWindowEventHandler CreateNewWindow;
        public event AlertEventHandler Alert;
        public event LoadStartedEventHandler LoadStarted;
        public event LoadCommitedEventHandler LoadCommited;
        public event ProgressChangedEventHandler ProgressChanged;
        public event LoadFinishedEventHandler LoadFinished;
        public event StatusChangedEventHandler StatusChanged;
        public event SecurityChangedEventHandler SecurityChanged;
        public event ContextMenuEventHandler ContextMenuShown;
        public event NavigationRequestedEventHandler NavigationRequested;

        // IDocument, IElement and INavigation are large interfaces of which the control reads only
        // Document.DocumentElement.OuterHTML and calls Navigation.Go(url); one proxy answers those.
        class Part : RealProxy
        {
            readonly WebBrowser browser;

            public Part(Type type, WebBrowser browser) : base(type) { this.browser = browser; }

            public override IMessage Invoke(IMessage msg)
            {
                var call = (IMethodCallMessage)msg;
                object result = null;
                switch (call.MethodName)
                {
                    case "get_DocumentElement":
                        result = new Part(typeof(IElement), browser).GetTransparentProxy();
                        break;
                    case "get_OuterHTML":
                        result = browser.page;
                        break;
                    case "Go":
                        // A failed navigation leaves an empty page, as the phone's reply is lost.
                        try { browser.page = new WebClient().DownloadString((string)call.Args[0]); }
                        catch (System.Exception) { browser.page = ""; }
                        break;
                }
                return new ReturnMessage(result, null, 0, call.LogicalCallContext, call);
            }
        }
    }
}
