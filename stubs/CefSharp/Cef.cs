// Stand-in for the CefSharp browser engine: the static Cef entry point and CefSettings. Initialize
// only records the settings; Shutdown ends the chromium the browsers handed pages to, if any.
namespace CefSharp;

public class CefSettings
{
    public string? CachePath { get; set; }
    public string? RootCachePath { get; set; }
    public string? UserAgent { get; set; }
    public string? LogFile { get; set; }
    public LogSeverity LogSeverity { get; set; } = LogSeverity.Default;
}

public static class Cef
{
    public static string ChromiumVersion => Internals.ChromiumProcess.ExecutablePath is null
        ? "stand-in (no Chromium; pages are fetched and shown as text, no JavaScript)"
        : "stand-in over " + Internals.ChromiumProcess.ExecutablePath + " (DevTools protocol)";

    public static bool IsInitialized { get; private set; }

    internal static CefSettings Settings { get; private set; } = new();

    public static bool Initialize(CefSettings settings)
    {
        if (IsInitialized)
        {
            return false;
        }

        Settings = settings ?? new CefSettings();
        IsInitialized = true;
        return true;
    }

    public static void Shutdown()
    {
        IsInitialized = false;
        Internals.ChromiumProcess.Stop();
    }
}
