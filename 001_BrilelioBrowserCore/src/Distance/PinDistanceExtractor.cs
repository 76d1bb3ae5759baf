/*
 * Reads a distance sentence from a page's text and returns a result only when that sentence names
 * the expected pincodes. Extract trims and validates both expected pincodes, matches the distance
 * pattern, range-checks the kilometres, then compares the captured pincodes ordinally. Any failed
 * step returns null; only a null page throws.
 */
using System.Text.RegularExpressions;
using Brilelio.Browser.Core.Extraction;

namespace Brilelio.Browser.Core.Distance;

public static partial class PinDistanceExtractor
{
    public static PinDistanceCollection? Extract(
        PageExtraction page,
        string expectedSourcePincode,
        string expectedDestinationPincode)
    {
        ArgumentNullException.ThrowIfNull(page);

        var source = NormalizePincode(expectedSourcePincode);
        var destination = NormalizePincode(expectedDestinationPincode);
        // Each must be six digits not starting with zero, so "560001" passes and "060001" fails.
        if (!IsValidPincode(source) || !IsValidPincode(destination))
            return null;

        // Only the first match in the text counts, and a null Text is matched as empty, giving
        // null.
        var match = DistanceResultPattern().Match(page.Text ?? string.Empty);
        // The pattern allows up to four digits, so 9999 parses but is rejected by the 4000 km
        // limit.
        if (!match.Success
            || !int.TryParse(match.Groups["distance"].Value, out var distanceKm)
            || distanceKm is < 0 or > 4000)
        {
            return null;
        }

        var actualSource = NormalizePincode(match.Groups["source"].Value);
        var actualDestination = NormalizePincode(match.Groups["destination"].Value);
        // A sentence reporting any other pincode pair yields null, not a mismatched result.
        if (!actualSource.Equals(source, StringComparison.Ordinal)
            || !actualDestination.Equals(destination, StringComparison.Ordinal))
        {
            return null;
        }

        return new PinDistanceCollection
        {
            CapturedAt = page.CapturedAt,
            SourceUrl = page.Url,
            PageTitle = page.Title,
            Distance = new PinDistanceInformation
            {
                SourcePincode = source,
                DestinationPincode = destination,
                DistanceKm = distanceKm,
                Confidence = 0.99
            }
        };
    }

    public static string NormalizePincode(string? value)
    {
        return (value ?? string.Empty).Trim();
    }

    public static bool IsValidPincode(string? value)
    {
        return PincodePattern().IsMatch(NormalizePincode(value));
    }

    [GeneratedRegex("^[1-9][0-9]{5}$", RegexOptions.CultureInvariant)]
    private static partial Regex PincodePattern();

    /// <summary>
    /// Case-insensitive, so "pin code", "Pincodes", an optional "The", and "Km" or "Kms" all match.
    /// </summary>
    [GeneratedRegex(
        "Approximate\\s+Distance\\s+Between\\s+(?:The\\s+)?Pin\\s*codes?\\s+(?<source>[0-9]{6})\\s+and\\s+(?<destination>[0-9]{6})\\s+is\\s+(?<distance>[0-9]{1,4})\\s*Kms?\\b",
        RegexOptions.IgnoreCase | RegexOptions.CultureInvariant)]
    private static partial Regex DistanceResultPattern();
}
