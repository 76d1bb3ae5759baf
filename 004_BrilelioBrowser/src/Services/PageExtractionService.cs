using System.Text.Json;
using System.Text.RegularExpressions;
using CefSharp;
using CefSharp.WinForms;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Extraction;

namespace Brilelio.Browser.Services;

/// <summary>
/// Reads the rendered main frame: address, title, visible text and tables. With script access
/// the DOM is read (innerText and table cells); without it, the engine's frame text is used and
/// no tables are given. The address is stored redacted as the history setting says.
/// </summary>
internal static class PageExtractionService
{
    const string ReadPageScript = @"(() => JSON.stringify({
  url: location.href,
  title: document.title || '',
  text: document.body ? document.body.innerText : '',
  tables: Array.from(document.querySelectorAll('table')).map(table =>
    Array.from(table.rows).map(row => Array.from(row.cells).map(cell => (cell.innerText || '').trim())))
}))()";

    public static async Task<PageExtraction> ExtractAsync(ChromiumWebBrowser browser, BrowserPolicySettings settings, CancellationToken cancellationToken)
    {
        ArgumentNullException.ThrowIfNull(browser);
        cancellationToken.ThrowIfCancellationRequested();
        if (!browser.IsBrowserInitialized)
        {
            throw new InvalidOperationException("The browser has not started yet.");
        }

        using var frame = browser.GetMainFrame();
        string url, title, text;
        var tables = new List<PageTable>();
        if (browser.CanExecuteJavascriptInMainFrame)
        {
            var response = await frame.EvaluateScriptAsync(ReadPageScript).ConfigureAwait(false);
            if (!response.Success || response.Result is not string json)
            {
                throw new InvalidOperationException("The page could not be read: " + response.Message);
            }

            using var document = JsonDocument.Parse(json);
            var root = document.RootElement;
            url = root.GetProperty("url").GetString() ?? frame.Url;
            title = root.GetProperty("title").GetString() ?? string.Empty;
            text = root.GetProperty("text").GetString() ?? string.Empty;
            foreach (var table in root.GetProperty("tables").EnumerateArray())
            {
                tables.Add(new PageTable
                {
                    Rows = table.EnumerateArray()
                        .Select(row => (IReadOnlyList<string>)row.EnumerateArray().Select(cell => cell.GetString() ?? string.Empty).ToArray())
                        .ToArray()
                });
            }
        }
        else
        {
            url = frame.Url;
            text = await frame.GetTextAsync().ConfigureAwait(false);
            var source = await frame.GetSourceAsync().ConfigureAwait(false);
            title = System.Net.WebUtility.HtmlDecode(Regex.Match(source, @"<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase | RegexOptions.Singleline).Groups[1].Value).Trim();
        }

        cancellationToken.ThrowIfCancellationRequested();
        return new PageExtraction
        {
            CapturedAt = DateTimeOffset.Now,
            Url = BrowserPolicy.RedactUrl(url, settings.IncludeQueryStringInHistory),
            Host = Uri.TryCreate(url, UriKind.Absolute, out var uri) ? uri.Host : string.Empty,
            Title = title,
            Text = text,
            Tables = tables
        };
    }
}
