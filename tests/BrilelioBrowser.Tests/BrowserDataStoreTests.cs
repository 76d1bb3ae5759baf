using System.Text.Json;
using Brilelio.Browser.Core.Data;
using Brilelio.Browser.Core.Extraction;
using Brilelio.Browser.Core.Gst;

namespace BrilelioBrowser.Tests;

public class BrowserDataStoreTests
{
    [Fact]
    public async Task HistoryIsReadBackNewestFirstSkippingDamagedLinesAndRefusedAfterDispose()
    {
        var store = new BrowserDataStore(TestPages.NewFolder());
        Assert.True(store.RecordHistory(new HistoryRecord(DateTimeOffset.UtcNow, "https://a.example/", "A", 200, true, "")));
        Assert.True(store.RecordHistory(new HistoryRecord(DateTimeOffset.UtcNow, "https://b.example/", "B", 404, false, "")));
        await store.DisposeAsync();
        File.AppendAllText(Path.Combine(store.DataRoot, "history.jsonl"), "{damaged" + Environment.NewLine);

        var history = await store.ReadRecentHistoryAsync(5);

        Assert.Equal(["https://b.example/", "https://a.example/"], history.Select(record => record.Url));
        Assert.False(store.RecordHistory(history[0]));
    }

    [Fact]
    public async Task ExtractionAndGstCollectionAreSavedUnderTheirNames()
    {
        await using var store = new BrowserDataStore(TestPages.NewFolder());
        var page = TestPages.Text("gst-search-result.txt", "https://services.gst.gov.in/services/searchtp");

        var extraction = await store.SaveExtractionAsync(page);
        var collection = await store.SaveGstCollectionAsync(GstInformationExtractor.Extract(page));

        Assert.EndsWith("_services.gst.gov.in.json", extraction);
        Assert.Equal(page.Text, JsonDocument.Parse(File.ReadAllText(extraction)).RootElement.GetProperty("text").GetString());
        Assert.EndsWith("_27AAPFU0939F1ZV.json", collection);
    }

    [Fact]
    public async Task CompliancePayloadIsCopiedOnlyWhenItIsJsonOfAKnownType()
    {
        var folder = TestPages.NewFolder();
        await using var store = new BrowserDataStore(Path.Combine(folder, "profile"));
        var good = Path.Combine(folder, "ewb bulk.json");
        var bad = Path.Combine(folder, "broken.json");
        File.WriteAllText(good, "{\"version\":\"1.0.0621\",\"billLists\":[]}");
        File.WriteAllText(bad, "{\"billLists\":[");

        var copy = await store.SaveCompliancePayloadAsync(good, "e-way", "R/1");

        Assert.Equal(Path.Combine(store.CompliancePayloadsRoot, "EWayBill"), Path.GetDirectoryName(copy));
        Assert.EndsWith("_R_1_ewb bulk.json", copy);
        Assert.Equal(File.ReadAllText(good), File.ReadAllText(copy));
        await Assert.ThrowsAnyAsync<JsonException>(() => store.SaveCompliancePayloadAsync(bad, "E-INVOICE", "R2"));
        await Assert.ThrowsAsync<ArgumentException>(() => store.SaveCompliancePayloadAsync(good, "GSTR1", "R3"));
    }
}
