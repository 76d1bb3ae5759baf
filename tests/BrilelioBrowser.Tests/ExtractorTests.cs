using Brilelio.Browser.Core.Distance;
using Brilelio.Browser.Core.Extraction;
using Brilelio.Browser.Core.Gst;

namespace BrilelioBrowser.Tests;

public class ExtractorTests
{
    [Fact]
    public void GstExtractorReadsTheTaxpayerFromASearchResultPage()
    {
        var collection = GstInformationExtractor.Extract(TestPages.Text("gst-search-result.txt", "https://services.gst.gov.in/services/searchtp"));

        var taxpayer = Assert.Single(collection.Taxpayers);
        Assert.Equal("27AAPFU0939F1ZV", taxpayer.Gstin);
        Assert.True(taxpayer.ChecksumValid);
        Assert.Equal("AAPFU0939F", taxpayer.Pan);
        Assert.Equal("UNIVERSAL TRADERS", taxpayer.LegalName);
        Assert.Equal("Active", taxpayer.Status);
        // Label on one line, value on the next.
        Assert.Equal("12, MG Road, Camp, Pune, Maharashtra, 411001", taxpayer.PrincipalPlaceOfBusiness);
        Assert.Equal(0.85, taxpayer.Confidence);
    }

    [Fact]
    public void GstTableRowsWinOverTextLinesAndAGstinIsFoundInTables()
    {
        var page = new PageExtraction
        {
            Url = "https://services.gst.gov.in/",
            Text = "Legal Name: FROM TEXT",
            Tables = [new PageTable { Rows = [["GSTIN/UIN", "27aapfu0939f1zv"], ["Legal Name", "FROM TABLE"]] }]
        };

        var taxpayer = Assert.Single(GstInformationExtractor.Extract(page).Taxpayers);

        Assert.Equal("27AAPFU0939F1ZV", taxpayer.Gstin);
        Assert.Equal("FROM TABLE", taxpayer.LegalName);
    }

    [Theory]
    [InlineData("27AAPFU0939F1ZV", true)]
    [InlineData("27AAPFU0939F1ZW", false)]
    [InlineData("27AAPFU0939F1Z", false)]
    public void GstinChecksumRule(string gstin, bool valid) => Assert.Equal(valid, GstInformationExtractor.IsChecksumValid(gstin));

    [Fact]
    public void PinDistanceExtractorReadsTheDistanceForTheRequestedPins()
    {
        var collection = PinDistanceExtractor.Extract(TestPages.Text("pin-distance-result.txt", "https://ewaybillgst.gov.in/Others/P2PDistance.aspx"), " 411001 ", "400001");

        Assert.NotNull(collection);
        Assert.Equal(148, collection!.Distance.DistanceKm);
        Assert.Equal("411001", collection.Distance.SourcePincode);
        Assert.Equal(0.99, collection.Distance.Confidence);
    }

    [Theory]
    [InlineData("411001", "400002", "Approximate Distance Between Pincodes 411001 and 400001 is 148 Kms")]
    [InlineData("411001", "400001", "Approximate Distance Between Pincodes 411001 and 400001 is 4001 Kms")]
    [InlineData("011001", "400001", "Approximate Distance Between Pincodes 011001 and 400001 is 148 Kms")]
    public void PinDistanceExtractorRefusesOtherPinsImplausibleDistancesAndInvalidPins(string source, string destination, string text)
        => Assert.Null(PinDistanceExtractor.Extract(new PageExtraction { Url = "https://ewaybillgst.gov.in/", Text = text }, source, destination));
}
