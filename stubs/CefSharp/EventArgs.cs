// Stand-in for the CefSharp browser engine: the event argument types CefSharp raises.
namespace CefSharp;

public sealed class AddressChangedEventArgs(IWebBrowser browser, string address) : EventArgs
{
    public IWebBrowser Browser { get; } = browser;
    public string Address { get; } = address;
}

public sealed class TitleChangedEventArgs(string title) : EventArgs
{
    public string Title { get; } = title;
}

public sealed class LoadingStateChangedEventArgs(IWebBrowser browser, bool canGoBack, bool canGoForward, bool isLoading) : EventArgs
{
    public IWebBrowser Browser { get; } = browser;
    public bool CanGoBack { get; } = canGoBack;
    public bool CanGoForward { get; } = canGoForward;
    public bool IsLoading { get; } = isLoading;
}

public sealed class StatusMessageEventArgs(string value) : EventArgs
{
    public string Value { get; } = value;
}

public sealed class ConsoleMessageEventArgs(LogSeverity level, string message, string source, int line) : EventArgs
{
    public LogSeverity Level { get; } = level;
    public string Message { get; } = message;
    public string Source { get; } = source;
    public int Line { get; } = line;
}

public sealed class FrameLoadEndEventArgs(IFrame frame, string url, int httpStatusCode) : EventArgs
{
    public IFrame Frame { get; } = frame;
    public string Url { get; } = url;
    public int HttpStatusCode { get; } = httpStatusCode;
}

public sealed class LoadErrorEventArgs(IFrame frame, CefErrorCode errorCode, string errorText, string failedUrl) : EventArgs
{
    public IFrame Frame { get; } = frame;
    public CefErrorCode ErrorCode { get; } = errorCode;
    public string ErrorText { get; } = errorText;
    public string FailedUrl { get; } = failedUrl;
}
