namespace Brilelio.Browser.Core.Extraction;

/// <summary>
/// The rendered page as read from the browser: address, title, visible text and its tables.
/// Saved by BrowserDataStore and sent by ExtractionUploadClient as JSON.
/// </summary>
public sealed record PageExtraction
{
    public DateTimeOffset CapturedAt { get; init; } = DateTimeOffset.UtcNow;
    public required string Url { get; init; }
    public string Host { get; init; } = string.Empty;
    public string Title { get; init; } = string.Empty;
    public string Text { get; init; } = string.Empty;
    public IReadOnlyList<PageTable> Tables { get; init; } = [];
}

/// <summary>One HTML table, each row the trimmed text of its cells.</summary>
public sealed record PageTable
{
    public IReadOnlyList<IReadOnlyList<string>> Rows { get; init; } = [];
}

public sealed record UploadResult(bool Success, int StatusCode, string Message);
