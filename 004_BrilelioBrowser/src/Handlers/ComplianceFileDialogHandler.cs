using CefSharp;

namespace Brilelio.Browser.Handlers;

/// <summary>
/// While the compliance workflow has reached the portal's approved upload input, an open-file
/// dialog is answered with the saved payload copy; otherwise the engine shows its own dialog.
/// </summary>
internal sealed class ComplianceFileDialogHandler : IDialogHandler
{
    private readonly Func<string?> _payloadPath;
    private readonly Func<bool> _enabled;

    public ComplianceFileDialogHandler(Func<string?> payloadPath, Func<bool> enabled)
    {
        _payloadPath = payloadPath;
        _enabled = enabled;
    }

    public bool OnFileDialog(IWebBrowser chromiumWebBrowser, IBrowser browser, CefFileDialogMode mode, string title, string defaultFilePath, IReadOnlyCollection<string> acceptFilters, IFileDialogCallback callback)
    {
        var path = _payloadPath();
        if (mode != CefFileDialogMode.Open || !_enabled() || string.IsNullOrWhiteSpace(path) || !File.Exists(path))
        {
            return false;
        }

        using (callback)
        {
            callback.Continue([path!]);
        }

        return true;
    }
}
