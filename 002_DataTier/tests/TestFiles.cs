using System.IO;
using Xunit;

// SpecificStateFile keeps the farms with states and the maximum time steps in static fields, so
// the tests run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace DataTier.Tests
{
    internal static class TestFiles
    {
        /// <summary>Writes the text to a new temporary file and returns its path.</summary>
        public static string Write(string text)
        {
            string path = Path.GetTempFileName();
            File.WriteAllText(path, text);
            return path;
        }

        public static FarmFile LoadFarms(string text)
        {
            FarmFile farms = new FarmFile(Write(text));
            farms.LoadFile();
            return farms;
        }
    }
}
