/*
 * Holds the path of a saved file together with its upload result.
 */
using System.IO;
using System.Net.Http;
using System.Text.Json;
using System.Text.Json.Serialization;
using System.Windows.Forms;
using Brilelio.Browser.Core.Extraction;

namespace Brilelio.Browser.Controls;

/// <summary>
/// As a record, two instances are equal when both members compare equal.
/// </summary>
internal sealed record ExtractionSavedEventArgs(string Path, UploadResult UploadResult);
