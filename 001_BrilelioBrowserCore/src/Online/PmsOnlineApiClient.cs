using System.Net.Http.Json;
using System.Text.Json;

namespace Brilelio.Browser.Core.Online;

/// <summary>
/// JSON over HTTP to the online cache. Failures (network, timeout, status, unreadable body) come
/// back as a result with Success false, never as an exception; a caller's own cancellation still
/// throws.
/// </summary>
public sealed class PmsOnlineApiClient : IDisposable
{
    static readonly JsonSerializerOptions JsonOptions = new(JsonSerializerDefaults.Web);
    readonly HttpClient _httpClient;

    public PmsOnlineApiClient(Uri baseUri, int timeoutSeconds, HttpMessageHandler? handler = null)
    {
        _httpClient = handler is null ? new HttpClient() : new HttpClient(handler, disposeHandler: false);
        _httpClient.BaseAddress = baseUri.AbsoluteUri.EndsWith("/", StringComparison.Ordinal) ? baseUri : new Uri(baseUri.AbsoluteUri + "/");
        _httpClient.Timeout = TimeSpan.FromSeconds(Math.Max(1, timeoutSeconds));
        _httpClient.DefaultRequestHeaders.UserAgent.ParseAdd("BrilelioBrowser/0.1");
    }

    public Task<PmsOnlineApiResult<T>> DownloadJsonAsync<T>(string relativePath, CancellationToken cancellationToken = default)
        => SendAsync<T>(new HttpRequestMessage(HttpMethod.Get, relativePath), cancellationToken);

    public Task<PmsOnlineApiResult<TResponse>> UploadJsonAsync<TRequest, TResponse>(
        string relativePath,
        TRequest body,
        string keyHeaderName,
        string keyEnvironmentVariable,
        CancellationToken cancellationToken = default)
    {
        // A write needs its key; without one nothing is sent.
        var key = string.IsNullOrWhiteSpace(keyEnvironmentVariable) ? null : Environment.GetEnvironmentVariable(keyEnvironmentVariable);
        if (string.IsNullOrWhiteSpace(key))
        {
            return Task.FromResult(new PmsOnlineApiResult<TResponse>(false, null, $"The write key ({keyEnvironmentVariable}) is not set.", default));
        }

        var request = new HttpRequestMessage(HttpMethod.Post, relativePath) { Content = JsonContent.Create(body, options: JsonOptions) };
        request.Headers.Add(keyHeaderName, key);
        return SendAsync<TResponse>(request, cancellationToken);
    }

    public void Dispose() => _httpClient.Dispose();

    async Task<PmsOnlineApiResult<T>> SendAsync<T>(HttpRequestMessage request, CancellationToken cancellationToken)
    {
        using (request)
        {
            try
            {
                using var response = await _httpClient.SendAsync(request, cancellationToken).ConfigureAwait(false);
                var text = await response.Content.ReadAsStringAsync(cancellationToken).ConfigureAwait(false);
                if (!response.IsSuccessStatusCode)
                {
                    return new PmsOnlineApiResult<T>(false, (int)response.StatusCode, text.Length > 500 ? text[..500] : text, default);
                }

                var value = text.Length == 0 ? default : JsonSerializer.Deserialize<T>(text, JsonOptions);
                return new PmsOnlineApiResult<T>(true, (int)response.StatusCode, null, value);
            }
            catch (OperationCanceledException) when (!cancellationToken.IsCancellationRequested)
            {
                return new PmsOnlineApiResult<T>(false, null, "The request timed out.", default);
            }
            catch (HttpRequestException exception)
            {
                return new PmsOnlineApiResult<T>(false, null, exception.Message, default);
            }
            catch (JsonException exception)
            {
                return new PmsOnlineApiResult<T>(false, null, "Unreadable response: " + exception.Message, default);
            }
        }
    }
}
