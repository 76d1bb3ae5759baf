/*
 * Builds the local app-data paths for interop command and result files, makes request ids into
 * file names, and checks that a path resolves inside the results folder.
 */
using System;
using System.IO;
using System.Linq;

namespace Brilelio.Browser;

internal static class BrowserInteropPaths
{
    private static readonly string RootPath = Path.Combine(
        Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData),
        "BrilelioBrowser",
        "Interop");

    public static string CommandsRoot => Path.Combine(RootPath, "Commands");

    public static string ResultsRoot => Path.Combine(RootPath, "Results");

    public static string CreateResultPath(string requestId)
    {
        Directory.CreateDirectory(ResultsRoot);
        return Path.Combine(ResultsRoot, $"{MakeSafeName(requestId)}.json");
    }

    /// <summary>
    /// Both sides are made absolute first, so ".." segments are resolved, and the trailing
    /// separator keeps a sibling such as "ResultsOld" from matching.
    /// </summary>
    public static bool IsAllowedResultPath(string path) => Path.GetFullPath(path).StartsWith(
        Path.GetFullPath(ResultsRoot) + Path.DirectorySeparatorChar,
        StringComparison.OrdinalIgnoreCase);

    public static string MakeSafeName(string value)
    {
        var safe = new string(value.Where(character => char.IsLetterOrDigit(character) || character is '-' or '_').ToArray());
        // If nothing survives filtering, as with "../", a fresh GUID is used instead.
        return string.IsNullOrWhiteSpace(safe)
            ? Guid.NewGuid().ToString("N")
            : safe;
    }
}
