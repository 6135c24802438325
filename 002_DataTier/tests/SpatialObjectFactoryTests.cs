/*
 * Checks how SpatialObjectFactory reads a coordinate field. Two values give a Point, more give a
 * Polygon of the first ';' ring, and short text or an odd value count is refused.
 */
using System;
using Xunit;

namespace DataTier.Tests
{
    public class SpatialObjectFactoryTests
    {
        [Fact]
        public void TwoValuesMakeAPointAndMoreAPolygonOfTheFirstRing()
        {
            Point point = Assert.IsType<Point>(SpatialObjectFactory.GetSpatialObject("310000,610000"));
            Assert.Equal(610000, point.Y);

            // The test expects the centroid of the first square alone (2,2), so the ring after the
            // first ';' and the empty rings do not count.
            ISpatialObject polygon = SpatialObjectFactory.GetSpatialObject("0,0,4,0,4,4,0,4;10,10,12,10,12,12;;");
            Assert.IsType<Polygon>(polygon);
            Assert.Equal(2, polygon.GetCentroid().X, 6);
            Assert.Equal(2, polygon.GetCentroid().Y, 6);
        }

        [Theory]
        [InlineData("1,2")]
        [InlineData("1,2,3")]
        public void RefusesShortTextAndAnOddNumberOfValues(string coordinates)
        {
            Assert.Throws<FormatException>(() => SpatialObjectFactory.GetSpatialObject(coordinates));
        }
    }
}
