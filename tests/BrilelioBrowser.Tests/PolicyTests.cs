using CefSharp;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Handlers;

namespace BrilelioBrowser.Tests;

public class PolicyTests
{
    sealed record Request(string Url, string Method, ResourceType ResourceType) : IRequest;

    [Fact]
    public async Task ResourceHandlerBlocksByPolicyAndLogsRedactedRequests()
    {
        var store = new BrowserDataStore(TestPages.NewFolder());
        var policy = new BrowserPolicy(new BrowserPolicySettings { BlockedHosts = ["ads.example"] });
        IResourceRequestHandler handler = new ControlledResourceRequestHandler(() => policy, store, () => "https://shop.example/", "https://shop.example");

        var blocked = handler.OnBeforeResourceLoad(null!, null!, null!, new Request("https://cdn.ads.example/a.js?id=7", "GET", ResourceType.Script), null!);
        var allowed = handler.OnBeforeResourceLoad(null!, null!, null!, new Request("https://shop.example/list?token=secret#top", "GET", ResourceType.Xhr), null!);
        await store.DisposeAsync();

        Assert.Equal(CefReturnValue.Cancel, blocked);
        Assert.Equal(CefReturnValue.Continue, allowed);
        var log = File.ReadAllLines(Path.Combine(store.DataRoot, "network.jsonl"));
        Assert.Contains("\"url\":\"https://cdn.ads.example/a.js\"", log[0]);
        Assert.Contains("\"blocked\":true", log[0]);
        Assert.Contains("\"url\":\"https://shop.example/list\"", log[1]);
        Assert.False(handler.OnProtocolExecution(null!, null!, null!, new Request("mailto:a@b.example", "GET", ResourceType.MainFrame)));
    }

    [Fact]
    public void NavigationIsResolvedAndCheckedAgainstThePolicy()
    {
        var policy = new BrowserPolicy(new BrowserPolicySettings { AllowedNavigationHosts = ["gst.gov.in"] });

        Assert.Equal("https://services.gst.gov.in/x", policy.ResolveAddress(" services.gst.gov.in/x "));
        Assert.Equal("http://localhost:8080/", policy.ResolveAddress("localhost:8080/"));
        Assert.True(policy.IsNavigationAllowed("https://services.gst.gov.in/x", out _));
        Assert.False(policy.IsNavigationAllowed("https://gst.gov.in.evil.example/", out var message));
        Assert.Contains("not in the allowed hosts", message);
        Assert.False(policy.IsNavigationAllowed("javascript:alert(1)", out _));
    }
}
