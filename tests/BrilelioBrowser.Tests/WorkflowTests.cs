using System.Windows.Forms;
using Newtonsoft.Json;
using Brilelio.Browser;
using Brilelio.Browser.Controls;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Core.Extraction;
using Brilelio.Browser.Core.Gst;
using Brilelio.Browser.Core.Workflows;
using Brilelio.Browser.Workflows;

namespace BrilelioBrowser.Tests;

public class WorkflowTests
{
    static readonly string RulesDirectory = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "WorkflowRules");

    [Fact]
    public async Task GstWorkflowWritesAResultTheProgramCanReadAndRecordsHistory()
    {
        var requestId = Guid.NewGuid().ToString("N");
        var request = new WebsiteWorkflowRequest
        {
            RequestId = requestId,
            WorkflowId = "in-gst-taxpayer-search",
            ResultPath = BrowserInteropPaths.CreateResultPath(requestId),
            Fields = new Dictionary<string, string> { ["gstin"] = "27AAPFU0939F1ZV" }
        };
        var store = new BrowserDataStore(TestPages.NewFolder());
        var page = new Uri(TestPages.PathOf("gst-search-result.html")).AbsoluteUri;

        RunInWindow(form =>
        {
            var policy = new BrowserPolicy(new BrowserPolicySettings());
            var tab = new BrowserTabPage("about:blank", () => policy, store, new ExtractionUploadClient(), () => false, _ => { });
            var tabs = new TabControl { Dock = DockStyle.Fill };
            tabs.TabPages.Add(tab);
            form.Controls.Add(tabs);
            var runner = new WebsiteWorkflowRunner(store, RulesDirectory, new GstCacheSettings { Enabled = false }, _ => { })
            {
                Timeout = TimeSpan.FromSeconds(20),
                PollInterval = TimeSpan.FromMilliseconds(200)
            };
            return runner.RunAsync(request, tab, page);
        });
        await store.DisposeAsync();

        // Read as the program reads it (Newtonsoft, member names matched ignoring case).
        var result = JsonConvert.DeserializeObject<GstWorkflowResult>(File.ReadAllText(request.ResultPath))!;
        Assert.Equal("completed", result.Status);
        Assert.Equal(requestId, result.RequestId);
        Assert.Equal("27AAPFU0939F1ZV", result.Taxpayer!.Gstin);
        Assert.True(result.Taxpayer.ChecksumValid);
        Assert.Equal("UNIVERSAL & CO", result.Taxpayer.TradeName);
        // A page on this machine is not the GST portal.
        Assert.False(result.VerifiedByGovernmentPortal);
        Assert.Contains(page, File.ReadAllText(Path.Combine(store.DataRoot, "history.jsonl")));
        Assert.Single(Directory.GetFiles(store.GstCollectionsRoot));
    }

    [Fact]
    public async Task WorkflowWithAResultPathOutsideTheResultsFolderDoesNotRun()
    {
        await using var store = new BrowserDataStore(TestPages.NewFolder());
        var outside = Path.Combine(TestPages.NewFolder(), "result.json");
        var request = new WebsiteWorkflowRequest { RequestId = "R", WorkflowId = "in-gst-taxpayer-search", ResultPath = outside };

        var result = await new WebsiteWorkflowRunner(store, RulesDirectory, new GstCacheSettings(), _ => { }).RunAsync(request, null!, null);

        Assert.Null(result);
        Assert.False(File.Exists(outside));
    }

    [Fact]
    public void RuleFilesLoadAndBadOnesAreReported()
    {
        var folder = TestPages.NewFolder();
        foreach (var file in Directory.GetFiles(RulesDirectory))
        {
            File.Copy(file, Path.Combine(folder, Path.GetFileName(file)));
        }

        File.WriteAllText(Path.Combine(folder, "z-no-start.json"), "{\"id\":\"x\",\"version\":\"1\",\"displayName\":\"x\",\"result\":{\"identityField\":\"a\"}}");
        File.Copy(Path.Combine(RulesDirectory, "in-ewaybill-pin-distance.json"), Path.Combine(folder, "z-repeat.json"));

        var (rules, errors) = WebsiteWorkflowRuleLoader.LoadDirectory(folder);

        Assert.Equal(["in-ewaybill-invoice-compliance", "in-ewaybill-pin-distance", "in-gst-taxpayer-search"], rules.Select(rule => rule.Id));
        Assert.Equal(["z-no-start.json", "z-repeat.json"], errors.Select(error => Path.GetFileName(error.Path)));
        Assert.Equal(["input", "change", "blur"], rules[1].Inputs[0].TriggerEvents);
    }

    /// <summary>Runs work inside a shown window on its own UI thread, as the program does.</summary>
    static void RunInWindow(Func<Form, Task> work)
    {
        Exception? error = null;
        var thread = new Thread(() =>
        {
            using var form = new Form();
            form.Shown += async (_, _) =>
            {
                try { await work(form); }
                catch (Exception exception) { error = exception; }
                finally { form.Close(); }
            };
            Application.Run(form);
        });
        thread.SetApartmentState(ApartmentState.STA);
        thread.Start();
        Assert.True(thread.Join(TimeSpan.FromSeconds(60)), "the window did not finish");
        if (error is not null)
        {
            throw new InvalidOperationException("The work failed.", error);
        }
    }
}
