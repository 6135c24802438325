/*
 * Loads farm files through TestFiles.LoadFarms and checks three things. A two-value coordinate
 * field becomes a Point and a longer one a Polygon, the trailing fields are kept per farm, and a
 * line without coordinates is refused.
 */
using System;
using System.Linq;
using MapSuite;
using Xunit;

namespace DataTier.Tests
{
    public class FarmFileTests
    {
        [Fact]
        public void LoadsPointAndPolygonFarmsWithTheirOtherData()
        {
            FarmFile farms = TestFiles.LoadFarms(
                "7 310000,610000 Cattle 120\n" +
                "9 350000,620000,352000,620000,352000,622000,350000,622000 Sheep\n");

            Farm[] all = farms.GetAllFarms();
            Assert.Equal(new[] { 7, 9 }, all.Select(f => f.Key));
            Point point = Assert.IsType<Point>(all[0].ISpatialObject);
            Assert.Equal(310000, point.X);
            Assert.Equal(7, point.Key);
            Assert.Equal(new[] { "Cattle", "120" }, all[0].OtherFarmData);
            Assert.Equal(new[] { "Sheep" }, all[1].OtherFarmData);

            ISpatialObject polygon = farms.GetFarmsSpatialObject(9);
            Assert.IsType<Polygon>(polygon);
            Assert.Same(all[1].ISpatialObject, polygon);
            Assert.Equal("9", polygon.GetSABaseMapShape().Key);
            // The 2000 by 2000 square starting at 350000,620000 has its area centroid at
            // 351000,621000. The test checks this to six decimal places.
            Assert.Equal(351000, polygon.GetCentroid().X, 6);
            Assert.Equal(621000, polygon.GetCentroid().Y, 6);
            Assert.Null(farms.GetFarmsSpatialObject(8));
        }

        [Fact]
        public void RefusesALineWithoutCoordinates()
        {
            // "7" splits into a single field, so ParseLine's length check throws before any farm
            // is built.
            Assert.Throws<FormatException>(() => TestFiles.LoadFarms("7\n"));
        }
    }
}
