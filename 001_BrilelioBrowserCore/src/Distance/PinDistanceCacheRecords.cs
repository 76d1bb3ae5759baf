namespace Brilelio.Browser.Core.Distance;

/// <summary>
/// The online cache's answer for one PIN pair, shaped like GstCacheLookup.
/// </summary>
public sealed record PinDistanceCacheLookup(
    string SchemaVersion,
    DateTimeOffset LastObservedAt,
    DateTimeOffset ExpiresAt,
    bool Fresh,
    string? SourceUrl,
    string? PageTitle,
    string? Collector,
    int ObservationCount,
    PinDistanceInformation Distance,
    bool VerifiedByGovernmentPortal = false,
    DateTimeOffset? GovernmentVerifiedAtUtc = null,
    string? VerificationSourceUrl = null);

public sealed record PinDistanceCacheObservation(
    DateTimeOffset CapturedAt,
    string? SourceUrl,
    string? PageTitle,
    string Collector,
    PinDistanceInformation Distance);

public sealed record PinDistanceCacheWriteResponse(bool Accepted, string? Message, int ObservationCount);
