using System.Text.Json;
using CefSharp;
using Brilelio.Browser.Controls;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Core.Distance;
using Brilelio.Browser.Core.Gst;
using Brilelio.Browser.Core.Workflows;

namespace Brilelio.Browser.Workflows;

/// <summary>
/// Runs one workflow request in a tab: the rule for its id, the online cache (PIN distance), the
/// rule's start page, the request's fields filled into the page, then the page is read every few
/// seconds (showing the human step's instruction while it is visible) until the GST or PIN
/// extractor finds the answer the rule asks for, or time runs out. The result is written to the
/// request's result path, which must lie in the interop Results folder.
/// A result is marked verified by the government portal only when the page it was read from is an
/// https page on one of the rule's hosts.
/// </summary>
internal sealed class WebsiteWorkflowRunner
{
    public const string GstWorkflowId = "in-gst-taxpayer-search";
    public const string PinDistanceWorkflowId = "in-ewaybill-pin-distance";
    public const string ComplianceWorkflowId = "in-ewaybill-invoice-compliance";

    static readonly JsonSerializerOptions ResultJson = new(JsonSerializerDefaults.Web) { WriteIndented = true };

    private readonly BrowserDataStore _dataStore;
    private readonly string _rulesDirectory;
    private readonly GstCacheSettings _cacheSettings;
    private readonly Action<string> _setStatus;

    public WebsiteWorkflowRunner(BrowserDataStore dataStore, string rulesDirectory, GstCacheSettings cacheSettings, Action<string> setStatus)
    {
        _dataStore = dataStore;
        _rulesDirectory = rulesDirectory;
        _cacheSettings = cacheSettings;
        _setStatus = setStatus;
    }

    public TimeSpan Timeout { get; init; } = TimeSpan.FromMinutes(15);
    public TimeSpan PollInterval { get; init; } = TimeSpan.FromSeconds(2);

    /// <summary>startAddress, when given (--url), replaces the rule's start page.</summary>
    public async Task<IWebsiteWorkflowResult?> RunAsync(WebsiteWorkflowRequest request, BrowserTabPage tab, string? startAddress, CancellationToken cancellationToken = default)
    {
        if (!BrowserInteropPaths.IsAllowedResultPath(request.ResultPath))
        {
            _setStatus("Workflow not started: the result path is outside " + BrowserInteropPaths.ResultsRoot);
            return null;
        }

        var (rules, errors) = WebsiteWorkflowRuleLoader.LoadDirectory(_rulesDirectory);
        var rule = rules.FirstOrDefault(item => item.Id.Equals(request.WorkflowId, StringComparison.OrdinalIgnoreCase));
        IWebsiteWorkflowResult result;
        try
        {
            result = rule is null
                ? Failed(request, $"No workflow rule for {request.WorkflowId}." + string.Concat(errors.Select(error => $" {Path.GetFileName(error.Path)}: {error.Message}")))
                : rule.Id switch
                {
                    GstWorkflowId => await RunGstAsync(request, rule, tab, startAddress, cancellationToken),
                    PinDistanceWorkflowId => await RunPinDistanceAsync(request, rule, tab, startAddress, cancellationToken),
                    ComplianceWorkflowId => await RunComplianceAsync(request, rule, tab, startAddress, cancellationToken),
                    _ => Failed(request, $"The workflow {rule.Id} has no runner.")
                };
        }
        catch (OperationCanceledException)
        {
            result = Failed(request, "The workflow was cancelled.", "cancelled");
        }
        catch (Exception exception) when (exception is InvalidOperationException or IOException or ArgumentException or JsonException)
        {
            result = Failed(request, exception.Message);
        }

        WriteResult(request.ResultPath, result);
        _setStatus($"Workflow {request.WorkflowId}: {result.Status}. {result.Message}");
        return result;
    }

    async Task<IWebsiteWorkflowResult> RunGstAsync(WebsiteWorkflowRequest request, WebsiteWorkflowRule rule, BrowserTabPage tab, string? startAddress, CancellationToken cancellationToken)
    {
        request.Fields.TryGetValue("gstin", out var wanted);
        wanted = (wanted ?? string.Empty).Trim().ToUpperInvariant();
        var found = await ReadUntilAsync(rule, request, tab, startAddress, page =>
        {
            var collection = GstInformationExtractor.Extract(page);
            // With a GSTIN asked for, only that one counts; without, the page must show exactly one.
            var taxpayer = wanted.Length > 0
                ? collection.Taxpayers.FirstOrDefault(item => item.Gstin.Equals(wanted, StringComparison.OrdinalIgnoreCase))
                : collection.Taxpayers.Count == 1 ? collection.Taxpayers[0] : null;
            return taxpayer is not null && taxpayer.Confidence >= rule.Result.MinimumConfidence && HasAnyField(rule, collection.PageFields.ContainsKey)
                ? Tuple.Create(collection, taxpayer)
                : null;
        }, cancellationToken);
        if (found.Value is null)
        {
            return Failed(request, found.Message, found.Status);
        }

        var (collection, taxpayer) = found.Value;
        await _dataStore.SaveGstCollectionAsync(collection, cancellationToken);
        var verified = IsPortalPage(rule, collection.SourceUrl);
        return new GstWorkflowResult
        {
            RequestId = request.RequestId,
            WorkflowId = request.WorkflowId,
            Status = "completed",
            Message = verified ? "Taxpayer details read from the GST portal." : "Taxpayer details read from a page that is not the GST portal.",
            SourceUrl = collection.SourceUrl,
            VerifiedByGovernmentPortal = verified,
            GovernmentVerifiedAtUtc = verified ? DateTimeOffset.UtcNow : null,
            VerificationSourceUrl = collection.SourceUrl,
            Taxpayer = taxpayer
        };
    }

    async Task<IWebsiteWorkflowResult> RunPinDistanceAsync(WebsiteWorkflowRequest request, WebsiteWorkflowRule rule, BrowserTabPage tab, string? startAddress, CancellationToken cancellationToken)
    {
        request.Fields.TryGetValue("sourcePincode", out var source);
        request.Fields.TryGetValue("destinationPincode", out var destination);
        source = PinDistanceExtractor.NormalizePincode(source);
        destination = PinDistanceExtractor.NormalizePincode(destination);
        if (!PinDistanceExtractor.IsValidPincode(source) || !PinDistanceExtractor.IsValidPincode(destination))
        {
            return PinFailed(request, "sourcePincode and destinationPincode must be six-digit PIN codes.");
        }

        using var cache = new PinDistanceCacheClient(_cacheSettings);
        if (rule.Cache.Enabled && cache.Enabled)
        {
            _setStatus("Looking up the PIN distance in the online cache...");
            var cached = await cache.FindFreshAsync(source, destination, cancellationToken);
            if (cached is not null)
            {
                return new PinDistanceWorkflowResult
                {
                    RequestId = request.RequestId,
                    WorkflowId = request.WorkflowId,
                    Status = "completed",
                    Message = "PIN distance taken from the online cache.",
                    FromCache = true,
                    SourceUrl = cached.SourceUrl,
                    VerifiedByGovernmentPortal = cached.VerifiedByGovernmentPortal,
                    GovernmentVerifiedAtUtc = cached.GovernmentVerifiedAtUtc,
                    VerificationSourceUrl = cached.VerificationSourceUrl,
                    Distance = cached.Distance
                };
            }
        }

        var found = await ReadUntilAsync(rule, request, tab, startAddress, page =>
            PinDistanceExtractor.Extract(page, source, destination) is { } collection && collection.Distance.Confidence >= rule.Result.MinimumConfidence
                ? collection
                : null, cancellationToken);
        if (found.Value is null)
        {
            return PinFailed(request, found.Message, found.Status);
        }

        await _dataStore.SavePinDistanceCollectionAsync(found.Value, cancellationToken);
        var verified = IsPortalPage(rule, found.Value.SourceUrl);
        // Only a distance read from the portal itself is offered to the shared cache.
        if (verified && rule.Cache.Enabled && cache.Enabled)
        {
            var upload = await cache.UploadAsync(found.Value, cancellationToken);
            _setStatus("PIN-distance cache upload: " + (upload.Success ? "done" : upload.Message));
        }

        return new PinDistanceWorkflowResult
        {
            RequestId = request.RequestId,
            WorkflowId = request.WorkflowId,
            Status = "completed",
            Message = verified ? "PIN distance read from the e-Way Bill portal." : "PIN distance read from a page that is not the e-Way Bill portal.",
            SourceUrl = found.Value.SourceUrl,
            VerifiedByGovernmentPortal = verified,
            GovernmentVerifiedAtUtc = verified ? DateTimeOffset.UtcNow : null,
            VerificationSourceUrl = found.Value.SourceUrl,
            Distance = found.Value.Distance
        };
    }

    async Task<IWebsiteWorkflowResult> RunComplianceAsync(WebsiteWorkflowRequest request, WebsiteWorkflowRule rule, BrowserTabPage tab, string? startAddress, CancellationToken cancellationToken)
    {
        var upload = rule.Upload ?? new WorkflowUploadRule();
        request.Fields.TryGetValue("entryType", out var entryType);
        request.Fields.TryGetValue("payloadPath", out var payloadPath);
        var viewOnly = request.Fields.TryGetValue("intent", out var intent) && intent.Equals("view-records", StringComparison.OrdinalIgnoreCase);
        string? copy = null;
        if (!viewOnly)
        {
            copy = await _dataStore.SaveCompliancePayloadAsync(payloadPath ?? string.Empty, entryType ?? string.Empty, request.RequestId, cancellationToken);
        }

        var approvedInput = false;
        tab.ConfigureCompliancePayload(copy, () => approvedInput);
        await OpenStartPageAsync(rule, tab, startAddress, cancellationToken);
        var deadline = DateTimeOffset.UtcNow + Timeout;
        var state = "waiting";
        while (DateTimeOffset.UtcNow < deadline)
        {
            cancellationToken.ThrowIfCancellationRequested();
            if (!viewOnly && await tab.HasApprovedComplianceFileInputAsync(upload))
            {
                approvedInput = true;
                return new ComplianceWorkflowResult
                {
                    RequestId = request.RequestId,
                    WorkflowId = request.WorkflowId,
                    Status = "completed",
                    Message = "The portal's upload page is open; choosing a file there offers the saved payload.",
                    SourceUrl = tab.Address,
                    PayloadCopyPath = copy
                };
            }

            state = await tab.AdvanceComplianceUploadNavigationAsync(upload, viewOnly) ?? "waiting";
            if (viewOnly && state == "destination-clicked")
            {
                return new ComplianceWorkflowResult
                {
                    RequestId = request.RequestId,
                    WorkflowId = request.WorkflowId,
                    Status = "completed",
                    Message = "The portal's records page was opened.",
                    SourceUrl = tab.Address
                };
            }

            if (state == "login-required" || state == "waiting")
            {
                await ShowHumanStepsAsync(rule, tab, cancellationToken);
            }

            await Task.Delay(PollInterval, cancellationToken);
        }

        return Failed(request, $"The portal's upload page was not reached within {Timeout.TotalMinutes:0} minutes (last state: {state}).", "timeout");
    }

    /// <summary>
    /// Opens the start page, fills the inputs, then reads the page until accept gives a value.
    /// A page the engine cannot read ends the run at once.
    /// </summary>
    async Task<(T? Value, string Status, string Message)> ReadUntilAsync<T>(
        WebsiteWorkflowRule rule,
        WebsiteWorkflowRequest request,
        BrowserTabPage tab,
        string? startAddress,
        Func<Core.Extraction.PageExtraction, T?> accept,
        CancellationToken cancellationToken) where T : class
    {
        await OpenStartPageAsync(rule, tab, startAddress, cancellationToken);
        var filled = await tab.FillWorkflowInputsAsync(rule, request.Fields, cancellationToken);
        var missing = filled.Where(pair => !pair.Value).Select(pair => pair.Key).ToArray();
        if (missing.Length > 0)
        {
            await tab.FocusWorkflowInputAsync(rule, missing[0], cancellationToken);
            _setStatus("Please enter " + string.Join(", ", missing) + " on the page.");
        }

        var deadline = DateTimeOffset.UtcNow + Timeout;
        while (DateTimeOffset.UtcNow < deadline)
        {
            Core.Extraction.PageExtraction page;
            try
            {
                page = await tab.ReadRenderedPageAsync(cancellationToken);
            }
            catch (InvalidOperationException exception)
            {
                return (default, "failed", exception.Message);
            }

            var value = accept(page);
            if (value is not null)
            {
                return (value, "completed", string.Empty);
            }

            await ShowHumanStepsAsync(rule, tab, cancellationToken);
            await Task.Delay(PollInterval, cancellationToken);
        }

        return (default, "timeout", $"The page did not show the requested details within {Timeout.TotalMinutes:0} minutes.");
    }

    async Task OpenStartPageAsync(WebsiteWorkflowRule rule, BrowserTabPage tab, string? startAddress, CancellationToken cancellationToken)
    {
        var loaded = new TaskCompletionSource<bool>(TaskCreationOptions.RunContinuationsAsynchronously);
        EventHandler<FrameLoadEndEventArgs> onLoad = (_, e) => { if (e.Frame.IsMain) loaded.TrySetResult(true); };
        EventHandler<LoadErrorEventArgs> onError = (_, e) => { if (e.Frame.IsMain && e.ErrorCode != CefErrorCode.Aborted) loaded.TrySetResult(false); };
        tab.Browser.FrameLoadEnd += onLoad;
        tab.Browser.LoadError += onError;
        try
        {
            _setStatus(rule.DisplayName + ": opening " + (startAddress ?? rule.StartUrl));
            tab.Navigate(string.IsNullOrWhiteSpace(startAddress) ? rule.StartUrl : startAddress!);
            await Task.WhenAny(loaded.Task, Task.Delay(TimeSpan.FromSeconds(60), cancellationToken));
            cancellationToken.ThrowIfCancellationRequested();
        }
        finally
        {
            tab.Browser.FrameLoadEnd -= onLoad;
            tab.Browser.LoadError -= onError;
        }
    }

    async Task ShowHumanStepsAsync(WebsiteWorkflowRule rule, BrowserTabPage tab, CancellationToken cancellationToken)
    {
        foreach (var step in rule.HumanSteps)
        {
            if (await tab.HasVisibleHumanStepAsync(step.Kind, cancellationToken))
            {
                await tab.FocusHumanStepAsync(step, cancellationToken);
                _setStatus(step.Instruction);
                return;
            }
        }
    }

    static bool HasAnyField(WebsiteWorkflowRule rule, Func<string, bool> has)
        => rule.Result.RequiredAnyFields.Count == 0 || rule.Result.RequiredAnyFields.Any(has);

    internal static bool IsPortalPage(WebsiteWorkflowRule rule, string? url)
        => Uri.TryCreate(url, UriKind.Absolute, out var uri) && uri.Scheme == Uri.UriSchemeHttps
           && rule.AllowedHosts.Any(host => uri.Host.Equals(host, StringComparison.OrdinalIgnoreCase) || uri.Host.EndsWith("." + host, StringComparison.OrdinalIgnoreCase));

    static IWebsiteWorkflowResult Failed(WebsiteWorkflowRequest request, string message, string status = "failed")
        => request.WorkflowId.Equals(PinDistanceWorkflowId, StringComparison.OrdinalIgnoreCase)
            ? PinFailed(request, message, status)
            : request.WorkflowId.Equals(GstWorkflowId, StringComparison.OrdinalIgnoreCase)
                ? new GstWorkflowResult { RequestId = request.RequestId, WorkflowId = request.WorkflowId, Status = status, Message = message }
                : new ComplianceWorkflowResult { RequestId = request.RequestId, WorkflowId = request.WorkflowId, Status = status, Message = message };

    static PinDistanceWorkflowResult PinFailed(WebsiteWorkflowRequest request, string message, string status = "failed")
        => new() { RequestId = request.RequestId, WorkflowId = request.WorkflowId, Status = status, Message = message };

    /// <summary>Written to a temporary name first, so a reader polling the path never sees half a file.</summary>
    internal static void WriteResult(string path, IWebsiteWorkflowResult result)
    {
        Directory.CreateDirectory(Path.GetDirectoryName(path)!);
        var temporary = path + ".tmp";
        File.WriteAllText(temporary, JsonSerializer.Serialize(result, result.GetType(), ResultJson));
        if (File.Exists(path))
        {
            File.Delete(path);
        }

        File.Move(temporary, path);
    }
}

/// <summary>The result of the e-Way / e-Invoice upload workflow.</summary>
internal sealed record ComplianceWorkflowResult : IWebsiteWorkflowResult
{
    public required string RequestId { get; init; }
    public required string WorkflowId { get; init; }
    public required string Status { get; init; }
    public required string Message { get; init; }
    public bool FromCache { get; init; }
    public DateTimeOffset CompletedAt { get; init; } = DateTimeOffset.UtcNow;
    public string? SourceUrl { get; init; }
    public bool VerifiedByGovernmentPortal { get; init; }
    public DateTimeOffset? GovernmentVerifiedAtUtc { get; init; }
    public string? VerificationSourceUrl { get; init; }
    public string? PayloadCopyPath { get; init; }
}
