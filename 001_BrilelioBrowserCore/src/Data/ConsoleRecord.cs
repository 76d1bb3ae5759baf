namespace Brilelio.Browser.Core.Data;

public sealed record ConsoleRecord(
    DateTimeOffset Timestamp,
    string Level,
    string Message,
    string Source,
    int Line);
