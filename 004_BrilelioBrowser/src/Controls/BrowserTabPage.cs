/*
 * Hosts one Chromium browser in a WinForms tab page, wires CefSharp handlers and events to a
 * shared policy and data store, and exposes navigation, extraction and page-automation calls to
 * the rest of the browser. Navigation requested before Chromium is ready is parked in a single
 * pending slot and replayed once the initialized event fires. The page-automation methods
 * serialize rule hints to JSON, splice them into a self-invoking script run in the main frame, and
 * turn a failed or unexpected script result into a neutral value such as false, null, an empty map
 * or "waiting". Browser events arrive on CefSharp threads, so address and title go through
 * Volatile fields and UI updates are marshalled through PostToUi before StateChanged is raised.
 * Main-frame load ends record history and, in capture mode, start at most one automatic extraction
 * at a time, guarded by an interlocked flag.
 */
using System.Text.Json;
using System.Windows.Forms;
using CefSharp;
using CefSharp.WinForms;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Core.Extraction;
using Brilelio.Browser.Core.Workflows;
using Brilelio.Browser.Handlers;
using Brilelio.Browser.Services;

namespace Brilelio.Browser.Controls;

internal sealed class BrowserTabPage : TabPage
{
    /// <summary>
    /// Policy is read through a delegate on every use, so navigation checks, history settings and
    /// extraction settings follow whatever policy is current rather than the one at construction.
    /// </summary>
    private readonly Func<BrowserPolicy> _policy;
    private readonly BrowserDataStore _dataStore;
    private readonly ExtractionUploadClient _uploadClient;
    /// <summary>
    /// Evaluated on each main-frame load end; when it returns true, http and https pages are
    /// extracted automatically.
    /// </summary>
    private readonly Func<bool> _captureMode;
    /// <summary>
    /// Holds at most one address queued before Chromium finished initializing; a later Navigate
    /// overwrites it, so only the last request is loaded.
    /// </summary>
    private string? _pendingNavigationAddress;
    /// <summary>
    /// 0 when idle, 1 while an automatic capture runs; swapped with Interlocked so overlapping
    /// load-end events start only one capture.
    /// </summary>
    private int _automaticExtractionRunning;
    /// <summary>
    /// Read lazily by the file dialog handler through lambdas, so ConfigureCompliancePayload can
    /// change the path after the handler is created.
    /// </summary>
    private string? _compliancePayloadPath;
    /// <summary>
    /// Defaults to disabled so the dialog handler sees false until a payload is configured.
    /// </summary>
    private Func<bool> _complianceUploadEnabled = () => false;
    /// <summary>
    /// Written from CefSharp events and read through Volatile so other threads see the latest value
    /// without a lock.
    /// </summary>
    private string _address = "about:blank";
    private string _title = "New Tab";

    public BrowserTabPage(
        string initialAddress,
        Func<BrowserPolicy> policy,
        BrowserDataStore dataStore,
        ExtractionUploadClient uploadClient,
        Func<bool> captureMode,
        Action<string> openNewTab)
    {
        _policy = policy;
        _dataStore = dataStore;
        _uploadClient = uploadClient;
        _captureMode = captureMode;
        Text = "New Tab";
        Padding = Padding.Empty;

        var browser = new ChromiumWebBrowser(initialAddress);
        browser.Dock = DockStyle.Fill;
        // The request handler gets the current address through a lambda, so it reads the tab's
        // latest Address at call time, and it reports back through SetStatus.
        browser.RequestHandler = new ControlledRequestHandler(
            policy,
            dataStore,
            () => Address,
            openNewTab,
            SetStatus);
        browser.DownloadHandler = new ControlledDownloadHandler(policy, dataStore, SetStatus);
        browser.LifeSpanHandler = new PopupLifeSpanHandler(openNewTab);
        // Browser is assigned before the dialog handler and event hookups below, which all go
        // through the property.
        Browser = browser;
        // Both values are captured as lambdas over fields, so the handler sees
        // ConfigureCompliancePayload changes made after construction.
        Browser.DialogHandler = new ComplianceFileDialogHandler(
            () => _compliancePayloadPath,
            () => _complianceUploadEnabled());
        Browser.AddressChanged += Browser_AddressChanged;
        Browser.TitleChanged += Browser_TitleChanged;
        Browser.LoadingStateChanged += Browser_LoadingStateChanged;
        Browser.StatusMessage += Browser_StatusMessage;
        Browser.ConsoleMessage += Browser_ConsoleMessage;
        Browser.FrameLoadEnd += Browser_FrameLoadEnd;
        Browser.LoadError += Browser_LoadError;
        // Subscribed so that a navigation queued before initialization is replayed when Chromium
        // becomes ready.
        Browser.IsBrowserInitializedChanged += Browser_IsBrowserInitializedChanged;
        Controls.Add(Browser);
    }

    public ChromiumWebBrowser Browser { get; }
    public string Address => Volatile.Read(ref _address);
    public string PageTitle => Volatile.Read(ref _title);
    /// <summary>
    /// Updated from LoadingStateChanged; ReloadOrStop uses it to choose between stopping and
    /// reloading.
    /// </summary>
    public bool IsLoading { get; private set; }
    public bool CanGoBack { get; private set; }
    public bool CanGoForward { get; private set; }
    public string StatusText { get; private set; } = "Ready";

    /// <summary>
    /// Raised on the UI thread through PostToUi whenever status, address, title or loading state
    /// changes.
    /// </summary>
    public event EventHandler? StateChanged;
    /// <summary>
    /// Raised after every extraction saved by ExtractAsync, automatic captures included, carrying
    /// the saved path and the upload result or null.
    /// </summary>
    public event EventHandler<ExtractionSavedEventArgs>? ExtractionSaved;

    /// <summary>
    /// Replaces the payload path and switch read by the file dialog handler; the handler picks up
    /// the new values on its next dialog because it reads them through lambdas.
    /// </summary>
    public void ConfigureCompliancePayload(
        string? payloadPath,
        Func<bool> enabled)
    {
        _compliancePayloadPath = payloadPath;
        _complianceUploadEnabled = enabled;
    }

    /// <summary>
    /// Returns true only when the main frame holds a visible, enabled file input whose combined id,
    /// name, accept, aria-label, title and parent text contains at least one accept hint and at
    /// least one file-input hint, compared in lower case.
    /// </summary>
    public async Task<bool> HasApprovedComplianceFileInputAsync(
        WorkflowUploadRule upload)
    {
        // Returns false rather than throwing while Chromium or its main-frame script context is
        // not ready, so callers can poll.
        if (!Browser.IsBrowserInitialized || !Browser.CanExecuteJavascriptInMainFrame)
        {
            return false;
        }

        // The serialized arrays are spliced into the script as JS literals; an empty hint list
        // makes some() false, so the method then returns false.
        var hints = JsonSerializer.Serialize(upload.FileInputHints);
        var accepts = JsonSerializer.Serialize(upload.JsonAcceptHints);
        var response = await Browser.GetMainFrame()
            .EvaluateScriptAsync(
                $@"(() => {{
  const hints = {hints}.map(x => String(x).toLowerCase());
  const accepts = {accepts}.map(x => String(x).toLowerCase());
  const visible = e => {{ const r=e.getBoundingClientRect(); return r.width>0 && r.height>0 && !e.disabled; }};
  return Array.from(document.querySelectorAll('input[type=""file""]')).some(e => {{
    if (!visible(e)) return false;
    const text = [e.id,e.name,e.accept,e.getAttribute('aria-label'),e.title,
      e.parentElement?.innerText].filter(Boolean).join(' ').toLowerCase();
    return accepts.some(x => text.includes(x)) && hints.some(x => text.includes(x));
  }});
}})()")
            .ConfigureAwait(false);

        // Any script failure or non-boolean result counts as not found.
        return response.Success && response.Result is bool found && found;
    }

    /// <summary>
    /// Runs one step toward the upload page and reports what happened as 'login-required',
    /// 'destination-clicked', 'menu-clicked', 'login-clicked' or 'waiting'; each call clicks at
    /// most one control.
    /// </summary>
    public async Task<string?> AdvanceComplianceUploadNavigationAsync(
        WorkflowUploadRule upload,
        bool viewOnly = false)
    {
        // 'waiting' doubles as the not-ready answer, so a polling caller treats an uninitialized
        // browser like a page with nothing to click yet.
        if (!Browser.IsBrowserInitialized || !Browser.CanExecuteJavascriptInMainFrame)
        {
            return "waiting";
        }

        var loginPaths = JsonSerializer.Serialize(upload.LoginPathHints);
        var loginActions = JsonSerializer.Serialize(upload.LoginActionHints);
        var menuActions = JsonSerializer.Serialize(upload.NavigationMenuHints);
        // viewOnly swaps in the view destination hints; login and menu hints are the same in both
        // modes.
        var destinationActions = JsonSerializer.Serialize(
            viewOnly ? upload.ViewNavigationActionHints : upload.NavigationActionHints);
        // In the script, text is lower-cased and every run of non-alphanumerics becomes one space,
        // so hint 'Upload-File' matches 'upload file'. A login path hint found in
        // location.pathname returns before any click. Otherwise each visible control scores per
        // hint 3 for exact text, 2 for a prefix and 1 for a substring, and the first control
        // reaching the highest score is clicked. Destination hints are tried before menu hints,
        // and menu hints before login hints.
        var response = await Browser.GetMainFrame()
            .EvaluateScriptAsync(
                $@"(() => {{
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const loginPaths = {loginPaths}.map(clean);
  const loginActions = {loginActions}.map(clean);
  const menuActions = {menuActions}.map(clean);
  const destinationActions = {destinationActions}.map(clean);
  const path = clean(location.pathname);
  if (loginPaths.some(hint => hint && path.includes(hint))) return 'login-required';

  const visible = node => {{
    const style = getComputedStyle(node);
    return node.getClientRects().length > 0 && style.visibility !== 'hidden'
      && style.display !== 'none' && !node.disabled;
  }};
  const textOf = node => clean([
    node.innerText, node.textContent, node.value, node.title,
    node.getAttribute('aria-label')
  ].filter(Boolean).join(' '));
  const controls = Array.from(document.querySelectorAll('a,button,input[type=""button""],input[type=""submit""],[role=""menuitem""]'));
  const clickMatching = hints => {{
    let best = null;
    let bestScore = 0;
    for (const node of controls) {{
      if (!visible(node)) continue;
      const text = textOf(node);
      for (const hint of hints) {{
        if (!hint || !text.includes(hint)) continue;
        const score = text === hint ? 3 : text.startsWith(hint) ? 2 : 1;
        if (score > bestScore) {{ best = node; bestScore = score; }}
      }}
    }}
    if (!best) return false;
    best.click();
    return true;
  }};

  if (clickMatching(destinationActions)) return 'destination-clicked';
  if (clickMatching(menuActions)) return 'menu-clicked';
  if (clickMatching(loginActions)) return 'login-clicked';
  return 'waiting';
}})()")
            .ConfigureAwait(false);

        // Failures and non-string results fall back to 'waiting'.
        return response.Success && response.Result is string result
            ? result
            : "waiting";
    }

    /// <summary>
    /// Resolves the typed address through the policy, then either blocks it with a status message,
    /// queues it until Chromium is initialized, or loads it directly.
    /// </summary>
    public void Navigate(string address)
    {
        var destination = _policy().ResolveAddress(address);
        // The resolved destination, not the raw text, is what gets checked, queued and loaded.
        if (!_policy().IsNavigationAllowed(destination, out var message))
        {
            SetStatus("Blocked navigation: " + message);
            return;
        }

        if (!Browser.IsBrowserInitialized)
        {
            // Exchange replaces any earlier queued address, so only the most recent request
            // survives.
            Interlocked.Exchange(ref _pendingNavigationAddress, destination);
            SetStatus("Starting Chromium; navigation is queued...");
            // Checked again right after queuing in case initialization completed in between;
            // NavigatePendingAddressIfReady takes the slot, so the address loads once.
            NavigatePendingAddressIfReady();
            return;
        }

        Browser.LoadUrl(destination);
    }

    public void Back()
    {
        if (Browser.CanGoBack)
        {
            Browser.Back();
        }
    }

    public void Forward()
    {
        if (Browser.CanGoForward)
        {
            Browser.Forward();
        }
    }

    /// <summary>
    /// Acts as a single toggle: stops a load in progress, otherwise reloads.
    /// </summary>
    public void ReloadOrStop()
    {
        if (IsLoading)
        {
            Browser.Stop();
        }
        else
        {
            Browser.Reload();
        }
    }

    public void ShowDeveloperTools()
    {
        // DevTools need a created native browser, so the call is skipped silently before
        // initialization.
        if (Browser.IsBrowserInitialized)
        {
            Browser.ShowDevTools();
        }
    }

    /// <summary>
    /// Extracts the rendered page, saves it, optionally uploads it, then reports the outcome in the
    /// status text and through ExtractionSaved; returns the saved file path.
    /// </summary>
    public async Task<string> ExtractAsync(bool requestUpload, CancellationToken cancellationToken = default)
    {
        // The policy is read once so extraction and upload use the same settings even if the
        // delegate's value changes mid-run.
        var policy = _policy();
        SetStatus("Extracting rendered page content...");
        var extraction = await PageExtractionService
            .ExtractAsync(Browser, policy.Settings, cancellationToken)
            .ConfigureAwait(false);
        // The extraction is saved before any upload, so a failed upload still leaves the local
        // copy; exceptions from extraction or saving propagate to the caller.
        var path = await _dataStore
            .SaveExtractionAsync(extraction, cancellationToken)
            .ConfigureAwait(false);

        UploadResult? upload = null;
        // Upload runs when the caller asks for it or when settings enable automatic upload after
        // extraction.
        if (requestUpload || policy.Settings.Upload.AutomaticAfterExtraction)
        {
            upload = await _uploadClient
                .UploadAsync(extraction, policy.Settings.Upload, cancellationToken)
                .ConfigureAwait(false);
        }

        // A null upload means none was attempted; an unsuccessful result shows the upload's own
        // message instead of the path.
        var message = upload is null
            ? "Extraction saved: " + path
            : upload.Success
                ? $"Extraction saved and uploaded ({upload.StatusCode}): {path}"
                : "Extraction saved; upload not completed: " + upload.Message;
        SetStatus(message);
        // Raised on whatever thread the awaits resumed on, which may not be the UI thread because
        // of ConfigureAwait(false).
        ExtractionSaved?.Invoke(this, new ExtractionSavedEventArgs(path, upload));
        return path;
    }

    /// <summary>
    /// Same extraction as ExtractAsync, but nothing is saved, uploaded or reported in the status
    /// text.
    /// </summary>
    public Task<PageExtraction> ReadRenderedPageAsync(CancellationToken cancellationToken = default)
        => PageExtractionService.ExtractAsync(
            Browser,
            _policy().Settings,
            cancellationToken);

    /// <summary>
    /// Fills visible text inputs of the current page from requestFields using the rule's bindings,
    /// and returns a map from each binding's request field to whether the input ended up holding
    /// the requested value.
    /// </summary>
    public async Task<IReadOnlyDictionary<string, bool>> FillWorkflowInputsAsync(
        WebsiteWorkflowRule rule,
        IReadOnlyDictionary<string, string> requestFields,
        CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(rule);
        ArgumentNullException.ThrowIfNull(requestFields);
        cancellationToken.ThrowIfCancellationRequested();
        if (!Browser.IsBrowserInitialized)
        {
            // An empty map, not false entries, when Chromium is not ready.
            return new Dictionary<string, bool>();
        }

        // Web defaults camel-case property names, which is why the script reads
        // binding.requestField, selectorHints, excludeHints and triggerEvents.
        var options = new JsonSerializerOptions(JsonSerializerDefaults.Web);
        var bindings = JsonSerializer.Serialize(rule.Inputs, options);
        var fields = JsonSerializer.Serialize(requestFields, options);
        // The frame handle is disposed when the method returns, after the script result has been
        // awaited.
        using var frame = Browser.GetMainFrame();
        // Per binding, the script looks the value up by raw field name, then by its cleaned form;
        // a missing or empty value gives false without touching the page. Candidates are visible,
        // enabled, writable, non-hidden, non-password inputs. Each candidate not matching an
        // exclude hint scores one point per selector hint found in its id, name, placeholder,
        // aria-label, autocomplete, title and label text; the first highest scorer wins and zero
        // gives false. Values go through the native value setter, typed character by character
        // when keyup is among the trigger events.
        var response = await frame.EvaluateScriptAsync(
                $@"(() => {{
  const bindings = {bindings};
  const fields = {fields};
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const describe = node => {{
    const labels = [];
    if (node.labels) for (const label of node.labels) labels.push(label.innerText || label.textContent || '');
    return clean([
      node.id, node.name, node.placeholder, node.getAttribute('aria-label'),
      node.getAttribute('autocomplete'), node.title, ...labels
    ].join(' '));
  }};
  const candidates = Array.from(document.querySelectorAll('input,textarea')).filter(node => {{
    const type = clean(node.type);
    return !node.disabled && !node.readOnly && type !== 'hidden' && type !== 'password'
      && node.offsetParent !== null;
  }});
  const result = {{}};
  for (const binding of bindings) {{
    const value = fields[binding.requestField] ?? fields[clean(binding.requestField)];
    if (value === undefined || value === null || String(value).length === 0) {{
      result[binding.requestField] = false;
      continue;
    }}
    let best = null;
    let bestScore = 0;
    for (const node of candidates) {{
      const description = describe(node);
      const excluded = (binding.excludeHints || []).some(hint => description.includes(clean(hint)));
      if (excluded) continue;
      const score = (binding.selectorHints || []).reduce(
        (total, hint) => total + (description.includes(clean(hint)) ? 1 : 0), 0);
      if (score > bestScore) {{
        best = node;
        bestScore = score;
      }}
    }}
    if (!best || bestScore === 0) {{
      result[binding.requestField] = false;
      continue;
    }}
    best.focus({{ preventScroll: false }});
    const prototype = best instanceof HTMLTextAreaElement
      ? HTMLTextAreaElement.prototype : HTMLInputElement.prototype;
    const setter = Object.getOwnPropertyDescriptor(prototype, 'value')?.set;
    const text = String(value);
    const triggerEvents = (binding.triggerEvents || ['input', 'change', 'blur'])
      .map(eventName => clean(eventName));
    const assign = nextValue => {{
      if (setter) setter.call(best, nextValue); else best.value = nextValue;
    }};
    const sendInput = character => {{
      try {{
        best.dispatchEvent(new InputEvent('input', {{
          bubbles: true,
          cancelable: false,
          composed: true,
          data: character,
          inputType: 'insertText'
        }}));
      }} catch {{
        best.dispatchEvent(new Event('input', {{ bubbles: true, composed: true }}));
      }}
    }};

    // Some current government forms create their human CAPTCHA only from a
    // keyup handler. Build the value progressively when keyup is approved so
    // page frameworks observe the same value/input/keyup order as human typing.
    if (triggerEvents.includes('keyup')) {{
      assign('');
      if (triggerEvents.includes('input')) sendInput(null);
      let entered = '';
      for (const character of text) {{
        entered += character;
        assign(entered);
        if (triggerEvents.includes('input')) sendInput(character);
        best.dispatchEvent(new KeyboardEvent('keyup', {{
          bubbles: true,
          cancelable: true,
          composed: true,
          key: character
        }}));
      }}
    }} else {{
      assign(text);
      if (triggerEvents.includes('input')) sendInput(text);
    }}

    for (const eventName of triggerEvents) {{
      if (eventName === 'input' || eventName === 'keyup') continue;
      best.dispatchEvent(new Event(eventName, {{ bubbles: true, composed: true }}));
    }}
    result[binding.requestField] = String(best.value).trim() === String(value).trim();
  }}
  return JSON.stringify(result);
}})()")
            .ConfigureAwait(false);
        // The script returns the map as a JSON string, true only where the input's trimmed value
        // equals the trimmed requested value; trigger events default to input, change and blur,
        // and a failed script gives an empty map.
        var json = response.Result as string;
        return response.Success && json is not null
            ? JsonSerializer.Deserialize<Dictionary<string, bool>>(json) ?? new()
            : new();
    }

    /// <summary>
    /// Focuses and selects the best matching input for one request field, using the same exclusion
    /// and hint scoring as FillWorkflowInputsAsync, and returns whether it became the active
    /// element.
    /// </summary>
    public async Task<bool> FocusWorkflowInputAsync(
        WebsiteWorkflowRule rule,
        string requestField,
        CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(rule);
        ArgumentException.ThrowIfNullOrWhiteSpace(requestField);
        cancellationToken.ThrowIfCancellationRequested();
        if (!Browser.IsBrowserInitialized)
        {
            return false;
        }

        // Field names match case-insensitively and the first binding with that name is used; an
        // unknown field returns false without running any script.
        var binding = rule.Inputs.FirstOrDefault(item =>
            item.RequestField.Equals(requestField, StringComparison.OrdinalIgnoreCase));
        if (binding is null)
        {
            return false;
        }

        var options = new JsonSerializerOptions(JsonSerializerDefaults.Web);
        var hints = JsonSerializer.Serialize(binding.SelectorHints, options);
        var excludes = JsonSerializer.Serialize(binding.ExcludeHints, options);
        using var frame = Browser.GetMainFrame();
        // Visibility here uses client rects and computed style instead of offsetParent, so
        // fixed-position inputs can qualify; ties keep the earlier node in document order.
        var response = await frame.EvaluateScriptAsync(
                $@"(() => {{
  const hints = {hints};
  const excludes = {excludes};
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const describe = node => {{
    const labels = [];
    if (node.labels) for (const label of node.labels) labels.push(label.innerText || label.textContent || '');
    return clean([
      node.id, node.name, node.placeholder, node.getAttribute('aria-label'),
      node.getAttribute('autocomplete'), node.title, ...labels
    ].join(' '));
  }};
  let best = null;
  let bestScore = 0;
  for (const node of document.querySelectorAll('input,textarea')) {{
    const type = clean(node.type);
    const visible = node.getClientRects().length > 0
      && getComputedStyle(node).visibility !== 'hidden'
      && getComputedStyle(node).display !== 'none';
    if (!visible || node.disabled || node.readOnly || type === 'hidden' || type === 'password') continue;
    const description = describe(node);
    if (excludes.some(hint => description.includes(clean(hint)))) continue;
    const score = hints.reduce(
      (total, hint) => total + (description.includes(clean(hint)) ? 1 : 0), 0);
    if (score > bestScore) {{
      best = node;
      bestScore = score;
    }}
  }}
  if (!best || bestScore === 0) return false;
  best.focus({{ preventScroll: false }});
  if (typeof best.select === 'function') best.select();
  return document.activeElement === best;
}})()")
            .ConfigureAwait(false);
        return response.Success && response.Result is bool focused && focused;
    }

    /// <summary>
    /// Reads the current value of the best matching input for a request field, or null when the
    /// browser is not ready, the field has no binding, no input scores above zero, or the script
    /// fails.
    /// </summary>
    public async Task<string?> ReadWorkflowInputValueAsync(
        WebsiteWorkflowRule rule,
        string requestField,
        CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(rule);
        ArgumentException.ThrowIfNullOrWhiteSpace(requestField);
        cancellationToken.ThrowIfCancellationRequested();
        if (!Browser.IsBrowserInitialized)
        {
            return null;
        }

        var binding = rule.Inputs.FirstOrDefault(item =>
            item.RequestField.Equals(requestField, StringComparison.OrdinalIgnoreCase));
        if (binding is null)
        {
            return null;
        }

        var options = new JsonSerializerOptions(JsonSerializerDefaults.Web);
        var hints = JsonSerializer.Serialize(binding.SelectorHints, options);
        var excludes = JsonSerializer.Serialize(binding.ExcludeHints, options);
        using var frame = Browser.GetMainFrame();
        var response = await frame.EvaluateScriptAsync(
                $@"(() => {{
  const hints = {hints};
  const excludes = {excludes};
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const describe = node => {{
    const labels = [];
    if (node.labels) for (const label of node.labels) labels.push(label.innerText || label.textContent || '');
    return clean([
      node.id, node.name, node.placeholder, node.getAttribute('aria-label'),
      node.getAttribute('autocomplete'), node.title, ...labels
    ].join(' '));
  }};
  let best = null;
  let bestScore = 0;
  for (const node of document.querySelectorAll('input,textarea')) {{
    const type = clean(node.type);
    const visible = node.getClientRects().length > 0
      && getComputedStyle(node).visibility !== 'hidden'
      && getComputedStyle(node).display !== 'none';
    if (!visible || node.disabled || node.readOnly || type === 'hidden' || type === 'password') continue;
    const description = describe(node);
    if (excludes.some(hint => description.includes(clean(hint)))) continue;
    const score = hints.reduce(
      (total, hint) => total + (description.includes(clean(hint)) ? 1 : 0), 0);
    if (score > bestScore) {{
      best = node;
      bestScore = score;
    }}
  }}
  return best && bestScore > 0 ? String(best.value || '') : null;
}})()")
            .ConfigureAwait(false);
        // An empty input yields an empty string, distinct from null meaning no match.
        return response.Success ? response.Result as string : null;
    }

    /// <summary>
    /// Only the 'captcha' kind is recognised; any other kind returns false without running a
    /// script, and kind must not be null because Equals is called on it.
    /// </summary>
    public async Task<bool> HasVisibleHumanStepAsync(
        string kind,
        CancellationToken cancellationToken = default)
    {
        cancellationToken.ThrowIfCancellationRequested();
        if (!kind.Equals("captcha", StringComparison.OrdinalIgnoreCase)
            || !Browser.IsBrowserInitialized)
        {
            return false;
        }

        using var frame = Browser.GetMainFrame();
        // True when any visible candidate has 'captcha' in its id, name, placeholder, aria-label,
        // title, captcha attributes or label text. An element matched by the selector only through
        // its class does not count, because describe does not read class.
        var response = await frame.EvaluateScriptAsync(
                @"(() => {
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const describe = node => {
    const labels = [];
    if (node.labels) for (const label of node.labels) labels.push(label.innerText || label.textContent || '');
    return clean([
      node.id, node.name, node.placeholder, node.getAttribute('aria-label'), node.title,
      node.getAttribute('data-captcha'), node.getAttribute('captcha'), ...labels
    ].join(' '));
  };
  const candidates = Array.from(document.querySelectorAll(
    'input,textarea,img,canvas,[data-captcha],[captcha],[id*=""captcha"" i],[name*=""captcha"" i],[class*=""captcha"" i]'));
  return candidates.some(node => {
    const visible = node.getClientRects().length > 0
      && getComputedStyle(node).visibility !== 'hidden'
      && getComputedStyle(node).display !== 'none';
    return visible && describe(node).includes('captcha');
  });
})()")
            .ConfigureAwait(false);
        return response.Success && response.Result is bool found && found;
    }

    /// <summary>
    /// Moves focus to the captcha input so a person can answer it; returns false when the step does
    /// not ask for focus, is not a captcha, the browser is not ready, or no input scores on the
    /// step's focus hints.
    /// </summary>
    public async Task<bool> FocusHumanStepAsync(
        WorkflowHumanStep step,
        CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(step);
        cancellationToken.ThrowIfCancellationRequested();
        if (!step.FocusWhenVisible
            || !step.Kind.Equals("captcha", StringComparison.OrdinalIgnoreCase)
            || !Browser.IsBrowserInitialized)
        {
            return false;
        }

        var options = new JsonSerializerOptions(JsonSerializerDefaults.Web);
        var hints = JsonSerializer.Serialize(step.FocusHints, options);
        var excludes = JsonSerializer.Serialize(step.ExcludeHints, options);
        using var frame = Browser.GetMainFrame();
        // Unlike FocusWorkflowInputAsync, the description adds the captcha attributes and leaves
        // out autocomplete, and the input is focused without selecting its text.
        var response = await frame.EvaluateScriptAsync(
                $@"(() => {{
  const hints = {hints};
  const excludes = {excludes};
  const clean = value => String(value || '').toLowerCase().replace(/[^a-z0-9]+/g, ' ').trim();
  const describe = node => {{
    const labels = [];
    if (node.labels) for (const label of node.labels) labels.push(label.innerText || label.textContent || '');
    return clean([
      node.id, node.name, node.placeholder, node.getAttribute('aria-label'), node.title,
      node.getAttribute('data-captcha'), node.getAttribute('captcha'), ...labels
    ].join(' '));
  }};
  let best = null;
  let bestScore = 0;
  for (const node of document.querySelectorAll('input,textarea')) {{
    const type = clean(node.type);
    const visible = node.getClientRects().length > 0
      && getComputedStyle(node).visibility !== 'hidden'
      && getComputedStyle(node).display !== 'none';
    if (!visible || node.disabled || node.readOnly || type === 'hidden' || type === 'password') continue;
    const description = describe(node);
    if (excludes.some(hint => description.includes(clean(hint)))) continue;
    const score = hints.reduce(
      (total, hint) => total + (description.includes(clean(hint)) ? 1 : 0), 0);
    if (score > bestScore) {{
      best = node;
      bestScore = score;
    }}
  }}
  if (!best || bestScore === 0) return false;
  best.focus({{ preventScroll: false }});
  return document.activeElement === best;
}})()")
            .ConfigureAwait(false);
        return response.Success && response.Result is bool focused && focused;
    }

    /// <summary>
    /// The Chromium control is disposed explicitly before the base TabPage disposal.
    /// </summary>
    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            Browser.Dispose();
        }

        base.Dispose(disposing);
    }

    /// <summary>
    /// Fires on a CefSharp thread; reaching here with the browser initialized is what drains a
    /// navigation queued by Navigate.
    /// </summary>
    private void Browser_IsBrowserInitializedChanged(object? sender, EventArgs e)
    {
        SetStatus(Browser.IsBrowserInitialized
            ? "Chromium " + Cef.ChromiumVersion + " ready"
            : "Starting Chromium...");
        NavigatePendingAddressIfReady();
    }

    private void NavigatePendingAddressIfReady()
    {
        if (!Browser.IsBrowserInitialized)
        {
            return;
        }

        // Exchange takes and clears the slot in one step, so the two callers of this method cannot
        // both load the same queued address.
        var pending = Interlocked.Exchange(ref _pendingNavigationAddress, null);
        if (!string.IsNullOrWhiteSpace(pending))
        {
            Browser.LoadUrl(pending);
        }
    }

    private void Browser_AddressChanged(object? sender, AddressChangedEventArgs e)
    {
        // Address is stored immediately; only the state notification is marshalled to the UI
        // thread.
        Volatile.Write(ref _address, e.Address);
        NotifyStateChanged();
    }

    private void Browser_TitleChanged(object? sender, TitleChangedEventArgs e)
    {
        // Blank titles fall back to 'New Tab'; others are trimmed before storing.
        var title = string.IsNullOrWhiteSpace(e.Title) ? "New Tab" : e.Title.Trim();
        Volatile.Write(ref _title, title);
        PostToUi(() =>
        {
            // Captions are cut to 28 characters plus an ellipsis, so a 40-character title shows
            // its first 28 characters then '…'; Text is set inside PostToUi because this event
            // runs off the UI thread.
            Text = title.Length > 28 ? title[..28] + "…" : title;
            NotifyStateChanged();
        });
    }

    private void Browser_LoadingStateChanged(object? sender, LoadingStateChangedEventArgs e)
    {
        // The properties are set on the event's thread and then announced through
        // NotifyStateChanged.
        IsLoading = e.IsLoading;
        CanGoBack = e.CanGoBack;
        CanGoForward = e.CanGoForward;
        NotifyStateChanged();
    }

    private void Browser_StatusMessage(object? sender, StatusMessageEventArgs e)
    {
        // SetStatus ignores blank values, so when Chromium clears its status text the last message
        // stays.
        SetStatus(e.Value);
    }

    private void Browser_ConsoleMessage(object? sender, ConsoleMessageEventArgs e)
    {
        // Every console message is recorded regardless of the history setting.
        _dataStore.RecordConsole(new ConsoleRecord(
            DateTimeOffset.UtcNow,
            e.Level.ToString(),
            e.Message,
            e.Source,
            e.Line));
    }

    private void Browser_FrameLoadEnd(object? sender, FrameLoadEndEventArgs e)
    {
        // Subframe loads are ignored, so iframes neither add history entries nor start captures.
        if (!e.Frame.IsMain)
        {
            return;
        }

        var policy = _policy();
        if (policy.Settings.RecordBrowsingHistory)
        {
            // Status codes 200 to 399 count as success; the URL is redacted, keeping its query
            // string only when the settings allow.
            _dataStore.RecordHistory(new HistoryRecord(
                DateTimeOffset.UtcNow,
                BrowserPolicy.RedactUrl(e.Url, policy.Settings.IncludeQueryStringInHistory),
                PageTitle,
                e.HttpStatusCode,
                e.HttpStatusCode is >= 200 and < 400,
                null));
        }

        // Capture runs only in capture mode, for absolute http or https URLs, and only when the
        // flag moves from 0 to 1; a load ending while a capture is still running is skipped, not
        // queued.
        if (!_captureMode()
            || !Uri.TryCreate(e.Url, UriKind.Absolute, out var uri)
            || uri.Scheme is not ("http" or "https")
            || Interlocked.CompareExchange(ref _automaticExtractionRunning, 1, 0) != 0)
        {
            return;
        }

        // The task is discarded; CaptureAutomaticallyAsync catches its own exceptions and resets
        // the flag.
        _ = CaptureAutomaticallyAsync();
    }

    private void Browser_LoadError(object? sender, LoadErrorEventArgs e)
    {
        // Aborted loads and subframe errors are neither recorded nor shown.
        if (!e.Frame.IsMain || e.ErrorCode == CefErrorCode.Aborted)
        {
            return;
        }

        var policy = _policy();
        if (policy.Settings.RecordBrowsingHistory)
        {
            // Failures store status 0, not successful, with the error code and text as the note.
            _dataStore.RecordHistory(new HistoryRecord(
                DateTimeOffset.UtcNow,
                BrowserPolicy.RedactUrl(e.FailedUrl, policy.Settings.IncludeQueryStringInHistory),
                PageTitle,
                0,
                false,
                $"{e.ErrorCode}: {e.ErrorText}"));
        }

        SetStatus($"Load failed: {e.ErrorText} ({e.ErrorCode})");
    }

    private async Task CaptureAutomaticallyAsync()
    {
        try
        {
            // The short delay gives the page a moment after load end before extraction reads it.
            await Task.Delay(300).ConfigureAwait(false);
            // No upload is requested here, but ExtractAsync still uploads when automatic upload is
            // enabled in settings.
            await ExtractAsync(requestUpload: false).ConfigureAwait(false);
        }
        catch (Exception exception)
        {
            // Errors become a status message instead of escaping the discarded task.
            SetStatus("Automatic extraction failed: " + exception.Message);
        }
        finally
        {
            // Reset in finally so a failed capture does not block later ones.
            Interlocked.Exchange(ref _automaticExtractionRunning, 0);
        }
    }

    private void SetStatus(string value)
    {
        // Blank values are dropped so a cleared status never replaces the last message.
        if (string.IsNullOrWhiteSpace(value))
        {
            return;
        }

        // StatusText is assigned on the caller's thread; only the event is posted to the UI
        // thread.
        StatusText = value;
        NotifyStateChanged();
    }

    private void NotifyStateChanged()
    {
        PostToUi(() => StateChanged?.Invoke(this, EventArgs.Empty));
    }

    /// <summary>
    /// Runs action on the UI thread: queued with BeginInvoke from other threads, run inline on the
    /// UI thread, and dropped once the tab is disposing or disposed.
    /// </summary>
    private void PostToUi(Action action)
    {
        if (IsDisposed || Disposing)
        {
            return;
        }

        if (InvokeRequired)
        {
            try
            {
                // BeginInvoke does not wait, so the calling CefSharp thread is not held up by UI
                // work.
                BeginInvoke(action);
            }
            catch (InvalidOperationException)
            {
                // The native tab shell may shut down while CefSharp finishes a query.
            }
        }
        else
        {
            action();
        }
    }
}
