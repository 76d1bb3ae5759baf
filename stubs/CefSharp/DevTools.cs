// Stand-in for the CefSharp browser engine: the hand-over to Debian's chromium. One chromium
// process (headless unless CEFSHARP_STANDIN_HEADLESS=0) serves every ChromiumWebBrowser of the
// process; each browser drives its own page target over the DevTools protocol (JSON messages on a
// WebSocket). CEFSHARP_STANDIN_CHROMIUM names another chromium, or "none" for the plain loader.
using System.Collections.Concurrent;
using System.Diagnostics;
using System.Net.WebSockets;
using System.Text.Json;
using System.Text.RegularExpressions;

namespace CefSharp.Internals;

internal static class ChromiumProcess
{
    static readonly object Gate = new();
    static Process? _process;
    static string? _userDataDir;
    static int _port;
    static int _users;

    public static string? ExecutablePath
    {
        get
        {
            var path = Environment.GetEnvironmentVariable("CEFSHARP_STANDIN_CHROMIUM");
            if (string.Equals(path, "none", StringComparison.OrdinalIgnoreCase)) return null;
            path = string.IsNullOrWhiteSpace(path) ? "/usr/bin/chromium" : path;
            return File.Exists(path) ? path : null;
        }
    }

    /// <summary>Starts chromium once and returns its DevTools port; each caller calls Release when done.</summary>
    public static int Start()
    {
        lock (Gate)
        {
            if (_process is { HasExited: false })
            {
                _users++;
                return _port;
            }

            _userDataDir = Path.Combine(Path.GetTempPath(), "cefsharp-standin-" + Guid.NewGuid().ToString("N"));
            var headless = Environment.GetEnvironmentVariable("CEFSHARP_STANDIN_HEADLESS") != "0";
            var arguments = (headless ? "--headless=new " : string.Empty)
                + (Environment.UserName == "root" ? "--no-sandbox " : string.Empty)
                + $"--remote-debugging-port=0 --user-data-dir=\"{_userDataDir}\" --no-first-run --no-default-browser-check about:blank";
            var process = Process.Start(new ProcessStartInfo(ExecutablePath ?? throw new InvalidOperationException("chromium was not found."), arguments)
            {
                UseShellExecute = false,
                RedirectStandardError = true,
                RedirectStandardOutput = true
            })!;
            var listening = new TaskCompletionSource<int>(TaskCreationOptions.RunContinuationsAsynchronously);
            // stderr is read to its end so chromium never blocks on a full pipe.
            new Thread(() =>
            {
                string? line;
                while ((line = process.StandardError.ReadLine()) != null)
                {
                    var match = Regex.Match(line, @"DevTools listening on ws://[^:]+:(\d+)/");
                    if (match.Success) listening.TrySetResult(int.Parse(match.Groups[1].Value));
                }

                listening.TrySetException(new InvalidOperationException("chromium ended before it listened."));
            }) { IsBackground = true }.Start();
            process.OutputDataReceived += (_, _) => { };
            process.BeginOutputReadLine();
            if (!listening.Task.Wait(TimeSpan.FromSeconds(30)))
            {
                process.Kill();
                throw new TimeoutException("chromium did not open its DevTools port.");
            }

            _process = process;
            _port = listening.Task.Result;
            _users = 1;
            AppDomain.CurrentDomain.ProcessExit += (_, _) => Stop();
            return _port;
        }
    }

    /// <summary>chromium ends when its last browser is gone.</summary>
    public static void Release()
    {
        lock (Gate)
        {
            if (_users > 0 && --_users == 0) Stop();
        }
    }

    public static void Stop()
    {
        lock (Gate)
        {
            try
            {
                if (_process is { HasExited: false }) _process.Kill();
                _process?.WaitForExit(5000);
                if (_userDataDir is not null && Directory.Exists(_userDataDir)) Directory.Delete(_userDataDir, recursive: true);
            }
            catch (Exception exception) when (exception is InvalidOperationException or IOException or UnauthorizedAccessException)
            {
            }

            _process = null;
            _users = 0;
        }
    }
}

/// <summary>One page target: commands with their answers, and events handed to onEvent on the receiving thread.</summary>
internal sealed class DevToolsPage : IDisposable
{
    readonly ClientWebSocket _socket = new();
    readonly SemaphoreSlim _sendGate = new(1, 1);
    readonly ConcurrentDictionary<int, TaskCompletionSource<JsonElement>> _pending = new();
    readonly Action<string, JsonElement> _onEvent;
    readonly int _port;
    string _targetId = string.Empty;
    int _nextId;

    DevToolsPage(int port, Action<string, JsonElement> onEvent)
    {
        _port = port;
        _onEvent = onEvent;
    }

    public static async Task<DevToolsPage> OpenAsync(int port, Action<string, JsonElement> onEvent)
    {
        var page = new DevToolsPage(port, onEvent);
        using var http = new HttpClient();
        using var response = await http.PutAsync($"http://127.0.0.1:{port}/json/new?about:blank", null).ConfigureAwait(false);
        using var target = JsonDocument.Parse(await response.Content.ReadAsStringAsync().ConfigureAwait(false));
        page._targetId = target.RootElement.GetProperty("id").GetString()!;
        await page._socket.ConnectAsync(new Uri(target.RootElement.GetProperty("webSocketDebuggerUrl").GetString()!), CancellationToken.None).ConfigureAwait(false);
        _ = Task.Run(page.ReceiveLoopAsync);
        return page;
    }

    public async Task<JsonElement> SendAsync(string method, object? parameters = null)
    {
        var id = Interlocked.Increment(ref _nextId);
        var answer = new TaskCompletionSource<JsonElement>(TaskCreationOptions.RunContinuationsAsynchronously);
        _pending[id] = answer;
        var bytes = JsonSerializer.SerializeToUtf8Bytes(new Dictionary<string, object> { ["id"] = id, ["method"] = method, ["params"] = parameters ?? new Dictionary<string, object>() });
        await _sendGate.WaitAsync().ConfigureAwait(false);
        try
        {
            await _socket.SendAsync(new ArraySegment<byte>(bytes), WebSocketMessageType.Text, true, CancellationToken.None).ConfigureAwait(false);
        }
        catch (Exception exception) when (exception is WebSocketException or ObjectDisposedException or InvalidOperationException)
        {
            _pending.TryRemove(id, out _);
            throw new InvalidOperationException("The DevTools connection is closed.", exception);
        }
        finally
        {
            _sendGate.Release();
        }

        return await answer.Task.ConfigureAwait(false);
    }

    async Task ReceiveLoopAsync()
    {
        var buffer = new byte[64 * 1024];
        try
        {
            while (_socket.State == WebSocketState.Open)
            {
                using var message = new MemoryStream();
                WebSocketReceiveResult received;
                do
                {
                    received = await _socket.ReceiveAsync(new ArraySegment<byte>(buffer), CancellationToken.None).ConfigureAwait(false);
                    message.Write(buffer, 0, received.Count);
                }
                while (!received.EndOfMessage && received.MessageType != WebSocketMessageType.Close);

                if (received.MessageType == WebSocketMessageType.Close) break;
                using var document = JsonDocument.Parse(message.ToArray());
                var root = document.RootElement;
                if (root.TryGetProperty("id", out var id))
                {
                    if (_pending.TryRemove(id.GetInt32(), out var answer))
                    {
                        if (root.TryGetProperty("error", out var error)) answer.TrySetException(new InvalidOperationException(error.GetProperty("message").GetString()));
                        else answer.TrySetResult(root.GetProperty("result").Clone());
                    }
                }
                else if (root.TryGetProperty("method", out var method))
                {
                    _onEvent(method.GetString()!, root.TryGetProperty("params", out var parameters) ? parameters.Clone() : default);
                }
            }
        }
        catch (Exception exception) when (exception is WebSocketException or ObjectDisposedException or JsonException or IOException)
        {
        }

        foreach (var pending in _pending.Values) pending.TrySetException(new InvalidOperationException("The DevTools connection is closed."));
    }

    public void Dispose()
    {
        try
        {
            using var http = new HttpClient { Timeout = TimeSpan.FromSeconds(5) };
            http.GetAsync($"http://127.0.0.1:{_port}/json/close/{_targetId}").Wait(5000);
        }
        catch (AggregateException)
        {
        }

        _socket.Dispose();
    }

    /// <summary>A returned JavaScript value as CefSharp gives it: string, bool, int or double, list, dictionary, or null.</summary>
    public static object? ToObject(JsonElement value) => value.ValueKind switch
    {
        JsonValueKind.String => value.GetString(),
        JsonValueKind.True => true,
        JsonValueKind.False => false,
        JsonValueKind.Number => value.TryGetInt32(out var number) ? number : value.GetDouble(),
        JsonValueKind.Array => value.EnumerateArray().Select(ToObject).ToList(),
        JsonValueKind.Object => value.EnumerateObject().ToDictionary(property => property.Name, property => ToObject(property.Value)),
        _ => null
    };
}
