using Brilelio.Browser;

namespace BrilelioBrowser.Tests;

public class StartupTests
{
    [Fact]
    public void TheArgumentsTheProgramSendsBecomeAWorkflowRequest()
    {
        var resultPath = Path.Combine(BrowserInteropPaths.ResultsRoot, "R1.json");
        var options = StartupOptions.Parse(["--gstin", "27aapfu0939f1zv", "--request-id", "R1", "--result-path", resultPath, "--field", "note=a=b", "--profile", "../my profile"]);

        var request = options.ToWorkflowRequest()!;

        Assert.Equal("myprofile", options.ProfileName);
        Assert.Equal("in-gst-taxpayer-search", request.WorkflowId);
        Assert.Equal("27AAPFU0939F1ZV", request.Fields["GSTIN"]);
        Assert.Equal("a=b", request.Fields["note"]);
        Assert.Equal(resultPath, request.ResultPath);
        Assert.True(BrowserInteropPaths.IsAllowedResultPath(request.ResultPath));
    }

    [Fact]
    public void GstinWithoutValueStillSelectsTheSearchAndNoWorkflowMeansNoRequest()
    {
        Assert.Equal("", StartupOptions.Parse(["--gstin", "--private"]).RequestFields["gstin"]);
        Assert.True(StartupOptions.Parse(["--gstin", "--private"]).PrivateMode);
        Assert.Null(StartupOptions.Parse(["--url", "http://127.0.0.1/"]).ToWorkflowRequest());
    }

    [Fact]
    public void ResultPathsOutsideTheResultsFolderAreRefused()
    {
        Assert.False(BrowserInteropPaths.IsAllowedResultPath(BrowserInteropPaths.ResultsRoot + "2" + Path.DirectorySeparatorChar + "x.json"));
        Assert.False(BrowserInteropPaths.IsAllowedResultPath(Path.Combine(BrowserInteropPaths.ResultsRoot, "..", "x.json")));
        Assert.Equal("ab", BrowserInteropPaths.MakeSafeName("a/../b"));
    }
}
