/*
 * Immutable record with value equality, holding one history entry's time, URL, title, status code
 * and outcome.
 */
namespace Brilelio.Browser.Core.Data;

public sealed record HistoryRecord(
    DateTimeOffset Timestamp,
    string Url,
    string Title,
    int HttpStatusCode,
    bool Success,
    string Error);
