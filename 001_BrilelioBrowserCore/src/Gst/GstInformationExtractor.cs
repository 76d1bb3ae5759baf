/*
 * Turns a page extraction into GST taxpayer records. Labelled fields come first, from table rows
 * (first cell as label, remaining cells as value) and then from text lines. Each label is
 * normalized and mapped through an alias table to a canonical key, and the first value found for a
 * key wins. GSTIN-shaped tokens are then found in the text and table rows, uppercased and
 * deduplicated. Each one becomes a taxpayer that shares the same page-wide field set, with its
 * checksum verified and a confidence score derived from which fields are present.
 */
using System.Text.RegularExpressions;
using Brilelio.Browser.Core.Extraction;

namespace Brilelio.Browser.Core.Gst;

/// <summary>
/// Deterministically projects PageExtractor output into canonical GST taxpayer data.
/// </summary>
public static partial class GstInformationExtractor
{
    /// <summary>
    /// A character's index in this string is its base-36 value in the checksum.
    /// </summary>
    const string Base36Characters = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ";

    /// <summary>
    /// Keys are labels after NormalizeLabel, which lowercases them and collapses each run of
    /// non-alphanumerics to one space, so "GSTIN/UIN" becomes "gstin uin". Values are the canonical
    /// keys read by CreateTaxpayer.
    /// </summary>
    static readonly IReadOnlyDictionary<string, string> FieldAliases = new Dictionary<string, string>(StringComparer.Ordinal)
    {
        ["gstin"] = "gstin",
        ["gstin uin"] = "gstin",
        ["gstin uin status"] = "status",
        ["status of gstin"] = "status",
        ["gstin status"] = "status",
        ["legal name"] = "legalName",
        ["legal name of business"] = "legalName",
        ["trade name"] = "tradeName",
        ["date of registration"] = "registrationDate",
        ["registration date"] = "registrationDate",
        ["constitution of business"] = "constitutionOfBusiness",
        ["taxpayer type"] = "taxpayerType",
        ["status"] = "status",
        ["date of cancellation"] = "cancellationDate",
        ["cancellation date"] = "cancellationDate",
        ["centre jurisdiction"] = "centreJurisdiction",
        ["center jurisdiction"] = "centreJurisdiction",
        ["state jurisdiction"] = "stateJurisdiction",
        ["principal place of business"] = "principalPlaceOfBusiness",
        ["address of principal place of business"] = "principalPlaceOfBusiness",
        ["nature of business activities"] = "natureOfBusinessActivities",
        ["nature of business activity"] = "natureOfBusinessActivities",
        ["annual aggregate turnover"] = "annualAggregateTurnover"
    };

    public static GstInformationCollection Extract(PageExtraction page)
    {
        ArgumentNullException.ThrowIfNull(page);

        IReadOnlyDictionary<string, string> fields = ExtractFields(page);
        // Table rows are joined into the searched text so that a GSTIN appearing only inside a
        // table is still found.
        string searchableText = string.Join(Environment.NewLine, new[] { page.Text }
            .Concat(page.Tables.SelectMany(table => table.Rows.Select(row => string.Join(" ", row)))));

        // The pattern ignores case, so matches are uppercased before Distinct and a lowercase copy
        // of a GSTIN does not produce a second taxpayer.
        GstTaxpayerInformation[] taxpayers = GstinPattern()
            .Matches(searchableText)
            .Cast<Match>()
            .Select(match => match.Value.ToUpperInvariant())
            .Distinct(StringComparer.Ordinal)
            .Select(gstin => CreateTaxpayer(gstin, fields))
            .ToArray();

        return new GstInformationCollection
        {
            CapturedAt = page.CapturedAt,
            SourceUrl = page.Url,
            PageTitle = page.Title,
            PageFields = fields,
            Taxpayers = taxpayers
        };
    }

    public static bool IsChecksumValid(string gstin)
    {
        if (string.IsNullOrWhiteSpace(gstin))
        {
            return false;
        }

        string value = gstin.Trim().ToUpperInvariant();
        if (!GstinWholePattern().IsMatch(value))
        {
            return false;
        }

        // The first 14 characters are weighted alternately by 1 and 2, and each product adds its
        // quotient plus its remainder by 36. For example, 'Z' (35) at factor 2 gives 70, which
        // adds 1 + 34 = 35.
        int factor = 1;
        int total = 0;
        for (int index = 0; index < value.Length - 1; index++)
        {
            int calculated = Base36Characters.IndexOf(value[index]) * factor;
            total += (calculated / 36) + (calculated % 36);
            factor = factor == 1 ? 2 : 1;
        }

        // The outer % 36 maps a total that is a multiple of 36 to index 0 instead of 36, which
        // would fall outside the table.
        int remainder = (36 - (total % 36)) % 36;
        return Base36Characters[remainder] == value[^1];
    }

    static IReadOnlyDictionary<string, string> ExtractFields(PageExtraction page)
    {
        Dictionary<string, string> fields = new(StringComparer.Ordinal);

        // Tables are read before the text. Because AddField keeps the first value for a key, a
        // table value wins over a text value.
        foreach (PageTable table in page.Tables)
        {
            foreach (IReadOnlyList<string> row in table.Rows)
            {
                // One-cell rows have no value and are skipped. Extra cells are joined with spaces
                // into a single value.
                if (row.Count >= 2)
                {
                    AddField(fields, row[0], string.Join(" ", row.Skip(1)));
                }
            }
        }

        // Blank lines are dropped, so a label on its own line pairs with the next non-empty line.
        string[] lines = page.Text.Split(["\r\n", "\n", "\r"], StringSplitOptions.None).Select(line => line.Trim()).Where(line => line.Length > 0).ToArray();
        for (int index = 0; index < lines.Length; index++)
        {
            if (TrySplitLabelAndValue(lines[index], out string label, out string value))
            {
                AddField(fields, label, value);
            }
            else if (TryMapLabel(lines[index], out string key) && index + 1 < lines.Length && !TryMapLabel(lines[index + 1], out _))
            {
                AddField(fields, key, lines[index + 1], keyIsCanonical: true);
            }
        }

        return fields;
    }

    static GstTaxpayerInformation CreateTaxpayer(string gstin, IReadOnlyDictionary<string, string> fields)
    {
        bool checksumValid = IsChecksumValid(gstin);
        // The score starts at 0.55 for a valid checksum or 0.25 otherwise and rises with each
        // field present. For example, valid + legalName + status gives 0.55 + 0.10 + 0.05 = 0.70.
        // The highest reachable sum is 0.90.
        double confidence = (checksumValid ? 0.55 : 0.25)
            + (HasValue(fields, "legalName") ? 0.10 : 0)
            + (HasValue(fields, "tradeName") ? 0.05 : 0)
            + (HasValue(fields, "status") ? 0.05 : 0)
            + (HasValue(fields, "registrationDate") ? 0.05 : 0)
            + (HasValue(fields, "taxpayerType") ? 0.05 : 0)
            + (HasValue(fields, "principalPlaceOfBusiness") ? 0.05 : 0);

        return new GstTaxpayerInformation
        {
            Gstin = gstin,
            ChecksumValid = checksumValid,
            StateCode = gstin[..2],
            Pan = gstin.Substring(2, 10),
            EntityCode = gstin[12].ToString(),
            LegalName = GetValue(fields, "legalName"),
            TradeName = GetValue(fields, "tradeName"),
            RegistrationDate = GetValue(fields, "registrationDate"),
            ConstitutionOfBusiness = GetValue(fields, "constitutionOfBusiness"),
            TaxpayerType = GetValue(fields, "taxpayerType"),
            Status = GetValue(fields, "status"),
            CancellationDate = GetValue(fields, "cancellationDate"),
            CentreJurisdiction = GetValue(fields, "centreJurisdiction"),
            StateJurisdiction = GetValue(fields, "stateJurisdiction"),
            PrincipalPlaceOfBusiness = GetValue(fields, "principalPlaceOfBusiness"),
            NatureOfBusinessActivities = GetValue(fields, "natureOfBusinessActivities"),
            AnnualAggregateTurnover = GetValue(fields, "annualAggregateTurnover"),
            AdditionalFields = fields.ToDictionary(pair => pair.Key, pair => pair.Value, StringComparer.OrdinalIgnoreCase),
            Confidence = Math.Round(Math.Min(confidence, 0.95), 2)
        };
    }

    static void AddField(IDictionary<string, string> fields, string label, string value, bool keyIsCanonical = false)
    {
        // The value is cleaned before the key is resolved. A value that is empty after cleaning is
        // discarded, so "Trade Name: -" adds nothing.
        string cleanedValue = CleanValue(value);
        if (cleanedValue.Length == 0)
        {
            return;
        }

        // Labels with no alias resolve to an empty key and are dropped.
        string key = keyIsCanonical ? label : TryMapLabel(label, out string mapped) ? mapped : string.Empty;
        if (key.Length > 0 && !fields.ContainsKey(key))
        {
            fields[key] = cleanedValue;
        }
    }

    static bool TrySplitLabelAndValue(string line, out string label, out string value)
    {
        // Separators are tried in this order, and the first one whose preceding text is a known
        // label wins. For example, "Legal Name - Acme: Ltd" fails on ":" and then splits on " - ",
        // giving the value "Acme: Ltd".
        foreach (string separator in new[] { ":", " - ", " – ", "\t" })
        {
            int separatorIndex = line.IndexOf(separator, StringComparison.Ordinal);
            // Only the first occurrence of each separator is checked, and one at position 0 would
            // leave an empty label, so it is ignored.
            if (separatorIndex > 0)
            {
                string possibleLabel = line[..separatorIndex];
                if (TryMapLabel(possibleLabel, out _))
                {
                    label = possibleLabel;
                    value = line[(separatorIndex + separator.Length)..];
                    return true;
                }
            }
        }

        label = string.Empty;
        value = string.Empty;
        return false;
    }

    static bool TryMapLabel(string label, out string key) => FieldAliases.TryGetValue(NormalizeLabel(label), out key!);

    /// <summary>
    /// Lowercasing happens before the replace, so the pattern only needs to allow a–z.
    /// </summary>
    static string NormalizeLabel(string value) => NonAlphaNumericPattern().Replace(value.Trim().ToLowerInvariant(), " ").Trim();

    /// <summary>
    /// Stray spaces, colons, hyphens and en dashes left at either end by a separator are trimmed.
    /// </summary>
    static string CleanValue(string value) => WhitespacePattern().Replace(value ?? string.Empty, " ").Trim([' ', ':', '-', '–']);

    static bool HasValue(IReadOnlyDictionary<string, string> fields, string key) => fields.TryGetValue(key, out string? value) && !string.IsNullOrWhiteSpace(value);

    /// <summary>
    /// Both a missing key and an empty value give null.
    /// </summary>
    static string? GetValue(IReadOnlyDictionary<string, string> fields, string key) => fields.TryGetValue(key, out string? value) && value.Length > 0 ? value : null;

    /// <summary>
    /// The lookarounds stop a match from starting or ending inside a longer alphanumeric run. With
    /// IgnoreCase, the fixed 'Z' also matches 'z'.
    /// </summary>
    [GeneratedRegex(@"(?<![0-9A-Z])[0-9]{2}[A-Z]{5}[0-9]{4}[A-Z][1-9A-Z]Z[0-9A-Z](?![0-9A-Z])", RegexOptions.CultureInvariant | RegexOptions.IgnoreCase)]
    private static partial Regex GstinPattern();

    [GeneratedRegex(@"^[0-9]{2}[A-Z]{5}[0-9]{4}[A-Z][1-9A-Z]Z[0-9A-Z]$", RegexOptions.CultureInvariant | RegexOptions.IgnoreCase)]
    private static partial Regex GstinWholePattern();

    [GeneratedRegex(@"[^a-z0-9]+", RegexOptions.CultureInvariant)]
    private static partial Regex NonAlphaNumericPattern();

    [GeneratedRegex(@"\s+", RegexOptions.CultureInvariant)]
    private static partial Regex WhitespacePattern();
}
