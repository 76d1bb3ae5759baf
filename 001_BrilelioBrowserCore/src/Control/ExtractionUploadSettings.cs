namespace Brilelio.Browser.Core.Control;

/// <summary>
/// Upload of page extractions to an API. Off unless a policy file turns it on.
/// </summary>
public sealed record ExtractionUploadSettings
{
    public bool Enabled { get; init; }
    public string Endpoint { get; init; } = string.Empty;
    public string? ApiKeyEnvironmentVariable { get; init; }
    public bool AutomaticAfterExtraction { get; init; }
}
