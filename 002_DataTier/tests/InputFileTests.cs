/*
 * Checks MovementFile loading the lines of one iteration, ZoneFile building its shape, and
 * ControlFile's accepted and refused formats. Each test reads text written by TestFiles.Write.
 */
using System;
using System.Drawing;
using System.Linq;
using MapSuite;
using Xunit;

namespace DataTier.Tests
{
    public class InputFileTests
    {
        [Fact]
        public void MovementFileLoadsOneIterationAndRefusesAShortLine()
        {
            // The test reads the columns as iteration, time step, source id, source x, source y,
            // destination id, destination x and destination y. Only the two lines of iteration 2
            // are expected, with keys 2 and 3.
            MovementFile movements = new MovementFile(TestFiles.Write(
                "1 1 10 310000 610000 11 312000 612500\n" +
                "2 1 11 312000 612500 12 325000 630000\n" +
                "2 4 12 325000 630000 10 310000 610000\n" +
                "3 1 10 1 2\n"), 2);

            Assert.Equal(new[] { 2, 3 }, movements.GetAllMovements(2).Select(m => m.Key).OrderBy(k => k));
            Movement last = movements.GetMovement(3);
            Assert.Equal(12, last.SourceID);
            Assert.Equal(325000, last.Source.X);
            Assert.Equal(10, last.DestinationID);
            Assert.Equal(610000, last.Destination.Y);
            // The value 4 is the largest time step among the loaded lines.
            Assert.Equal(4, movements.MaximumTimePeriod());

            // Iteration 3's only line has 5 columns, so the test expects an error message naming
            // "8 columns".
            Exception refused = Assert.Throws<Exception>(() => movements.GetAllMovements(3));
            Assert.Contains("8 columns", refused.Message);
        }

        [Fact]
        public void ZoneFileKeepsTheShapeOfItsLastLine()
        {
            // The first line is a point and the second a ring. The test expects an area shape, so
            // the last line's shape is the one kept.
            ZoneFile zone = new ZoneFile(TestFiles.Write("330000,630000\n0,0,4,0,4,4,0,4\n"), "Control", Color.Yellow);
            zone.LoadFile();
            Assert.IsType<AreaMapShape>(zone.GetSABaseMapShape);
        }

        [Fact]
        public void ControlFileReadsSectionsOfKeyValuePairs()
        {
            // A comment, a blank line and a padded key=value pair are expected to load without
            // throwing.
            new ControlFile(TestFiles.Write("; a comment\n\n[Zones]\nradius=3\n  name=Control  \n[Output]\nfolder=out\n")).LoadFile();
        }

        /// <summary>
        /// The four bad inputs are an unclosed section name, a pair before any section, a pair with
        /// two equals signs, and a repeated section.
        /// </summary>
        [Theory]
        [InlineData("[Zones\n")]
        [InlineData("radius=3\n")]
        [InlineData("[Zones]\nname=a=b\n")]
        [InlineData("[Zones]\n[Zones]\n")]
        public void ControlFileRefusesBadFormats(string text)
        {
            Assert.ThrowsAny<Exception>(() => new ControlFile(TestFiles.Write(text)).LoadFile());
        }
    }
}
