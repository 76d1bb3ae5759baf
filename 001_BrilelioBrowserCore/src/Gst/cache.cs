/*
 * Reads cache settings from a JSON file and defines the records for a cache lookup, an observation
 * to upload, and an upload's outcome.
 */
using System.Text.Json;

namespace Brilelio.Browser.Core.Gst;

public sealed record GstCacheSettings
{
    public bool Enabled { get; init; } = true;
    public string BaseUrl { get; init; } = "https://gst-cache.example/";
    /// <summary>
    /// Names the environment variable that holds the write key, not the key itself.
    /// </summary>
    public string WriteKeyEnvironmentVariable { get; init; } = "PMS_GST_CACHE_WRITE_KEY";
    public int TimeoutSeconds { get; init; } = 8;

    public static GstCacheSettings Load(string path)
    {
        // If the file is missing, or its JSON is the literal null, caching is turned off; absent
        // properties keep the defaults above.
        if (!File.Exists(path))
        {
            return new GstCacheSettings { Enabled = false };
        }

        // Web defaults bring camelCase naming and case-insensitive matching, which the explicit
        // flag also sets.
        return JsonSerializer.Deserialize<GstCacheSettings>(
            File.ReadAllText(path),
            new JsonSerializerOptions(JsonSerializerDefaults.Web) { PropertyNameCaseInsensitive = true })
            ?? new GstCacheSettings { Enabled = false };
    }
}

public sealed record GstCacheLookup(
    string SchemaVersion,
    string Gstin,
    DateTimeOffset LastObservedAt,
    DateTimeOffset ExpiresAt,
    bool Fresh,
    string? SourceUrl,
    string? PageTitle,
    string? Collector,
    int ObservationCount,
    GstTaxpayerInformation Taxpayer,
    bool VerifiedByGovernmentPortal = false,
    DateTimeOffset? GovernmentVerifiedAtUtc = null,
    string? VerificationSourceUrl = null);

public sealed record GstCacheObservation(
    DateTimeOffset CapturedAt,
    string? SourceUrl,
    string? PageTitle,
    string Collector,
    GstTaxpayerInformation Taxpayer);

/// <summary>
/// StatusCode is nullable, so a result can carry no status code.
/// </summary>
public sealed record GstCacheUploadResult(bool Success, int? StatusCode, string? Message);
