/*
 * An immutable workflow result for a pincode distance request carries status, message and cache
 * origin, plus optional government-portal verification details and the distance itself.
 */
using Brilelio.Browser.Core.Workflows;

namespace Brilelio.Browser.Core.Distance;

public sealed record PinDistanceWorkflowResult : IWebsiteWorkflowResult
{
    public required string RequestId { get; init; }
    public required string WorkflowId { get; init; }
    public required string Status { get; init; }
    public required string Message { get; init; }
    public bool FromCache { get; init; }
    /// <summary>
    /// Defaults to UTC creation time unless set.
    /// </summary>
    public DateTimeOffset CompletedAt { get; init; } = DateTimeOffset.UtcNow;
    public string? SourceUrl { get; init; }

    public bool VerifiedByGovernmentPortal { get; init; }
    public DateTimeOffset? GovernmentVerifiedAtUtc { get; init; }
    public string? VerificationSourceUrl { get; init; }

    /// <summary>
    /// Null when the result carries no distance.
    /// </summary>
    public PinDistanceInformation? Distance { get; init; }
}
