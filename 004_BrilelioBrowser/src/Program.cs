using System.Diagnostics;
using System.Text.Json;
using System.Windows.Forms;
using CefSharp;
using Brilelio.Browser.Core.Control;
using Brilelio.Browser.Core.Data;

namespace Brilelio.Browser;

internal static class Program
{
    /// <summary>
    /// Starts the browser for one profile (<c>%LocalAppData%/BrilelioBrowser/Profiles/&lt;profile&gt;</c>,
    /// or a temporary folder deleted at exit with --private). With --new-tab, when a window of the
    /// same profile is already open, the arguments are handed to it as a command file in
    /// Interop/Commands and this process ends. --smoke-test opens the window, loads the first page
    /// and exits.
    /// </summary>
    [STAThread]
    private static int Main(string[] args)
    {
        var options = StartupOptions.Parse(args);
        var appRoot = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "BrilelioBrowser");
        var profileRoot = options.PrivateMode
            ? Path.Combine(Path.GetTempPath(), "BrilelioBrowser-private-" + Guid.NewGuid().ToString("N"))
            : Path.Combine(appRoot, "Profiles", options.ProfileName);
        var instanceFile = Path.Combine(appRoot, "Interop", "instance-" + options.ProfileName + ".pid");

        if (options.OpenInNewTab && !options.PrivateMode && !options.SmokeTest && IsRunning(instanceFile))
        {
            Directory.CreateDirectory(BrowserInteropPaths.CommandsRoot);
            var command = Path.Combine(BrowserInteropPaths.CommandsRoot, $"{DateTime.UtcNow:yyyyMMddHHmmssfff}-{Guid.NewGuid():N}.json");
            File.WriteAllText(command + ".tmp", JsonSerializer.Serialize(args));
            File.Move(command + ".tmp", command);
            return 0;
        }

        Application.EnableVisualStyles();
        Application.SetCompatibleTextRenderingDefault(false);
        var dataStore = new BrowserDataStore(profileRoot);
        var policy = BrowserPolicy.Load(Path.Combine(profileRoot, "policy.json"));
        Cef.Initialize(new CefSettings { CachePath = options.PrivateMode ? null : Path.Combine(profileRoot, "Cache"), LogFile = Path.Combine(dataStore.LogsRoot, "engine.log") });
        if (!options.PrivateMode && !options.SmokeTest)
        {
            Directory.CreateDirectory(Path.GetDirectoryName(instanceFile)!);
            File.WriteAllText(instanceFile, Process.GetCurrentProcess().Id.ToString());
        }

        try
        {
            using var form = new MainForm(options, dataStore, () => policy);
            Application.Run(form);
            if (options.SmokeTest)
            {
                Console.WriteLine($"smoke-test: profile {options.ProfileName}, engine {Cef.ChromiumVersion}, data {dataStore.DataRoot}, {form.SmokeTestStatus}");
            }

            return 0;
        }
        finally
        {
            Cef.Shutdown();
            dataStore.DisposeAsync().AsTask().GetAwaiter().GetResult();
            if (!options.PrivateMode && !options.SmokeTest && File.Exists(instanceFile) && File.ReadAllText(instanceFile) == Process.GetCurrentProcess().Id.ToString())
            {
                File.Delete(instanceFile);
            }

            if (options.PrivateMode)
            {
                try { Directory.Delete(profileRoot, recursive: true); } catch (IOException) { }
            }
        }
    }

    private static bool IsRunning(string instanceFile)
    {
        try
        {
            using var process = Process.GetProcessById(int.Parse(File.ReadAllText(instanceFile).Trim()));
            return !process.HasExited && process.Id != Process.GetCurrentProcess().Id;
        }
        catch (Exception exception) when (exception is IOException or FormatException or ArgumentException or InvalidOperationException or UnauthorizedAccessException)
        {
            return false;
        }
    }
}
