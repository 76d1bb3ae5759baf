using CefSharp;
using CefSharp.Handler;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;

namespace Brilelio.Browser.Handlers;

/// <summary>
/// Checks each main-frame navigation against the policy, opens new-tab requests in a tab of this
/// window, and hands every resource request to a ControlledResourceRequestHandler.
/// </summary>
internal sealed class ControlledRequestHandler : RequestHandler
{
    private readonly Func<BrowserPolicy> _policy;
    private readonly BrowserDataStore _dataStore;
    private readonly Func<string> _topLevelAddress;
    private readonly Action<string> _openNewTab;
    private readonly Action<string> _setStatus;

    public ControlledRequestHandler(
        Func<BrowserPolicy> policy,
        BrowserDataStore dataStore,
        Func<string> topLevelAddress,
        Action<string> openNewTab,
        Action<string> setStatus)
    {
        _policy = policy;
        _dataStore = dataStore;
        _topLevelAddress = topLevelAddress;
        _openNewTab = openNewTab;
        _setStatus = setStatus;
    }

    protected override bool OnBeforeBrowse(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool userGesture, bool isRedirect)
    {
        if (!frame.IsMain || _policy().IsNavigationAllowed(request.Url, out var message))
        {
            return false;
        }

        _setStatus("Blocked navigation: " + message);
        return true;
    }

    protected override bool OnOpenUrlFromTab(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, string targetUrl, WindowOpenDisposition targetDisposition, bool userGesture)
    {
        if (targetDisposition is WindowOpenDisposition.CurrentTab || string.IsNullOrWhiteSpace(targetUrl))
        {
            return false;
        }

        _openNewTab(targetUrl);
        return true;
    }

    protected override IResourceRequestHandler? GetResourceRequestHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool isNavigation, bool isDownload, string requestInitiator, ref bool disableDefaultHandling)
        => new ControlledResourceRequestHandler(_policy, _dataStore, _topLevelAddress, requestInitiator);
}
