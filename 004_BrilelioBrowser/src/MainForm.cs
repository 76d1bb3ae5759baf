using System.Drawing;
using System.Text.Json;
using System.Windows.Forms;
using Brilelio.Browser.Controls;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Core.Extraction;
using Brilelio.Browser.Core.Gst;
using Brilelio.Browser.Core.Workflows;
using Brilelio.Browser.Workflows;

namespace Brilelio.Browser;

/// <summary>
/// The browser window: tabs, address bar, back / forward / reload, extract, capture mode and a
/// status line. It opens the start address or runs the workflow the command line asks for, and
/// picks up launches handed over through Interop/Commands.
/// </summary>
internal sealed class MainForm : Form
{
    private readonly StartupOptions _options;
    private readonly BrowserDataStore _dataStore;
    private readonly Func<BrowserPolicy> _policy;
    private readonly ExtractionUploadClient _uploadClient = new();
    private readonly TabControl _tabs = new() { Dock = DockStyle.Fill };
    private readonly TextBox _address = new() { Dock = DockStyle.Top };
    private readonly ToolStripButton _back = new("◀") { ToolTipText = "Back" };
    private readonly ToolStripButton _forward = new("▶") { ToolTipText = "Forward" };
    private readonly ToolStripButton _reload = new("⟳") { ToolTipText = "Reload / Stop" };
    private readonly ToolStripButton _capture = new("Capture") { CheckOnClick = true, ToolTipText = "Extract every page that loads" };
    private readonly ToolStripStatusLabel _status = new("Ready") { Spring = true, TextAlign = ContentAlignment.MiddleLeft };
    private readonly System.Windows.Forms.Timer _commandTimer = new() { Interval = 1000 };
    private readonly CancellationTokenSource _closing = new();
    private string? _shownAddress;

    public MainForm(StartupOptions options, BrowserDataStore dataStore, Func<BrowserPolicy> policy)
    {
        _options = options;
        _dataStore = dataStore;
        _policy = policy;
        Text = "Brilelio Browser" + (options.PrivateMode ? " (private)" : string.Empty);
        Size = new Size(1100, 760);

        var toolbar = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden };
        var go = new ToolStripButton("Go");
        var newTab = new ToolStripButton("+") { ToolTipText = "New tab" };
        var closeTab = new ToolStripButton("✕") { ToolTipText = "Close tab" };
        var extract = new ToolStripButton("Extract") { ToolTipText = "Save the page's text and tables" };
        toolbar.Items.AddRange([_back, _forward, _reload, go, newTab, closeTab, extract, _capture]);
        var statusStrip = new StatusStrip();
        statusStrip.Items.Add(_status);
        Controls.Add(_tabs);
        Controls.Add(_address);
        Controls.Add(toolbar);
        Controls.Add(statusStrip);

        _back.Click += (_, _) => CurrentTab?.Back();
        _forward.Click += (_, _) => CurrentTab?.Forward();
        _reload.Click += (_, _) => CurrentTab?.ReloadOrStop();
        go.Click += (_, _) => CurrentTab?.Navigate(_address.Text);
        _address.KeyDown += (_, e) =>
        {
            if (e.KeyCode == Keys.Enter)
            {
                e.SuppressKeyPress = true;
                CurrentTab?.Navigate(_address.Text);
            }
        };
        newTab.Click += (_, _) => AddTab("about:blank");
        closeTab.Click += (_, _) => CloseTab(CurrentTab);
        extract.Click += async (_, _) => await ExtractCurrentAsync();
        _tabs.SelectedIndexChanged += (_, _) => ShowTabState();
        _commandTimer.Tick += (_, _) => TakeQueuedLaunches();
        Shown += (_, _) => Start();
        FormClosing += (_, _) => _closing.Cancel();
    }

    /// <summary>What --smoke-test saw: the first tab's address and status when the window closed.</summary>
    public string SmokeTestStatus { get; private set; } = "no page loaded";

    private BrowserTabPage? CurrentTab => _tabs.SelectedTab as BrowserTabPage;

    private void Start()
    {
        var request = _options.ToWorkflowRequest();
        var tab = AddTab(request is null ? _options.InitialAddress ?? "about:blank" : null);
        if (request is not null)
        {
            _ = RunWorkflowAsync(request, tab, _options.InitialAddress);
        }

        if (_options.SmokeTest)
        {
            var waited = 0;
            var timer = new System.Windows.Forms.Timer { Interval = 250 };
            timer.Tick += (_, _) =>
            {
                waited += timer.Interval;
                if ((tab.IsLoading || tab.Address == "about:blank") && _options.InitialAddress is not null && waited < 15000)
                {
                    return;
                }

                timer.Stop();
                SmokeTestStatus = $"address {tab.Address}, title \"{tab.PageTitle}\", status \"{tab.StatusText}\"";
                Close();
            };
            timer.Start();
            return;
        }

        _commandTimer.Start();
    }

    private BrowserTabPage AddTab(string? address)
    {
        var tab = new BrowserTabPage("about:blank", _policy, _dataStore, _uploadClient, () => _capture.Checked, OpenNewTab);
        tab.StateChanged += (_, _) =>
        {
            if (tab == CurrentTab)
            {
                ShowTabState();
            }
        };
        tab.ExtractionSaved += (_, e) => BeginInvoke(new Action(() => _status.Text = e.UploadResult is null ? "Saved " + e.Path : $"Saved {e.Path}; upload: {e.UploadResult.Message}"));
        _tabs.TabPages.Add(tab);
        _tabs.SelectedTab = tab;
        if (!string.IsNullOrWhiteSpace(address))
        {
            tab.Navigate(address!);
        }

        return tab;
    }

    private void OpenNewTab(string address)
    {
        if (InvokeRequired)
        {
            BeginInvoke(new Action(() => OpenNewTab(address)));
            return;
        }

        AddTab(address);
    }

    private void CloseTab(BrowserTabPage? tab)
    {
        if (tab is null)
        {
            return;
        }

        _tabs.TabPages.Remove(tab);
        tab.Dispose();
        if (_tabs.TabPages.Count == 0)
        {
            Close();
        }
    }

    private void ShowTabState()
    {
        var tab = CurrentTab;
        if (tab is null)
        {
            return;
        }

        // The address box follows the page only when the page's address changes, so typing is not overwritten.
        if (tab.Address != _shownAddress)
        {
            _shownAddress = tab.Address;
            _address.Text = tab.Address;
        }

        _back.Enabled = tab.CanGoBack;
        _forward.Enabled = tab.CanGoForward;
        _reload.Text = tab.IsLoading ? "✕" : "⟳";
        _status.Text = tab.StatusText;
        Text = tab.PageTitle + " - Brilelio Browser" + (_options.PrivateMode ? " (private)" : string.Empty);
    }

    private async Task ExtractCurrentAsync()
    {
        var tab = CurrentTab;
        if (tab is null)
        {
            return;
        }

        try
        {
            await tab.ExtractAsync(requestUpload: false, _closing.Token);
        }
        catch (Exception exception) when (exception is InvalidOperationException or IOException or HttpRequestException or OperationCanceledException)
        {
            _status.Text = "Extraction failed: " + exception.Message;
        }
    }

    private async Task RunWorkflowAsync(WebsiteWorkflowRequest request, BrowserTabPage tab, string? startAddress)
    {
        var runner = new WebsiteWorkflowRunner(
            _dataStore,
            Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WorkflowRules"),
            GstCacheSettings.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "gst-cache.json")),
            message => BeginInvoke(new Action(() => _status.Text = message)));
        await runner.RunAsync(request, tab, startAddress, _closing.Token);
    }

    /// <summary>A launch handed over by a second process: open its address, or run its workflow, in a new tab.</summary>
    private void TakeQueuedLaunches()
    {
        if (!Directory.Exists(BrowserInteropPaths.CommandsRoot))
        {
            return;
        }

        foreach (var path in Directory.GetFiles(BrowserInteropPaths.CommandsRoot, "*.json").OrderBy(path => path, StringComparer.Ordinal))
        {
            QueuedLaunchRequest queued;
            try
            {
                queued = new QueuedLaunchRequest(path, StartupOptions.Parse(JsonSerializer.Deserialize<string[]>(File.ReadAllText(path)) ?? []));
                File.Delete(path);
            }
            catch (Exception exception) when (exception is IOException or JsonException or UnauthorizedAccessException)
            {
                _status.Text = "Could not read the queued launch " + Path.GetFileName(path) + ": " + exception.Message;
                try { File.Delete(path); } catch (IOException) { }
                continue;
            }

            var request = queued.Options.ToWorkflowRequest();
            var tab = AddTab(request is null ? queued.Options.InitialAddress ?? "about:blank" : null);
            if (request is not null)
            {
                _ = RunWorkflowAsync(request, tab, queued.Options.InitialAddress);
            }
        }
    }

    protected override void Dispose(bool disposing)
    {
        if (disposing)
        {
            _commandTimer.Dispose();
            _uploadClient.Dispose();
            _closing.Dispose();
        }

        base.Dispose(disposing);
    }
}
