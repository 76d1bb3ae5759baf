/*
 * Decides for each outgoing resource request whether CEF loads or cancels it, and may log the
 * request to the data store. The policy and top-level address come from delegates, so each request
 * sees their current values. The initiator is fixed when the handler is built.
 */
using CefSharp;
using CefSharp.Handler;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;

namespace Brilelio.Browser.Handlers;

internal sealed class ControlledResourceRequestHandler : ResourceRequestHandler
{
    private readonly Func<BrowserPolicy> _policy;
    private readonly BrowserDataStore _dataStore;
    private readonly Func<string> _topLevelAddress;
    private readonly string _requestInitiator;

    public ControlledResourceRequestHandler(
        Func<BrowserPolicy> policy,
        BrowserDataStore dataStore,
        Func<string> topLevelAddress,
        string requestInitiator)
    {
        _policy = policy;
        _dataStore = dataStore;
        _topLevelAddress = topLevelAddress;
        _requestInitiator = requestInitiator;
    }

    protected override CefReturnValue OnBeforeResourceLoad(
        IWebBrowser chromiumWebBrowser,
        IBrowser browser,
        IFrame frame,
        IRequest request,
        IRequestCallback callback)
    {
        // Called once, so the block decision and the log entry use the same policy object.
        var policy = _policy();
        var type = request.ResourceType.ToString();
        var blocked = policy.ShouldBlockResource(request.Url, _topLevelAddress(), type, out var reason);

        if (policy.Settings.RecordNetworkRequests)
        {
            // Logged whether or not the request is blocked. The reason is recorded only for
            // blocked requests. The URL is redacted, keeping its query string only when the
            // setting allows.
            _dataStore.RecordNetwork(
                new NetworkRecord(
                    DateTimeOffset.UtcNow,
                    request.Method,
                    BrowserPolicy.RedactUrl(request.Url, policy.Settings.IncludeQueryStringInNetworkLog),
                    type,
                    _requestInitiator,
                    blocked,
                    blocked ? reason : null)
            );
        }

        return blocked ? CefReturnValue.Cancel : CefReturnValue.Continue;
    }

    /// <summary>
    /// Returning false keeps CEF from handing unhandled protocols to external applications.
    /// </summary>
    protected override bool OnProtocolExecution(
        IWebBrowser chromiumWebBrowser,
        IBrowser browser,
        IFrame frame,
        IRequest request) => false;
}
