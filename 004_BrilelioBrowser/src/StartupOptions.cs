/*
 * Turns command-line arguments into immutable startup settings and, when a workflow is named, into
 * a WebsiteWorkflowRequest. Parse walks the arguments once and advances past the value of any
 * option that takes one. ToWorkflowRequest then fills in a generated request id and a default
 * result path where those were not given.
 */
using Brilelio.Browser.Core.Workflows;

namespace Brilelio.Browser;

internal sealed record StartupOptions(
    string ProfileName,
    string? InitialAddress,
    bool PrivateMode,
    bool SmokeTest,
    string? WorkflowId,
    string? RequestId,
    string? ResultPath,
    bool OpenInNewTab,
    IReadOnlyDictionary<string, string> RequestFields)
{
    public static StartupOptions Parse(string[] args)
    {
        var profileName = "Default";
        string? initialAddress = null;
        var privateMode = false;
        var smokeTest = false;
        string? workflowId = null;
        string? requestId = null;
        string? resultPath = null;
        var openInNewTab = false;
        var fields = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        // Unknown arguments are skipped. A value option given as the last argument is also
        // ignored, since its when guard fails and no case matches. When an option repeats, the
        // later one wins.
        for (var i = 0; i < args.Length; i++)
        {
            switch (args[i])
            {
                case "--profile" when i + 1 < args.Length:
                    profileName = SanitizeProfileName(args[++i]);
                    break;
                case "--url" when i + 1 < args.Length:
                    initialAddress = args[++i];
                    break;
                case "--private":
                    privateMode = true;
                    break;
                case "--smoke-test":
                    smokeTest = true;
                    break;
                case "--workflow" when i + 1 < args.Length:
                    workflowId = args[++i].Trim();
                    break;
                case "--request-id" when i + 1 < args.Length:
                    requestId = args[++i].Trim();
                    break;
                case "--result-path" when i + 1 < args.Length:
                    resultPath = args[++i].Trim();
                    break;
                case "--new-tab":
                    openInNewTab = true;
                    break;
                case "--field" when i + 1 < args.Length:
                    AddField(fields, args[++i]);
                    break;
                // The gstin value is upper-cased, and the workflow id is forced. If the next
                // argument is missing or is another option, the field is stored empty and that
                // option is parsed normally, so "--gstin --private" still turns on private mode.
                case "--gstin":
                    workflowId = "in-gst-taxpayer-search";
                    fields["gstin"] = i + 1 < args.Length && !IsOption(args[i + 1])
                        ? args[++i].Trim().ToUpperInvariant()
                        : string.Empty;
                    break;
            }
        }

        return new StartupOptions(
            profileName,
            initialAddress,
            privateMode,
            smokeTest,
            workflowId,
            requestId,
            resultPath,
            openInNewTab,
            fields);
    }

    public WebsiteWorkflowRequest? ToWorkflowRequest()
    {
        if (string.IsNullOrWhiteSpace(WorkflowId))
        {
            return null;
        }

        // The "N" format yields 32 hex digits with no hyphens.
        var correlationId = string.IsNullOrWhiteSpace(RequestId)
            ? Guid.NewGuid().ToString("N")
            : RequestId.Trim();
        var output = string.IsNullOrWhiteSpace(ResultPath)
            ? BrowserInteropPaths.CreateResultPath(correlationId)
            : Path.GetFullPath(ResultPath);

        return new WebsiteWorkflowRequest
        {
            RequestId = correlationId,
            WorkflowId = WorkflowId.Trim(),
            ResultPath = output,
            OpenInNewTab = OpenInNewTab,
            Fields = RequestFields.ToDictionary(pair => pair.Key, pair => pair.Value, StringComparer.OrdinalIgnoreCase)
        };
    }

    /// <summary>
    /// Only letters, digits, '-' and '_' are kept, so " my profile!" becomes "myprofile". Input
    /// with none of these falls back to "Default".
    /// </summary>
    private static string SanitizeProfileName(string value)
    {
        var sanitized = new string(value.Trim().Where(character =>
            char.IsLetterOrDigit(character) ||
            character is '-' or '_').ToArray());

        return sanitized.Length == 0 ? "Default" : sanitized;
    }

    private static void AddField(IDictionary<string, string> fields, string input)
    {
        // A result of -1 means there is no '='. A result of 0 means the key is empty. Splitting
        // happens at the first '=', so "a=b=c" gives key "a" and value "b=c".
        var separator = input.IndexOf('=');
        if (separator <= 0)
        {
            return;
        }

        var key = input[..separator].Trim();
        var value = input[(separator + 1)..].Trim();
        // A whitespace-only key such as " =x" trims to empty and is dropped. A duplicate key
        // overwrites the earlier value.
        if (key.Length > 0)
        {
            fields[key] = value;
        }
    }

    private static bool IsOption(string value)
        => value.StartsWith("--", StringComparison.Ordinal);
}
