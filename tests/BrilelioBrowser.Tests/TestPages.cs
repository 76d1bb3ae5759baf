using Brilelio.Browser.Core.Extraction;

// Mono 6.8's JIT can crash when test classes load in parallel: one test at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BrilelioBrowser.Tests;

internal static class TestPages
{
    public static string PathOf(string name) => Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Pages", name);

    public static PageExtraction Text(string name, string url) => new()
    {
        Url = url,
        Host = new Uri(url).Host,
        Title = "test page",
        Text = File.ReadAllText(PathOf(name))
    };

    public static string NewFolder()
    {
        var path = Path.Combine(Path.GetTempPath(), "brilelio-tests-" + Guid.NewGuid().ToString("N"));
        Directory.CreateDirectory(path);
        return path;
    }
}
