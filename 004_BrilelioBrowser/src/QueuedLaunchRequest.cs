/*
 * Immutable record that pairs a path string with StartupOptions; equality compares both
 * components.
 */
using System.IO;

namespace Brilelio.Browser;

internal sealed record QueuedLaunchRequest(string Path, StartupOptions Options);
