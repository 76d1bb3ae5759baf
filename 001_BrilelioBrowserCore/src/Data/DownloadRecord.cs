namespace Brilelio.Browser.Core.Data;

/// <summary>
/// One download decision or outcome: Allowed false with a Reason when the policy refused it;
/// Path is where the file was saved.
/// </summary>
public sealed record DownloadRecord(
    DateTimeOffset Timestamp,
    string Url,
    string SuggestedFileName,
    string? MimeType,
    long TotalBytes,
    bool Allowed,
    string? Path,
    string? Reason);
