/*
 * Defines two immutable records: one holds a taxpayer's GST registration details, and the other is
 * a workflow result that carries those details along with request status, cache and
 * portal-verification metadata.
 */
using Brilelio.Browser.Core.Workflows;

namespace Brilelio.Browser.Core.Gst;

/// <summary>GST taxpayer / GSTIN status as displayed from the government portal.</summary>
public sealed record GstTaxpayerInformation
{
    public required string Gstin { get; init; }
    public bool ChecksumValid { get; init; }
    /// <summary>
    /// Required members such as this one must be set in the object initializer, or the record will
    /// not compile.
    /// </summary>
    public required string StateCode { get; init; }
    public required string Pan { get; init; }
    public required string EntityCode { get; init; }
    public string? LegalName { get; init; }
    public string? TradeName { get; init; }
    public string? RegistrationDate { get; init; }
    public string? ConstitutionOfBusiness { get; init; }
    public string? TaxpayerType { get; init; }
    public string? Status { get; init; }
    public string? CancellationDate { get; init; }
    public string? CentreJurisdiction { get; init; }
    public string? StateJurisdiction { get; init; }
    public string? PrincipalPlaceOfBusiness { get; init; }
    public string? NatureOfBusinessActivities { get; init; }
    public string? AnnualAggregateTurnover { get; init; }
    /// <summary>
    /// By default, keys are compared ignoring case. A caller-supplied dictionary keeps its own
    /// comparer.
    /// </summary>
    public IReadOnlyDictionary<string, string> AdditionalFields { get; init; } = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
    public double Confidence { get; init; }
}

public sealed record GstWorkflowResult : IWebsiteWorkflowResult
{
    public required string RequestId { get; init; }
    public required string WorkflowId { get; init; }
    public required string Status { get; init; }
    public required string Message { get; init; }
    public bool FromCache { get; init; }
    /// <summary>
    /// Takes the UTC time at which the record is constructed, unless the initializer sets another
    /// value.
    /// </summary>
    public DateTimeOffset CompletedAt { get; init; } = DateTimeOffset.UtcNow;
    public string? SourceUrl { get; init; }
    public bool VerifiedByGovernmentPortal { get; init; }
    /// <summary>
    /// Nullable, so an unset time stays null instead of becoming a default timestamp.
    /// </summary>
    public DateTimeOffset? GovernmentVerifiedAtUtc { get; init; }
    public string? VerificationSourceUrl { get; init; }

    /// <summary>
    /// May be null, so readers must check it before use.
    /// </summary>
    public GstTaxpayerInformation? Taxpayer { get; init; }
}
