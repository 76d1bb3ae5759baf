/*
 * Generic outcome of an online call: success flag, optional status code, message and payload.
 */
namespace Brilelio.Browser.Core.Online;

public sealed record PmsOnlineApiResult<T>(
    bool Success,
    int? StatusCode,
    string? Message,
    T? Value);
