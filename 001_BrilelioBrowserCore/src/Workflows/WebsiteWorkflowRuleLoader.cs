using System.Text.Json;

namespace Brilelio.Browser.Core.Workflows;

/// <summary>
/// Reads the workflow rules (one JSON file per workflow) from a folder. A file that cannot be
/// read, lacks a required member, has no absolute http(s) start address or repeats an id is
/// reported as a WorkflowRuleLoadError and skipped; the other rules still load.
/// </summary>
public static class WebsiteWorkflowRuleLoader
{
    static readonly JsonSerializerOptions JsonOptions = new(JsonSerializerDefaults.Web)
    {
        ReadCommentHandling = JsonCommentHandling.Skip,
        AllowTrailingCommas = true
    };

    public static (IReadOnlyList<WebsiteWorkflowRule> Rules, IReadOnlyList<WorkflowRuleLoadError> Errors) LoadDirectory(string directory)
    {
        var rules = new List<WebsiteWorkflowRule>();
        var errors = new List<WorkflowRuleLoadError>();
        if (!Directory.Exists(directory))
        {
            errors.Add(new WorkflowRuleLoadError(directory, "The workflow rule folder does not exist."));
            return (rules, errors);
        }

        foreach (var path in Directory.GetFiles(directory, "*.json").OrderBy(path => path, StringComparer.Ordinal))
        {
            WebsiteWorkflowRule? rule;
            try
            {
                rule = JsonSerializer.Deserialize<WebsiteWorkflowRule>(File.ReadAllText(path), JsonOptions);
            }
            catch (Exception exception) when (exception is JsonException or IOException or UnauthorizedAccessException)
            {
                errors.Add(new WorkflowRuleLoadError(path, exception.Message));
                continue;
            }

            var problem = rule is null ? "The file holds no rule."
                : string.IsNullOrWhiteSpace(rule.Id) ? "The rule has no id."
                : !Uri.TryCreate(rule.StartUrl, UriKind.Absolute, out var start) || start.Scheme is not ("http" or "https") ? "StartUrl must be an absolute http(s) address."
                : string.IsNullOrWhiteSpace(rule.Result.IdentityField) ? "Result.IdentityField is empty."
                : rules.Any(other => other.Id.Equals(rule.Id, StringComparison.OrdinalIgnoreCase)) ? $"The id {rule.Id} is already defined."
                : null;
            if (problem is null)
            {
                rules.Add(rule!);
            }
            else
            {
                errors.Add(new WorkflowRuleLoadError(path, problem));
            }
        }

        return (rules, errors);
    }
}
