/*
 * Posts a page extraction as JSON to a configured HTTPS endpoint and reports whether it succeeded,
 * with the status code and the start of the response body. The settings are checked first. When
 * upload is disabled or the endpoint is not an absolute HTTPS URL, it returns a result with status
 * 0 and sends nothing. A bearer token is added only when the settings name an environment variable
 * and that variable holds a value. The client is either injected or created here with a 60-second
 * timeout, and only a client created here is disposed.
 */
using System.Net.Http.Headers;
using System.Net.Http.Json;
using Brilelio.Browser.Core.Control;

namespace Brilelio.Browser.Core.Extraction;

public sealed class ExtractionUploadClient : IDisposable
{
    readonly HttpClient _httpClient;
    readonly bool _ownsClient;

    public ExtractionUploadClient(HttpClient? httpClient = null)
    {
        _httpClient = httpClient ?? new HttpClient { Timeout = TimeSpan.FromSeconds(60) };
        // True only when the client was created here, so Dispose leaves a caller-supplied client
        // open.
        _ownsClient = httpClient is null;
        // The header goes on the client's default headers, so it also applies to any other
        // requests sent through an injected client.
        _httpClient.DefaultRequestHeaders.UserAgent.ParseAdd("BrilelioBrowser/0.1");
    }

    public async Task<UploadResult> UploadAsync(PageExtraction extraction, ExtractionUploadSettings settings, CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(extraction);
        ArgumentNullException.ThrowIfNull(settings);

        if (!settings.Enabled)
        {
            return new UploadResult(false, 0, "API upload is disabled by policy.");
        }

        if (!Uri.TryCreate(settings.Endpoint, UriKind.Absolute, out Uri? endpoint) || endpoint.Scheme != Uri.UriSchemeHttps)
        {
            return new UploadResult(false, 0, "The upload endpoint must be an absolute HTTPS URL.");
        }

        using HttpRequestMessage request = new(HttpMethod.Post, endpoint)
        {
            Content = JsonContent.Create(extraction)
        };

        // If the variable name or its value is blank, the request goes out without an
        // Authorization header.
        if (!string.IsNullOrWhiteSpace(settings.ApiKeyEnvironmentVariable))
        {
            string? apiKey = Environment.GetEnvironmentVariable(settings.ApiKeyEnvironmentVariable);
            if (!string.IsNullOrWhiteSpace(apiKey))
            {
                request.Headers.Authorization = new AuthenticationHeaderValue("Bearer", apiKey);
            }
        }

        using HttpResponseMessage response = await _httpClient.SendAsync(request, cancellationToken).ConfigureAwait(false);
        string body = await response.Content.ReadAsStringAsync(cancellationToken).ConfigureAwait(false);

        // Non-success statuses come back in the result instead of throwing. The body is cut to its
        // first 2000 characters, so a 5000-character error page yields 2000.
        return new UploadResult(response.IsSuccessStatusCode, (int)response.StatusCode, body.Length > 2000 ? body[..2000] : body);
    }

    public void Dispose()
    {
        if (_ownsClient)
        {
            _httpClient.Dispose();
        }
    }
}
