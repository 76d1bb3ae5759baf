using System.Text.Json;

namespace Brilelio.Browser.Core.Control;

/// <summary>
/// What the browser records and what it lets a page load. Read from the profile's policy.json;
/// a missing file gives the defaults below.
/// </summary>
public sealed record BrowserPolicySettings
{
    public bool RecordBrowsingHistory { get; init; } = true;
    public bool IncludeQueryStringInHistory { get; init; }
    public bool RecordNetworkRequests { get; init; } = true;
    public bool IncludeQueryStringInNetworkLog { get; init; }
    public bool AllowDownloads { get; init; } = true;
    /// <summary>A host here also blocks its subdomains, for navigation and for resources.</summary>
    public IReadOnlyList<string> BlockedHosts { get; init; } = [];
    /// <summary>When not empty, top-level navigation to http(s) is limited to these hosts and their subdomains.</summary>
    public IReadOnlyList<string> AllowedNavigationHosts { get; init; } = [];
    public ExtractionUploadSettings Upload { get; init; } = new();
}

public sealed class BrowserPolicy
{
    static readonly string[] NavigationSchemes = ["http", "https", "file", "about"];
    static readonly string[] ResourceSchemes = ["http", "https", "file", "about", "data", "blob"];

    public BrowserPolicy(BrowserPolicySettings settings)
    {
        Settings = settings ?? throw new ArgumentNullException(nameof(settings));
    }

    public BrowserPolicySettings Settings { get; }

    public static BrowserPolicy Load(string path)
    {
        if (!File.Exists(path))
        {
            return new BrowserPolicy(new BrowserPolicySettings());
        }

        var settings = JsonSerializer.Deserialize<BrowserPolicySettings>(
            File.ReadAllText(path),
            new JsonSerializerOptions(JsonSerializerDefaults.Web) { ReadCommentHandling = JsonCommentHandling.Skip, AllowTrailingCommas = true });
        return new BrowserPolicy(settings ?? new BrowserPolicySettings());
    }

    /// <summary>
    /// Typed text becomes an address: an absolute URL stays as it is, a rooted path becomes a
    /// file: URL, blank text is about:blank, and anything else is taken as a host name (http for
    /// this machine, https otherwise).
    /// </summary>
    public string ResolveAddress(string input)
    {
        var text = (input ?? string.Empty).Trim();
        if (text.Length == 0)
        {
            return "about:blank";
        }

        if (Path.IsPathRooted(text) && !text.StartsWith("//", StringComparison.Ordinal))
        {
            return new Uri(Path.GetFullPath(text)).AbsoluteUri;
        }

        if (text.Contains("://", StringComparison.Ordinal) || text.StartsWith("about:", StringComparison.OrdinalIgnoreCase))
        {
            return text;
        }

        var host = text.Split('/', ':')[0];
        var local = host.Equals("localhost", StringComparison.OrdinalIgnoreCase) || host.StartsWith("127.", StringComparison.Ordinal);
        return (local ? "http://" : "https://") + text;
    }

    public bool IsNavigationAllowed(string address, out string message)
    {
        if (!Uri.TryCreate(address, UriKind.Absolute, out var uri))
        {
            message = "not a valid address: " + address;
            return false;
        }

        if (!NavigationSchemes.Contains(uri.Scheme, StringComparer.OrdinalIgnoreCase))
        {
            message = $"the {uri.Scheme}: scheme is not allowed";
            return false;
        }

        if (MatchesHost(uri.Host, Settings.BlockedHosts))
        {
            message = uri.Host + " is blocked by policy";
            return false;
        }

        if (uri.Scheme is "http" or "https" && Settings.AllowedNavigationHosts.Count > 0 && !MatchesHost(uri.Host, Settings.AllowedNavigationHosts))
        {
            message = uri.Host + " is not in the allowed hosts";
            return false;
        }

        message = string.Empty;
        return true;
    }

    public bool ShouldBlockResource(string url, string topLevelAddress, string resourceType, out string reason)
    {
        if (!Uri.TryCreate(url, UriKind.Absolute, out var uri))
        {
            reason = "invalid address";
            return true;
        }

        if (!ResourceSchemes.Contains(uri.Scheme, StringComparer.OrdinalIgnoreCase))
        {
            reason = $"{resourceType}: the {uri.Scheme}: scheme is not allowed";
            return true;
        }

        if (MatchesHost(uri.Host, Settings.BlockedHosts))
        {
            reason = $"{resourceType}: {uri.Host} is blocked by policy";
            return true;
        }

        reason = string.Empty;
        return false;
    }

    /// <summary>
    /// User information and the fragment are always removed; the query string only when
    /// includeQuery is false. Text that is not an absolute URL is cut at '?' or '#' the same way.
    /// </summary>
    public static string RedactUrl(string url, bool includeQuery)
    {
        if (string.IsNullOrEmpty(url))
        {
            return string.Empty;
        }

        if (!Uri.TryCreate(url, UriKind.Absolute, out var uri) || uri.Scheme is not ("http" or "https" or "file"))
        {
            var cut = url.IndexOfAny(includeQuery ? ['#'] : ['?', '#']);
            return cut < 0 ? url : url[..cut];
        }

        var builder = new UriBuilder(uri) { UserName = string.Empty, Password = string.Empty, Fragment = string.Empty };
        if (!includeQuery)
        {
            builder.Query = string.Empty;
        }

        return builder.Uri.AbsoluteUri;
    }

    static bool MatchesHost(string host, IReadOnlyList<string> hosts) => hosts.Any(entry =>
        host.Equals(entry, StringComparison.OrdinalIgnoreCase) ||
        host.EndsWith("." + entry.TrimStart('.'), StringComparison.OrdinalIgnoreCase));
}
