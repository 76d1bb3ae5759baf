/*
 * Persists a browser profile's data under one root folder. Small event records (history, network,
 * downloads, console) are serialized on the caller's thread and appended as JSON lines by a single
 * background loop. Larger captures are written as indented JSON files whose names begin with a
 * millisecond timestamp. Construction creates every folder and starts the loop, and DisposeAsync
 * completes the queue, waits for the loop to drain it, then cancels and disposes the token.
 * Compliance payloads are copied from an existing file only after a size check and a successful
 * JSON parse, and history can be read back newest first.
 */
using System.Text.Json;
using System.Threading.Channels;

namespace Brilelio.Browser.Core.Data;

public sealed class BrowserDataStore : IAsyncDisposable
{
    private static readonly JsonSerializerOptions JsonOptions = new(JsonSerializerDefaults.Web)
    {
        WriteIndented = false
    };

    /// <summary>
    /// Unbounded with one reader, so TryWrite succeeds until the writer is completed, and the
    /// single loop keeps appends to each file in enqueue order.
    /// </summary>
    private readonly Channel<QueuedRecord> _queue = Channel.CreateUnbounded<QueuedRecord>(
        new UnboundedChannelOptions { SingleReader = true, SingleWriter = false });
    /// <summary>
    /// DisposeAsync cancels this only after the writer task has finished, so on that path it never
    /// cuts a drain short.
    /// </summary>
    private readonly CancellationTokenSource _shutdown = new();
    private readonly Task _writerTask;

    public BrowserDataStore(string profileRoot)
    {
        ArgumentException.ThrowIfNullOrWhiteSpace(profileRoot);
        ProfileRoot = Path.GetFullPath(profileRoot);
        DataRoot = Path.Combine(ProfileRoot, "Data");
        ExtractionsRoot = Path.Combine(DataRoot, "Extractions");
        GstCollectionsRoot = Path.Combine(DataRoot, "GstCollections");
        PinDistanceCollectionsRoot = Path.Combine(DataRoot, "PinDistanceCollections");
        CompliancePayloadsRoot = Path.Combine(DataRoot, "CompliancePayloads");
        DownloadsRoot = Path.Combine(ProfileRoot, "Downloads");
        LogsRoot = Path.Combine(ProfileRoot, "Logs");
        Directory.CreateDirectory(DataRoot);
        Directory.CreateDirectory(ExtractionsRoot);
        Directory.CreateDirectory(GstCollectionsRoot);
        Directory.CreateDirectory(PinDistanceCollectionsRoot);
        Directory.CreateDirectory(CompliancePayloadsRoot);
        Directory.CreateDirectory(DownloadsRoot);
        Directory.CreateDirectory(LogsRoot);
        // The loop runs until DisposeAsync completes the queue.
        _writerTask = Task.Run(WriteLoopAsync);
    }

    public string ProfileRoot { get; }
    public string DataRoot { get; }
    public string ExtractionsRoot { get; }
    public string GstCollectionsRoot { get; }
    public string PinDistanceCollectionsRoot { get; }
    public string CompliancePayloadsRoot { get; }
    public string DownloadsRoot { get; }
    public string LogsRoot { get; }

    /// <summary>
    /// Returns false once disposal has completed the writer, and the record is then dropped.
    /// </summary>
    public bool RecordHistory(HistoryRecord record) => Enqueue("history.jsonl", record);

    public bool RecordNetwork(NetworkRecord record) => Enqueue("network.jsonl", record);

    public bool RecordDownload(DownloadRecord record) => Enqueue("downloads.jsonl", record);

    public bool RecordConsole(ConsoleRecord record) => Enqueue("console.jsonl", record);

    public async Task<string> SaveExtractionAsync(
        Extraction.PageExtraction extraction,
        CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(extraction);
        // An empty host becomes "page".
        var host = MakeFileName(extraction.Host.Length == 0 ? "page" : extraction.Host);
        // Two captures from the same host in the same millisecond get the same name, and
        // WriteAllTextAsync overwrites the earlier file.
        var name = $"{extraction.CapturedAt:yyyyMMdd-HHmmss-fff}_{host}.json";
        var path = Path.Combine(ExtractionsRoot, name);
        // Copies the shared options to turn on indentation for standalone files only, while JSONL
        // lines stay compact.
        var json = JsonSerializer.Serialize(extraction, new JsonSerializerOptions(JsonOptions) { WriteIndented = true });
        await File.WriteAllTextAsync(path, json, cancellationToken).ConfigureAwait(false);
        return path;
    }

    public async Task<string> SaveGstCollectionAsync(Gst.GstInformationCollection collection, CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(collection);
        // Uses the first taxpayer's GSTIN, or "unknown" when the list is empty or that value is
        // null.
        var gstin = collection.Taxpayers.FirstOrDefault()?.Gstin ?? "unknown";
        var name = $"{collection.CapturedAt:yyyyMMdd-HHmmss-fff}_{MakeFileName(gstin)}.json";
        var path = Path.Combine(GstCollectionsRoot, name);
        var json = JsonSerializer.Serialize(collection, new JsonSerializerOptions(JsonOptions) { WriteIndented = true });
        await File.WriteAllTextAsync(path, json, cancellationToken).ConfigureAwait(false);
        return path;
    }

    public async Task<string> SavePinDistanceCollectionAsync(Distance.PinDistanceCollection collection, CancellationToken cancellationToken = default)
    {
        ArgumentNullException.ThrowIfNull(collection);
        // For example, source "110001" and destination "400001" give "110001-400001".
        var route = collection.Distance.SourcePincode + "-" + collection.Distance.DestinationPincode;
        var name = $"{collection.CapturedAt:yyyyMMdd-HHmmss-fff}_{MakeFileName(route)}.json";
        var path = Path.Combine(PinDistanceCollectionsRoot, name);
        var json = JsonSerializer.Serialize(collection, new JsonSerializerOptions(JsonOptions) { WriteIndented = true });
        await File.WriteAllTextAsync(path, json, cancellationToken).ConfigureAwait(false);
        return path;
    }

    public async Task<string> SaveCompliancePayloadAsync(
        string sourcePath,
        string entryType,
        string requestId,
        CancellationToken cancellationToken = default)
    {
        ArgumentException.ThrowIfNullOrWhiteSpace(sourcePath);
        ArgumentException.ThrowIfNullOrWhiteSpace(entryType);
        ArgumentException.ThrowIfNullOrWhiteSpace(requestId);
        // The match ignores case, and any other type throws before a folder or file is touched.
        var directoryName = entryType.Equals("E-INVOICE", StringComparison.OrdinalIgnoreCase)
            ? "EInvoice"
            : entryType.Equals("E-WAY", StringComparison.OrdinalIgnoreCase)
                ? "EWayBill"
                : throw new ArgumentException("Unsupported compliance payload type.", nameof(entryType));
        var directory = Path.Combine(CompliancePayloadsRoot, directoryName);
        Directory.CreateDirectory(directory);
        // Uses the source's base name, cleaned, trimmed and cut to 80 characters, or "payload" if
        // nothing remains, while the request id gets 64 characters with "request" as its fallback.
        var safeName = LimitFileName(MakeFileName(Path.GetFileNameWithoutExtension(sourcePath)), "payload", 80);
        var safeRequestId = LimitFileName(MakeFileName(requestId), "request", 64);
        var destinationPath = Path.Combine(
            directory,
            $"{DateTimeOffset.Now:yyyyMMdd-HHmmss-fff}_{safeRequestId}_{safeName}.json");
        using var source = new FileStream(
            sourcePath,
            FileMode.Open,
            FileAccess.Read,
            FileShare.Read,
            bufferSize: 81_920,
            FileOptions.Asynchronous | FileOptions.SequentialScan);
        // 10 * 1024 * 1024 = 10,485,760 bytes, and a larger file is rejected before any of it is
        // read.
        if (source.Length > 10 * 1024 * 1024)
        {
            throw new InvalidDataException("Compliance payload exceeds the 10 MB safety limit.");
        }
        using (_ = await JsonDocument.ParseAsync(source, cancellationToken: cancellationToken).ConfigureAwait(false))
        {
            // Parse before destination creation so malformed external files are rejected without writing an invalid JSON file.
        }
        // The parse consumed the stream, so it is rewound to copy the original bytes unchanged.
        source.Position = 0;
        // CreateNew throws if a file with the same timestamped name already exists, rather than
        // overwriting it.
        using var destination = new FileStream(
            destinationPath,
            FileMode.CreateNew,
            FileAccess.Write,
            FileShare.Read,
            bufferSize: 81_920,
            FileOptions.Asynchronous | FileOptions.SequentialScan);
        await source.CopyToAsync(destination, cancellationToken).ConfigureAwait(false);
        await destination.FlushAsync(cancellationToken).ConfigureAwait(false);
        return destinationPath;
    }

    public async Task<IReadOnlyList<HistoryRecord>> ReadRecentHistoryAsync(int maximum, CancellationToken cancellationToken = default)
    {
        var path = Path.Combine(DataRoot, "history.jsonl");
        if (!File.Exists(path)) return [];
        var lines = await File.ReadAllLinesAsync(path, cancellationToken).ConfigureAwait(false);
        // Clamps a negative maximum to zero, and the capacity never exceeds the line count.
        var records = new List<HistoryRecord>(Math.Min(Math.Max(0, maximum), lines.Length));
        // Walks from the last line, so records come back newest first, though the whole file is
        // still read into memory.
        foreach (var line in lines.Reverse().Take(Math.Max(0, maximum)))
        {
            try
            {
                // A damaged line is skipped but still counts toward maximum, so fewer records than
                // requested can come back.
                var record = JsonSerializer.Deserialize<HistoryRecord>(line, JsonOptions);
                if (record is not null) records.Add(record);
            }
            catch (JsonException)
            {
                // Ignore a damaged line.
            }
        }
        return records;
    }

    public async ValueTask DisposeAsync()
    {
        // Completing the writer lets ReadAllAsync end after draining what is queued, whereas
        // cancelling first would drop those records.
        _queue.Writer.TryComplete();
        try
        {
            await _writerTask.ConfigureAwait(false);
        }
        finally
        {
            // Runs even if the writer task faulted, so the token is released either way.
            _shutdown.Cancel();
            _shutdown.Dispose();
        }
    }

    private bool Enqueue<T>(string fileName, T record)
    {
        // Serializing here means a record that can't be serialized throws to the caller instead of
        // stopping the loop.
        var json = JsonSerializer.Serialize(record, JsonOptions);
        return _queue.Writer.TryWrite(new QueuedRecord(fileName, json));
    }

    private async Task WriteLoopAsync()
    {
        try
        {
            await foreach (var queued in _queue.Reader.ReadAllAsync(_shutdown.Token).ConfigureAwait(false))
            {
                var path = Path.Combine(DataRoot, queued.FileName);
                // Each append opens and closes the file.
                await File.AppendAllTextAsync(path, queued.Json + Environment.NewLine, _shutdown.Token).ConfigureAwait(false);
            }
        }
        catch (OperationCanceledException) when (_shutdown.IsCancellationRequested)
        {
            // Normal shutdown path.
        }
    }

    private static string MakeFileName(string value)
    {
        // Replaces each invalid character with '_' one for one, so the length is preserved, and
        // the set of invalid characters depends on the platform.
        var invalid = Path.GetInvalidFileNameChars();
        return string.Concat(value.Select(character => invalid.Contains(character) ? '_' : character));
    }

    private static string LimitFileName(string value, string fallback, int maximumLength)
    {
        // For example, "  ..report.  " trims to "..report." and then to "report", while "..."
        // trims to empty and falls back.
        var safe = string.IsNullOrWhiteSpace(value) ? fallback : value.Trim().Trim('.');
        if (safe.Length == 0) safe = fallback;
        // Longer values keep only their first maximumLength characters.
        return safe.Length <= maximumLength ? safe : safe[..maximumLength];
    }

    /// <summary>
    /// Pairs a file name relative to DataRoot with an already serialized JSON line.
    /// </summary>
    private sealed record QueuedRecord(string FileName, string Json);
}
