/*
 * Wraps an HTTP client for a remote PIN-to-PIN distance cache, looking up fresh cached distances
 * and uploading newly observed ones. The constructor picks a base URI from an environment variable
 * or settings and creates the client only when the cache is enabled and the URI qualifies. Both
 * operations return early when that client is absent, and Dispose releases it.
 */
using System.Text.Json;
using Brilelio.Browser.Core.Gst;
using Brilelio.Browser.Core.Online;

namespace Brilelio.Browser.Core.Distance;

public sealed class PinDistanceCacheClient : IDisposable
{
    private readonly PmsOnlineApiClient? client;
    private readonly GstCacheSettings settings;

    public PinDistanceCacheClient(GstCacheSettings settings, HttpMessageHandler? handler = null)
    {
        this.settings = settings;
        if (TryGetBaseUri(out var baseUri))
        {
            client = new PmsOnlineApiClient(baseUri!, settings.TimeoutSeconds, handler);
        }
    }

    /// <summary>
    /// False when settings disable the cache or no usable base URI was found.
    /// </summary>
    public bool Enabled => settings.Enabled && client != null;

    public async Task<PinDistanceCacheLookup?> FindFreshAsync(string? sourcePincode, string? destinationPincode, CancellationToken cancellationToken = default)
    {
        // Both codes are normalized before validation, and the response must echo these normalized
        // forms exactly.
        var source = PinDistanceExtractor.NormalizePincode(sourcePincode);
        var destination = PinDistanceExtractor.NormalizePincode(destinationPincode);
        if (!Enabled || !PinDistanceExtractor.IsValidPincode(source) || !PinDistanceExtractor.IsValidPincode(destination))
        {
            return null;
        }

        var result = await client!.DownloadJsonAsync<PinDistanceCacheLookup>($"api/public/pin-distance/{Uri.EscapeDataString(source)}/{Uri.EscapeDataString(destination)}", cancellationToken).ConfigureAwait(false);
        var value = result.Value;
        // Accepts a response only if it is marked fresh, matches both codes ordinally, and gives a
        // distance from 0 to 4000 km inclusive; for example, 4000.5 yields null.
        return result.Success && value is not null && value.Fresh &&
               value.Distance.SourcePincode.Equals(source, StringComparison.Ordinal) &&
               value.Distance.DestinationPincode.Equals(destination, StringComparison.Ordinal) &&
               value.Distance.DistanceKm is >= 0 and <= 4000
            ? value
            : null;
    }

    public async Task<PinDistanceCacheUploadResult> UploadAsync(PinDistanceCollection collection, CancellationToken cancellationToken = default)
    {
        if (!Enabled)
        {
            // Reports failure with no status code rather than throwing.
            return new PinDistanceCacheUploadResult(false, null, "PIN-distance cache is disabled.");
        }

        var payload = new PinDistanceCacheObservation(collection.CapturedAt, collection.SourceUrl, collection.PageTitle, "pms-online-bridge", collection.Distance);
        // The payload travels with the header name and the settings' environment-variable name for
        // the write key.
        var result = await client!.UploadJsonAsync<PinDistanceCacheObservation, PinDistanceCacheWriteResponse>("api/pin-distance/observations", payload, "X-Pms-Online-Write-Key", settings.WriteKeyEnvironmentVariable, cancellationToken).ConfigureAwait(false);
        return new PinDistanceCacheUploadResult(result.Success, result.StatusCode, result.Message);
    }

    public void Dispose() => client?.Dispose();

    private bool TryGetBaseUri(out Uri? baseUri)
    {
        var raw = Environment.GetEnvironmentVariable("PMS_GST_CACHE_URL");
        // A non-blank PMS_GST_CACHE_URL overrides settings.BaseUrl.
        raw = string.IsNullOrWhiteSpace(raw) ? settings.BaseUrl : raw;
        if (settings.Enabled && Uri.TryCreate(raw, UriKind.Absolute, out var uri) &&
            (uri.Scheme == Uri.UriSchemeHttps || (uri.Scheme == Uri.UriSchemeHttp && uri.IsLoopback)))
        {
            baseUri = uri;
            return true;
        }

        baseUri = null;
        return false;
    }
}
