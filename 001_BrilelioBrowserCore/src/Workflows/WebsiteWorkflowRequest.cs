/*
 * Immutable records describe a website workflow run: the request with its named fields and result
 * path, and the rules for judging and caching its results.
 */
namespace Brilelio.Browser.Core.Workflows;

public sealed record WebsiteWorkflowRequest
{
    public required string RequestId { get; init; }
    public required string WorkflowId { get; init; }
    /// <summary>
    /// The default map ignores key case; a map supplied by the caller keeps its own comparer.
    /// </summary>
    public IReadOnlyDictionary<string, string> Fields { get; init; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
    public bool OpenInNewTab { get; init; }
    public required string ResultPath { get; init; }
}

public sealed record WorkflowResultRule
{
    public required string IdentityField { get; init; }
    public IReadOnlyList<string> RequiredAnyFields { get; init; } = Array.Empty<string>();
    public double MinimumConfidence { get; init; } = 0.65;
}

public sealed record WorkflowCacheRule
{
    public bool Enabled { get; init; }
    public string RecordType { get; init; } = string.Empty;
}
