using CefSharp;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;

namespace Brilelio.Browser.Handlers;

/// <summary>
/// Downloads go to the profile's Downloads folder without a dialog when the policy allows them;
/// each refusal and each finished or cancelled download is written to downloads.jsonl.
/// </summary>
internal sealed class ControlledDownloadHandler : IDownloadHandler
{
    private readonly Func<BrowserPolicy> _policy;
    private readonly BrowserDataStore _dataStore;
    private readonly Action<string> _setStatus;

    public ControlledDownloadHandler(Func<BrowserPolicy> policy, BrowserDataStore dataStore, Action<string> setStatus)
    {
        _policy = policy;
        _dataStore = dataStore;
        _setStatus = setStatus;
    }

    public bool CanDownload(IWebBrowser chromiumWebBrowser, IBrowser browser, string url, string requestMethod)
    {
        var policy = _policy();
        var reason = "downloads are turned off by policy";
        if (policy.Settings.AllowDownloads && !policy.ShouldBlockResource(url, chromiumWebBrowser.Address, "Download", out reason))
        {
            return true;
        }

        _dataStore.RecordDownload(new DownloadRecord(DateTimeOffset.UtcNow, BrowserPolicy.RedactUrl(url, policy.Settings.IncludeQueryStringInHistory), string.Empty, null, 0, false, null, reason));
        _setStatus("Download blocked: " + reason);
        return false;
    }

    public bool OnBeforeDownload(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IBeforeDownloadCallback callback)
    {
        var name = string.Concat((string.IsNullOrWhiteSpace(downloadItem.SuggestedFileName) ? "download" : downloadItem.SuggestedFileName)
            .Select(character => Path.GetInvalidFileNameChars().Contains(character) ? '_' : character));
        var path = Path.Combine(_dataStore.DownloadsRoot, name);
        // An existing file is kept: the new one gets " (n)" before its extension.
        for (var number = 1; File.Exists(path); number++)
        {
            path = Path.Combine(_dataStore.DownloadsRoot, $"{Path.GetFileNameWithoutExtension(name)} ({number}){Path.GetExtension(name)}");
        }

        _setStatus("Downloading " + Path.GetFileName(path) + "...");
        using (callback)
        {
            callback.Continue(path, showDialog: false);
        }

        return true;
    }

    public void OnDownloadUpdated(IWebBrowser chromiumWebBrowser, IBrowser browser, DownloadItem downloadItem, IDownloadItemCallback callback)
    {
        if (!downloadItem.IsComplete && !downloadItem.IsCancelled)
        {
            return;
        }

        var settings = _policy().Settings;
        _dataStore.RecordDownload(new DownloadRecord(
            DateTimeOffset.UtcNow,
            BrowserPolicy.RedactUrl(downloadItem.Url, settings.IncludeQueryStringInHistory),
            downloadItem.SuggestedFileName,
            downloadItem.MimeType,
            downloadItem.TotalBytes,
            true,
            downloadItem.IsComplete ? downloadItem.FullPath : null,
            downloadItem.IsComplete ? null : "cancelled"));
        _setStatus(downloadItem.IsComplete ? "Downloaded: " + downloadItem.FullPath : "Download cancelled: " + downloadItem.SuggestedFileName);
    }
}
