/*
 * Immutable record with value equality, describing one request's method, URL, type, initiator and
 * whether it was blocked, with a reason.
 */
namespace Brilelio.Browser.Core.Data;

public sealed record NetworkRecord(
    DateTimeOffset Timestamp,
    string Method,
    string Url,
    string ResourceType,
    string Initiator,
    bool Blocked,
    string Reason);
