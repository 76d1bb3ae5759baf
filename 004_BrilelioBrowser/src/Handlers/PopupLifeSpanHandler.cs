using CefSharp;

namespace Brilelio.Browser.Handlers;

/// <summary>A page's popup opens as a tab of this window, never as a separate engine window.</summary>
internal sealed class PopupLifeSpanHandler : ILifeSpanHandler
{
    private readonly Action<string> _openNewTab;

    public PopupLifeSpanHandler(Action<string> openNewTab) => _openNewTab = openNewTab;

    public bool OnBeforePopup(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, string targetUrl, string targetFrameName, WindowOpenDisposition targetDisposition, bool userGesture, out IWebBrowser? newBrowser)
    {
        newBrowser = null;
        if (!string.IsNullOrWhiteSpace(targetUrl))
        {
            _openNewTab(targetUrl);
        }

        return true;
    }
}
