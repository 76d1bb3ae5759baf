namespace Brilelio.Browser.Core.Workflows;

/// <summary>The members every workflow result file shares (GST and PIN distance).</summary>
public interface IWebsiteWorkflowResult
{
    string RequestId { get; }
    string WorkflowId { get; }
    string Status { get; }
    string Message { get; }
    bool FromCache { get; }
    DateTimeOffset CompletedAt { get; }
    string? SourceUrl { get; }
    bool VerifiedByGovernmentPortal { get; }
    DateTimeOffset? GovernmentVerifiedAtUtc { get; }
    string? VerificationSourceUrl { get; }
}
