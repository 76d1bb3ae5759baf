/*
 * Holds one captured page snapshot: where it came from, its title, extra field values keyed by
 * name, and the taxpayer records read from it.
 */
namespace Brilelio.Browser.Core.Gst;

public sealed record GstInformationCollection
{
    /// <summary>
    /// Defaults to the UTC time the record is created unless set.
    /// </summary>
    public DateTimeOffset CapturedAt { get; init; } = DateTimeOffset.UtcNow;
    public required string SourceUrl { get; init; }
    public required string PageTitle { get; init; }
    public IReadOnlyDictionary<string, string> PageFields { get; init; } = new Dictionary<string, string>();
    public IReadOnlyList<GstTaxpayerInformation> Taxpayers { get; init; } = Array.Empty<GstTaxpayerInformation>();
}
