/*
 * Checks the Statistics helpers against per-iteration counts of infected premises. IterationValues
 * writes one record line per premise to a temporary file, loads it through InfectedFile and
 * returns its IterationValues as pairs of iteration and count. The tests then check those pairs,
 * the summary figures, the median of an even count and the ordering by closeness to a target.
 */
using System.Collections.Generic;
using System.Linq;
using System.Text;
using ISPInputs;
using Xunit;

namespace DataTier.Tests
{
    public class StatisticsTests
    {
        /// <summary>Iterations 1 to 5 with 3, 6, 1, 4 and 2 infected premises.</summary>
        private static List<Pair<int, int>> IterationValues()
        {
            StringBuilder text = new StringBuilder();
            int[] counts = { 3, 6, 1, 4, 2 };
            for (int iteration = 1; iteration <= counts.Length; iteration++)
                for (int farm = 0; farm < counts[iteration - 1]; farm++)
                    text.Append(iteration).Append(" 1 ").Append(farm).Append('\n');
            InfectedFile infected = new InfectedFile(TestFiles.Write(text.ToString()));
            infected.LoadFile();
            return infected.IterationValues;
        }

        [Fact]
        public void InfectedFileCountsTheRecordsOfEachIteration()
        {
            List<Pair<int, int>> values = IterationValues();
            Assert.Equal(new[] { 1, 2, 3, 4, 5 }, values.Select(v => v.First));
            Assert.Equal(new[] { 3, 6, 1, 4, 2 }, values.Select(v => v.Second));
        }

        [Fact]
        public void FiguresOfTheIterations()
        {
            List<Pair<int, int>> values = IterationValues();
            Assert.Equal(3.2, Statistics.Mean(values), 9);
            // The squared deviations from 3.2 sum to 14.8. Divided by n − 1 = 4 that is 3.7, whose
            // square root is 1.923538.
            Assert.Equal(1.923538, Statistics.StandardDeviation(values), 6);
            Assert.Equal(3, Statistics.Median(values));
            Assert.Equal(1, Statistics.Min(values));
            Assert.Equal(6, Statistics.Max(values));
        }

        [Fact]
        public void MedianOfAnEvenCountAveragesTheMiddleTwo()
        {
            List<Pair<int, int>> values = new List<Pair<int, int>>
            {
                new Pair<int, int>(1, 6), new Pair<int, int>(2, 10), new Pair<int, int>(3, 3), new Pair<int, int>(4, 1)
            };
            Assert.Equal(4.5, Statistics.Median(values));
        }

        [Fact]
        public void SortByValuePutsTheClosestFirstAndTiesByIteration()
        {
            List<Pair<int, int>> values = IterationValues();
            Statistics.SortByValue(values, 3);
            // The distances from 3 are 0, 3, 2, 1 and 1 for iterations 1 to 5, so iterations 4 and
            // 5 tie and 4 comes first.
            Assert.Equal(new[] { 1, 4, 5, 3, 2 }, values.Select(v => v.First));
        }
    }
}
