/*
 * Immutable records hold a distance between two pincodes, wrap it with the source page URL and
 * title, and report an upload outcome.
 */
namespace Brilelio.Browser.Core.Distance;

public sealed record PinDistanceCacheUploadResult(bool Success, int? StatusCode, string Message);

public sealed record PinDistanceInformation
{
    public required string SourcePincode { get; init; }
    public required string DestinationPincode { get; init; }
    public int DistanceKm { get; init; }
    public double Confidence { get; init; }
}

public sealed record PinDistanceCollection
{
    /// <summary>
    /// Defaults to creation time in UTC when not set.
    /// </summary>
    public DateTimeOffset CapturedAt { get; init; } = DateTimeOffset.UtcNow;
    public required string SourceUrl { get; init; }
    public required string PageTitle { get; init; }
    public required PinDistanceInformation Distance { get; init; }
}
