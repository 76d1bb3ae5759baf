/*
 * Immutable, init-only records describe a website workflow rule: its start URL, allowed hosts,
 * inputs, human steps, result, cache and optional upload settings. A separate record pairs a path
 * with an error message for rules that fail to load.
 */
namespace Brilelio.Browser.Core.Workflows;

public sealed record WorkflowRuleLoadError(
    string Path,
    string Message
);

/// <summary>
/// Required members must be set in an object initializer; list members default to empty, Cache to a
/// new default instance, and Upload stays null when omitted.
/// </summary>
public sealed record WebsiteWorkflowRule
{
    public required string Id { get; init; }
    public required string Version { get; init; }
    public required string DisplayName { get; init; }
    public required string StartUrl { get; init; }
    public IReadOnlyList<string> AllowedHosts { get; init; } = [];
    public IReadOnlyList<WorkflowInputRule> Inputs { get; init; } = [];
    public IReadOnlyList<WorkflowHumanStep> HumanSteps { get; init; } = [];
    public required WorkflowResultRule Result { get; init; }
    public WorkflowCacheRule Cache { get; init; } = new();
    public WorkflowUploadRule? Upload { get; init; }
}

/// <summary>
/// Record equality compares these list members by reference, not by their contents.
/// </summary>
public sealed record WorkflowUploadRule
{
    public IReadOnlyList<string> PagePathHints { get; init; } = [];
    public IReadOnlyList<string> FileInputHints { get; init; } = [];
    /// <summary>
    /// Defaults to both a file extension and a MIME type, and a new list replaces both.
    /// </summary>
    public IReadOnlyList<string> JsonAcceptHints { get; init; } = [".json", "application/json"];
    public IReadOnlyList<string> LoginPathHints { get; init; } = ["login"];
    public IReadOnlyList<string> LoginActionHints { get; init; } = ["login"];
    public IReadOnlyList<string> NavigationMenuHints { get; init; } = [];
    public IReadOnlyList<string> NavigationActionHints { get; init; } = [];
    public IReadOnlyList<string> ViewNavigationActionHints { get; init; } = [];
    public IReadOnlyList<string> HumanPreparationActionHints { get; init; } = [];
}

public sealed record WorkflowInputRule
{
    public required string RequestField { get; init; }
    public IReadOnlyList<string> SelectorHints { get; init; } = [];
    public IReadOnlyList<string> ExcludeHints { get; init; } = [];
    /// <summary>
    /// Assigning a list replaces all three default events rather than adding to them.
    /// </summary>
    public IReadOnlyList<string> TriggerEvents { get; init; } = ["input", "change", "blur"];
}

public sealed record WorkflowHumanStep
{
    public required string Kind { get; init; }
    /// <summary>
    /// Both flags are false unless set.
    /// </summary>
    public bool Required { get; init; }
    public bool FocusWhenVisible { get; init; }
    public IReadOnlyList<string> FocusHints { get; init; } = [];
    public IReadOnlyList<string> ExcludeHints { get; init; } = [];
    public required string Instruction { get; init; }
}
