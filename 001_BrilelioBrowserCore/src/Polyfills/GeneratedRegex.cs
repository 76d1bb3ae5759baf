#if !NET7_0_OR_GREATER
using System.Collections.Concurrent;
using System.Reflection;
using System.Text.RegularExpressions;

// .NET Framework has no regex source generator: the attribute is declared here, and each
// [GeneratedRegex] partial method is implemented by building its Regex once from the attribute.
namespace System.Text.RegularExpressions
{
    [AttributeUsage(AttributeTargets.Method, AllowMultiple = false, Inherited = false)]
    internal sealed class GeneratedRegexAttribute(string pattern, RegexOptions options = RegexOptions.None) : Attribute
    {
        public string Pattern { get; } = pattern;
        public RegexOptions Options { get; } = options;
    }
}

namespace Brilelio.Browser.Core
{
    internal static class GeneratedRegexCache
    {
        static readonly ConcurrentDictionary<(Type, string), Regex> Cache = new();

        public static Regex Get(Type type, string methodName) => Cache.GetOrAdd((type, methodName), key =>
        {
            var attribute = key.Item1.GetMethod(key.Item2, BindingFlags.NonPublic | BindingFlags.Static)!
                .GetCustomAttribute<GeneratedRegexAttribute>()!;
            return new Regex(attribute.Pattern, attribute.Options | RegexOptions.Compiled);
        });
    }

    namespace Gst
    {
        public static partial class GstInformationExtractor
        {
            private static partial Regex GstinPattern() => GeneratedRegexCache.Get(typeof(GstInformationExtractor), nameof(GstinPattern));
            private static partial Regex GstinWholePattern() => GeneratedRegexCache.Get(typeof(GstInformationExtractor), nameof(GstinWholePattern));
            private static partial Regex NonAlphaNumericPattern() => GeneratedRegexCache.Get(typeof(GstInformationExtractor), nameof(NonAlphaNumericPattern));
            private static partial Regex WhitespacePattern() => GeneratedRegexCache.Get(typeof(GstInformationExtractor), nameof(WhitespacePattern));
        }
    }

    namespace Distance
    {
        public static partial class PinDistanceExtractor
        {
            private static partial Regex PincodePattern() => GeneratedRegexCache.Get(typeof(PinDistanceExtractor), nameof(PincodePattern));
            private static partial Regex DistanceResultPattern() => GeneratedRegexCache.Get(typeof(PinDistanceExtractor), nameof(DistanceResultPattern));
        }
    }
}
#endif
