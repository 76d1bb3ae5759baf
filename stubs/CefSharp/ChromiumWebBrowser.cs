// Stand-in for CefSharp.WinForms.ChromiumWebBrowser (the Chromium browser control). No engine is
// rebuilt here. When Debian's chromium is installed, the control hands each page to it over the
// DevTools protocol (DevTools.cs): it navigates, evaluates the page scripts, asks the request,
// resource, dialog, popup and download handlers for what chromium reports, and raises CefSharp's
// load events; the window shows the page's text. Without chromium it fetches the main document
// itself (http/https through HttpClient, file: from disk, about:blank), shows its text, keeps a
// back/forward history and raises the same events; no sub-resources are fetched and no JavaScript
// runs (EvaluateScriptAsync answers Success = false, CanExecuteJavascriptInMainFrame is false).
using System.Net;
using System.Text.Json;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using CefSharp.Internals;

namespace CefSharp.WinForms;

public class ChromiumWebBrowser : Control, IWebBrowser, IBrowser
{
    static readonly HttpClient Http = new(new HttpClientHandler { AllowAutoRedirect = true }) { Timeout = TimeSpan.FromSeconds(60) };
    static int _nextDownloadId;

    readonly string _initialAddress;
    readonly TextBox _view = new() { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Vertical, WordWrap = true };
    readonly List<string> _history = [];
    int _historyIndex = -1;
    CancellationTokenSource? _load;
    MainFrame _frame = new(string.Empty, string.Empty, string.Empty);
    DevToolsPage? _devTools;
    volatile string? _mainFrameId;
    string _devToolsAddress = string.Empty;
    int _devToolsStatus;
    int _devToolsLoads;
    bool _devToolsCanGoBack;
    bool _devToolsCanGoForward;

    public ChromiumWebBrowser(string address)
    {
        _initialAddress = address ?? string.Empty;
        Controls.Add(_view);
    }

    public event EventHandler<AddressChangedEventArgs>? AddressChanged;
    public event EventHandler<TitleChangedEventArgs>? TitleChanged;
    public event EventHandler<LoadingStateChangedEventArgs>? LoadingStateChanged;
    public event EventHandler<StatusMessageEventArgs>? StatusMessage;
    public event EventHandler<ConsoleMessageEventArgs>? ConsoleMessage;
    public event EventHandler<FrameLoadEndEventArgs>? FrameLoadEnd;
    public event EventHandler<LoadErrorEventArgs>? LoadError;
    public event EventHandler? IsBrowserInitializedChanged;

    public IRequestHandler? RequestHandler { get; set; }
    public IDownloadHandler? DownloadHandler { get; set; }
    public ILifeSpanHandler? LifeSpanHandler { get; set; }
    public IDialogHandler? DialogHandler { get; set; }

    public bool IsBrowserInitialized { get; private set; }
    /// <summary>True with chromium behind the control; the plain loader runs no scripts.</summary>
    public bool CanExecuteJavascriptInMainFrame => _devTools is not null;
    public bool CanGoBack => _devTools is null ? _historyIndex > 0 : _devToolsCanGoBack;
    public bool CanGoForward => _devTools is null ? _historyIndex >= 0 && _historyIndex < _history.Count - 1 : _devToolsCanGoForward;
    public string Address => _devTools is null ? _frame.Url : _devToolsAddress;
    int IBrowser.Identifier => GetHashCode();

    public IFrame GetMainFrame() => _devTools is null ? _frame : new DevToolsFrame(this, true, _devToolsAddress);

    public void LoadUrl(string url)
    {
        if (_devTools is null) Navigate(url, addToHistory: true);
        else _ = DevToolsNavigateAsync(url);
    }

    public void Back()
    {
        if (_devTools is not null) _ = DevToolsHistoryAsync(-1);
        else if (CanGoBack) Navigate(_history[--_historyIndex], addToHistory: false);
    }

    public void Forward()
    {
        if (_devTools is not null) _ = DevToolsHistoryAsync(1);
        else if (CanGoForward) Navigate(_history[++_historyIndex], addToHistory: false);
    }

    public void Reload()
    {
        if (_devTools is not null) _ = Send("Page.reload");
        else if (_historyIndex >= 0) Navigate(_history[_historyIndex], addToHistory: false);
    }

    public void Stop()
    {
        if (_devTools is not null) _ = Send("Page.stopLoading");
        else _load?.Cancel();
    }

    /// <summary>There are no developer tools: the page source is shown in a window instead.</summary>
    public async void ShowDevTools()
    {
        var source = new TextBox { Multiline = true, ReadOnly = true, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Text = await GetMainFrame().GetSourceAsync() };
        var form = new Form { Text = "Source: " + Address, Width = 800, Height = 600 };
        form.Controls.Add(source);
        form.Show(FindForm());
    }

    protected override void OnHandleCreated(EventArgs e)
    {
        base.OnHandleCreated(e);
        BeginInvoke(new Action(async () =>
        {
            if (ChromiumProcess.ExecutablePath is not null)
            {
                await StartDevToolsAsync();
            }

            // As in CefSharp, the address given at creation starts loading first; a LoadUrl made
            // when the initialised event is raised replaces it.
            IsBrowserInitialized = true;
            if (_initialAddress.Length > 0) LoadUrl(_initialAddress);
            IsBrowserInitializedChanged?.Invoke(this, EventArgs.Empty);
        }));
    }

    protected override void OnResize(EventArgs e)
    {
        base.OnResize(e);
        _view.Bounds = ClientRectangle;
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            _load?.Cancel();
            if (_devTools is not null)
            {
                _devTools.Dispose();
                _devTools = null;
                ChromiumProcess.Release();
            }
        }

        base.Dispose(disposing);
    }

    async Task StartDevToolsAsync()
    {
        try
        {
            var port = await Task.Run(ChromiumProcess.Start);
            DevToolsPage? page = null;
            try
            {
                page = await DevToolsPage.OpenAsync(port, OnDevToolsEvent);
                foreach (var (method, parameters) in new (string, object?)[]
                {
                    ("Page.enable", null),
                    ("Runtime.enable", null),
                    ("Network.enable", null),
                    ("Fetch.enable", new { patterns = new[] { new { urlPattern = "*", requestStage = "Request" } } }),
                    ("Page.setInterceptFileChooserDialog", new { enabled = true }),
                    ("Page.setDownloadBehavior", new { behavior = "deny" })
                })
                {
                    await page.SendAsync(method, parameters);
                }
            }
            catch
            {
                page?.Dispose();
                ChromiumProcess.Release();
                throw;
            }

            _devTools = page;
        }
        catch (Exception exception) when (exception is InvalidOperationException or TimeoutException or IOException or HttpRequestException or System.Net.WebSockets.WebSocketException or System.ComponentModel.Win32Exception or JsonException or AggregateException)
        {
            // chromium could not be reached: the plain loader takes over.
            System.Diagnostics.Trace.WriteLine("CefSharp stand-in: chromium not used: " + exception.Message);
        }
    }

    Task<JsonElement> Send(string method, object? parameters = null)
        => _devTools?.SendAsync(method, parameters) ?? Task.FromException<JsonElement>(new InvalidOperationException("The browser is closed."));

    void OnDevToolsEvent(string method, JsonElement parameters)
    {
        if (method == "Fetch.requestPaused")
        {
            // As in CEF, the request hooks run on the engine's thread, not the UI thread.
            OnRequestPaused(parameters);
            return;
        }

        if (IsHandleCreated && !IsDisposed)
        {
            try { BeginInvoke(new Action(() => OnDevToolsUiEvent(method, parameters))); }
            catch (InvalidOperationException) { }
        }
    }

    void OnRequestPaused(JsonElement parameters)
    {
        var requestId = parameters.GetProperty("requestId").GetString();
        var url = parameters.GetProperty("request").GetProperty("url").GetString() ?? string.Empty;
        var type = parameters.GetProperty("resourceType").GetString();
        var frameId = parameters.TryGetProperty("frameId", out var id) ? id.GetString() : null;
        var isMain = _mainFrameId is null || frameId == _mainFrameId;
        var frame = new DevToolsFrame(this, isMain, url);
        var request = new Request(url, parameters.GetProperty("request").GetProperty("method").GetString() ?? "GET", MapResourceType(type, isMain));
        string? refusal = null;
        if (type == "Document" && RequestHandler?.OnBeforeBrowse(this, this, frame, request, false, false) == true)
        {
            refusal = "Aborted";
        }
        else
        {
            var disableDefault = false;
            var handler = RequestHandler?.GetResourceRequestHandler(this, this, frame, request, type == "Document", false, string.Empty, ref disableDefault);
            if (handler?.OnBeforeResourceLoad(this, this, frame, request, NoCallback.Instance) == CefReturnValue.Cancel) refusal = "BlockedByClient";
        }

        _ = Send(refusal is null ? "Fetch.continueRequest" : "Fetch.failRequest", refusal is null ? new { requestId } : new { requestId, errorReason = refusal });
    }

    void OnDevToolsUiEvent(string method, JsonElement parameters)
    {
        switch (method)
        {
            case "Page.frameStartedLoading" when _mainFrameId is null || parameters.GetProperty("frameId").GetString() == _mainFrameId:
                _devToolsStatus = 0;
                _devToolsLoads++;
                LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, true));
                break;
            case "Page.frameNavigated" when !parameters.GetProperty("frame").TryGetProperty("parentId", out _):
                var frame = parameters.GetProperty("frame");
                _mainFrameId = frame.GetProperty("id").GetString();
                _devToolsAddress = frame.GetProperty("url").GetString() + (frame.TryGetProperty("urlFragment", out var fragment) ? fragment.GetString() : string.Empty);
                AddressChanged?.Invoke(this, new AddressChangedEventArgs(this, _devToolsAddress));
                break;
            case "Network.responseReceived" when parameters.GetProperty("type").GetString() == "Document" && parameters.TryGetProperty("frameId", out var frameId) && frameId.GetString() == _mainFrameId:
                _devToolsStatus = parameters.GetProperty("response").GetProperty("status").GetInt32();
                break;
            case "Page.loadEventFired":
                _ = FinishDevToolsLoadAsync();
                break;
            case "Runtime.consoleAPICalled":
                var text = string.Join(" ", parameters.GetProperty("args").EnumerateArray().Select(argument =>
                    argument.TryGetProperty("value", out var value) ? value.ToString() : argument.TryGetProperty("description", out var description) ? description.GetString() : string.Empty));
                var callFrame = parameters.TryGetProperty("stackTrace", out var stack) ? stack.GetProperty("callFrames").EnumerateArray().FirstOrDefault() : default;
                var level = parameters.GetProperty("type").GetString() switch { "error" or "assert" => LogSeverity.Error, "warning" => LogSeverity.Warning, "debug" => LogSeverity.Verbose, _ => LogSeverity.Info };
                ConsoleMessage?.Invoke(this, new ConsoleMessageEventArgs(level, text, callFrame.ValueKind == JsonValueKind.Object ? callFrame.GetProperty("url").GetString() ?? string.Empty : string.Empty,
                    callFrame.ValueKind == JsonValueKind.Object ? callFrame.GetProperty("lineNumber").GetInt32() + 1 : 0));
                break;
            case "Page.fileChooserOpened":
                var nodeId = parameters.TryGetProperty("backendNodeId", out var node) ? node.GetInt32() : 0;
                var mode = parameters.GetProperty("mode").GetString() == "selectMultiple" ? CefFileDialogMode.OpenMultiple : CefFileDialogMode.Open;
                DialogHandler?.OnFileDialog(this, this, mode, string.Empty, string.Empty, [], new FileDialogCallback(files => Send("DOM.setFileInputFiles", new { files, backendNodeId = nodeId })));
                break;
            case "Page.windowOpen":
                LifeSpanHandler?.OnBeforePopup(this, this, GetMainFrame(), parameters.GetProperty("url").GetString() ?? string.Empty, parameters.GetProperty("windowName").GetString() ?? string.Empty,
                    WindowOpenDisposition.NewPopup, parameters.GetProperty("userGesture").GetBoolean(), out _);
                break;
            case "Page.downloadWillBegin":
                _ = DownloadFromDevToolsAsync(parameters.GetProperty("url").GetString() ?? string.Empty, parameters.GetProperty("suggestedFilename").GetString() ?? "download");
                break;
        }
    }

    async Task FinishDevToolsLoadAsync()
    {
        // The load that finished is the one at the time of the event; a later navigation may change
        // the address while the page is read.
        var address = _devToolsAddress;
        var load = _devToolsLoads;
        try
        {
            var history = await Send("Page.getNavigationHistory");
            var index = history.GetProperty("currentIndex").GetInt32();
            _devToolsCanGoBack = index > 0;
            _devToolsCanGoForward = index < history.GetProperty("entries").GetArrayLength() - 1;
            var frame = new DevToolsFrame(this, true, address);
            var title = (await frame.EvaluateScriptAsync("document.title")).Result as string;
            var text = await frame.GetTextAsync();
            if (load == _devToolsLoads)
            {
                _view.Text = text.Replace("\n", Environment.NewLine);
                TitleChanged?.Invoke(this, new TitleChangedEventArgs(string.IsNullOrEmpty(title) ? address : title!));
                LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, false));
            }

            FrameLoadEnd?.Invoke(this, new FrameLoadEndEventArgs(frame, address, _devToolsStatus == 0 ? 200 : _devToolsStatus));
        }
        catch (InvalidOperationException)
        {
            // The page closed while it was read.
        }
    }

    async Task DevToolsNavigateAsync(string url)
    {
        try
        {
            var result = await Send("Page.navigate", new { url });
            if (result.TryGetProperty("errorText", out var error))
            {
                var text = error.GetString() ?? string.Empty;
                var code = text.Contains("ERR_ABORTED") ? CefErrorCode.Aborted : text.Contains("ERR_BLOCKED_BY_CLIENT") ? CefErrorCode.BlockedByClient
                    : text.Contains("ERR_FILE_NOT_FOUND") ? CefErrorCode.FileNotFound : text.Contains("ERR_NAME_NOT_RESOLVED") ? CefErrorCode.NameNotResolved
                    : text.Contains("ERR_CONNECTION_REFUSED") ? CefErrorCode.ConnectionRefused : CefErrorCode.Failed;
                Fail(new DevToolsFrame(this, true, url), code, text, url);
            }
        }
        catch (InvalidOperationException exception)
        {
            Fail(new DevToolsFrame(this, true, url), CefErrorCode.Failed, exception.Message, url);
        }
    }

    async Task DevToolsHistoryAsync(int step)
    {
        var history = await Send("Page.getNavigationHistory");
        var entries = history.GetProperty("entries");
        var index = history.GetProperty("currentIndex").GetInt32() + step;
        if (index >= 0 && index < entries.GetArrayLength())
        {
            await Send("Page.navigateToHistoryEntry", new { entryId = entries[index].GetProperty("id").GetInt32() });
        }
    }

    async Task DownloadFromDevToolsAsync(string url, string suggestedName)
    {
        try
        {
            using var response = await Http.GetAsync(url);
            await DownloadAsync(url, suggestedName, response, CancellationToken.None);
        }
        catch (Exception exception) when (exception is HttpRequestException or TaskCanceledException or IOException)
        {
            StatusMessage?.Invoke(this, new StatusMessageEventArgs("Download failed: " + exception.Message));
        }
    }

    static ResourceType MapResourceType(string? type, bool isMainFrame) => type switch
    {
        "Document" => isMainFrame ? ResourceType.MainFrame : ResourceType.SubFrame,
        "Stylesheet" => ResourceType.Stylesheet,
        "Script" => ResourceType.Script,
        "Image" => ResourceType.Image,
        "Font" => ResourceType.FontResource,
        "Media" => ResourceType.Media,
        "XHR" or "Fetch" or "EventSource" or "WebSocket" => ResourceType.Xhr,
        "Ping" => ResourceType.Ping,
        "CSPViolationReport" => ResourceType.CspReport,
        _ => ResourceType.SubResource
    };

    void Navigate(string url, bool addToHistory)
    {
        var previous = _load;
        _load = new CancellationTokenSource();
        previous?.Cancel();
        _ = LoadAsync(url, addToHistory, _load.Token);
    }

    async Task LoadAsync(string url, bool addToHistory, CancellationToken token)
    {
        var frame = new MainFrame(url, string.Empty, string.Empty);
        var request = new Request(url, "GET", ResourceType.MainFrame);
        LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, true));
        try
        {
            if (RequestHandler?.OnBeforeBrowse(this, this, frame, request, false, false) == true)
            {
                Fail(frame, CefErrorCode.Aborted, "net::ERR_ABORTED", url);
                return;
            }

            var disableDefault = false;
            var resourceHandler = RequestHandler?.GetResourceRequestHandler(this, this, frame, request, true, false, string.Empty, ref disableDefault);
            if (!Uri.TryCreate(url, UriKind.Absolute, out var uri))
            {
                Fail(frame, CefErrorCode.InvalidUrl, "net::ERR_INVALID_URL", url);
                return;
            }

            if (uri.Scheme is not ("http" or "https" or "file" or "about"))
            {
                resourceHandler?.OnProtocolExecution(this, this, frame, request);
                Fail(frame, CefErrorCode.UnknownUrlScheme, "net::ERR_UNKNOWN_URL_SCHEME", url);
                return;
            }

            if (resourceHandler?.OnBeforeResourceLoad(this, this, frame, request, NoCallback.Instance) == CefReturnValue.Cancel)
            {
                Fail(frame, CefErrorCode.BlockedByClient, "net::ERR_BLOCKED_BY_CLIENT", url);
                return;
            }

            string html;
            int status;
            var finalUrl = url;
            if (uri.Scheme == "about")
            {
                (html, status) = (string.Empty, 200);
            }
            else if (uri.IsFile)
            {
                if (!File.Exists(uri.LocalPath))
                {
                    Fail(frame, CefErrorCode.FileNotFound, "net::ERR_FILE_NOT_FOUND", url);
                    return;
                }

                (html, status) = (File.ReadAllText(uri.LocalPath), 200);
            }
            else
            {
                using var response = await Http.GetAsync(uri, token);
                finalUrl = response.RequestMessage?.RequestUri?.AbsoluteUri ?? url;
                var disposition = response.Content.Headers.ContentDisposition;
                if (disposition?.DispositionType?.Equals("attachment", StringComparison.OrdinalIgnoreCase) == true)
                {
                    var name = (disposition.FileNameStar ?? disposition.FileName ?? Path.GetFileName(uri.LocalPath)).Trim('"');
                    await DownloadAsync(finalUrl, name, response, token);
                    LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, false));
                    return;
                }

                html = await response.Content.ReadAsStringAsync();
                status = (int)response.StatusCode;
            }

            token.ThrowIfCancellationRequested();
            if (addToHistory)
            {
                _history.RemoveRange(_historyIndex + 1, _history.Count - _historyIndex - 1);
                _history.Add(finalUrl);
                _historyIndex = _history.Count - 1;
            }

            var title = WebUtility.HtmlDecode(Regex.Match(html, @"<title[^>]*>(.*?)</title>", RegexOptions.IgnoreCase | RegexOptions.Singleline).Groups[1].Value).Trim();
            _frame = new MainFrame(finalUrl, html, HtmlText.ToText(html));
            _view.Text = _frame.Text.Replace("\n", Environment.NewLine);
            AddressChanged?.Invoke(this, new AddressChangedEventArgs(this, finalUrl));
            TitleChanged?.Invoke(this, new TitleChangedEventArgs(title.Length > 0 ? title : finalUrl));
            LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, false));
            FrameLoadEnd?.Invoke(this, new FrameLoadEndEventArgs(_frame, finalUrl, status));
        }
        catch (OperationCanceledException) when (token.IsCancellationRequested)
        {
            Fail(frame, CefErrorCode.Aborted, "net::ERR_ABORTED", url);
        }
        catch (Exception exception) when (exception is HttpRequestException or TaskCanceledException or IOException or UnauthorizedAccessException)
        {
            Fail(frame, exception is TaskCanceledException ? CefErrorCode.TimedOut : CefErrorCode.Failed, exception.Message, url);
        }
    }

    async Task DownloadAsync(string url, string suggestedName, HttpResponseMessage response, CancellationToken token)
    {
        if (DownloadHandler is null || !DownloadHandler.CanDownload(this, this, url, "GET"))
        {
            return;
        }

        var item = new DownloadItem
        {
            Id = Interlocked.Increment(ref _nextDownloadId),
            Url = url,
            SuggestedFileName = suggestedName,
            MimeType = response.Content.Headers.ContentType?.MediaType ?? string.Empty,
            TotalBytes = response.Content.Headers.ContentLength ?? -1,
            IsInProgress = true
        };
        var before = new BeforeDownloadCallback();
        DownloadHandler.OnBeforeDownload(this, this, item, before);
        var updated = new DownloadItemCallback();
        if (string.IsNullOrEmpty(before.Path))
        {
            item.IsInProgress = false;
            item.IsCancelled = true;
            DownloadHandler.OnDownloadUpdated(this, this, item, updated);
            return;
        }

        var bytes = await response.Content.ReadAsByteArrayAsync();
        token.ThrowIfCancellationRequested();
        Directory.CreateDirectory(Path.GetDirectoryName(before.Path)!);
        File.WriteAllBytes(before.Path, bytes);
        item.FullPath = before.Path;
        item.ReceivedBytes = bytes.Length;
        item.TotalBytes = bytes.Length;
        item.IsInProgress = false;
        item.IsComplete = true;
        DownloadHandler.OnDownloadUpdated(this, this, item, updated);
    }

    void Fail(IFrame frame, CefErrorCode code, string text, string url)
    {
        LoadError?.Invoke(this, new LoadErrorEventArgs(frame, code, text, url));
        LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(this, CanGoBack, CanGoForward, false));
    }

    sealed class MainFrame(string url, string source, string text) : IFrame
    {
        public bool IsMain => true;
        public string Url { get; } = url;
        public string Source { get; } = source;
        public string Text { get; } = text;

        public Task<JavascriptResponse> EvaluateScriptAsync(string script, string? scriptUrl = "about:blank", int startLine = 1, TimeSpan? timeout = null)
            => Task.FromResult(new JavascriptResponse { Success = false, Message = "The browser engine stand-in runs no JavaScript." });

        public Task<string> GetTextAsync() => Task.FromResult(Text);

        public Task<string> GetSourceAsync() => Task.FromResult(Source);

        public void Dispose()
        {
        }
    }

    sealed class DevToolsFrame(ChromiumWebBrowser owner, bool isMain, string url) : IFrame
    {
        public bool IsMain { get; } = isMain;
        public string Url { get; } = url;

        public async Task<JavascriptResponse> EvaluateScriptAsync(string script, string? scriptUrl = "about:blank", int startLine = 1, TimeSpan? timeout = null)
        {
            try
            {
                var result = await owner.Send("Runtime.evaluate", new { expression = script, returnByValue = true, awaitPromise = true }).ConfigureAwait(false);
                if (result.TryGetProperty("exceptionDetails", out var exception))
                {
                    var message = exception.TryGetProperty("exception", out var thrown) && thrown.TryGetProperty("description", out var description)
                        ? description.GetString() : exception.GetProperty("text").GetString();
                    return new JavascriptResponse { Success = false, Message = message };
                }

                var value = result.GetProperty("result");
                return new JavascriptResponse { Success = true, Result = value.TryGetProperty("value", out var returned) ? DevToolsPage.ToObject(returned) : null };
            }
            catch (InvalidOperationException exception)
            {
                return new JavascriptResponse { Success = false, Message = exception.Message };
            }
        }

        public async Task<string> GetTextAsync()
            => (await EvaluateScriptAsync("document.body ? document.body.innerText : ''").ConfigureAwait(false)).Result as string ?? string.Empty;

        public async Task<string> GetSourceAsync()
            => (await EvaluateScriptAsync("document.documentElement ? document.documentElement.outerHTML : ''").ConfigureAwait(false)).Result as string ?? string.Empty;

        public void Dispose()
        {
        }
    }

    sealed class FileDialogCallback(Func<List<string>, Task> choose) : IFileDialogCallback
    {
        public void Continue(List<string> filePaths) => _ = choose(filePaths);
        public void Cancel() { }
        public void Dispose() { }
    }

    sealed class Request(string url, string method, ResourceType resourceType) : IRequest
    {
        public string Url { get; } = url;
        public string Method { get; } = method;
        public ResourceType ResourceType { get; } = resourceType;
    }

    sealed class NoCallback : IRequestCallback
    {
        public static readonly NoCallback Instance = new();
        public void Continue(bool allow) { }
        public void Cancel() { }
        public void Dispose() { }
    }

    sealed class BeforeDownloadCallback : IBeforeDownloadCallback
    {
        public string? Path { get; private set; }
        public void Continue(string downloadPath, bool showDialog) => Path = downloadPath;
        public void Dispose() { }
    }

    sealed class DownloadItemCallback : IDownloadItemCallback
    {
        public void Cancel() { }
        public void Dispose() { }
    }
}

/// <summary>
/// The page's text roughly as a browser's innerText gives it: scripts, styles and markup dropped,
/// block elements on their own lines, table cells separated by tabs, entities decoded.
/// </summary>
internal static class HtmlText
{
    static readonly Regex Hidden = new(@"<(script|style|head|noscript|template)\b[^>]*>.*?</\1\s*>|<!--.*?-->", RegexOptions.IgnoreCase | RegexOptions.Singleline);
    static readonly Regex Whitespace = new(@"\s+");
    static readonly Regex LineBreak = new(@"<br\b[^>]*>|</?(p|div|tr|li|ul|ol|h[1-6]|table|thead|tbody|section|article|header|footer|nav|form|fieldset|legend|dl|dt|dd|pre|blockquote|caption|main|aside)\b[^>]*>", RegexOptions.IgnoreCase);
    static readonly Regex CellEnd = new(@"</t[dh]\s*>", RegexOptions.IgnoreCase);
    static readonly Regex Tag = new(@"<[^>]*>");

    public static string ToText(string html)
    {
        var text = Whitespace.Replace(Hidden.Replace(html, " "), " ");
        text = CellEnd.Replace(LineBreak.Replace(text, "\n"), "\t");
        text = WebUtility.HtmlDecode(Tag.Replace(text, string.Empty));
        var lines = text.Split('\n').Select(line => line.Trim(' ', '\t', '\u00a0')).Where(line => line.Length > 0);
        return string.Join("\n", lines);
    }
}
