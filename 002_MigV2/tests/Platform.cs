namespace MigV2.Tests
{
    /// <summary>Why some tests are skipped here; the README says more.</summary>
    internal static class Platform
    {
        /// <summary>
        /// Mono's marshaller passes nothing in for a by-ref string or interface parameter marked
        /// [In, Out] (it treats [Out] as out-only), and the interop marks every such parameter so.
        /// </summary>
        internal const string MonoDropsInValues = "Mono passes no value in for an [In, Out] by-ref string or interface";
    }
}
