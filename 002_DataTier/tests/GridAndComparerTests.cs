/*
 * Runs GridFarmCollection's nearest-neighbour and radius searches on small farm files. It also
 * checks the ordering given by the farm, map shape and grid-location comparers, and the equality
 * given by SpecificStateComparer.
 */
using System.Collections;
using System.Drawing;
using ISPInputs;
using MapSuite;
using MapSuite.Geometry;
using Xunit;

namespace DataTier.Tests
{
    public class GridAndComparerTests
    {
        [Fact]
        public void GridFindsEachFarmsNearestNeighbour()
        {
            FarmFile farms = TestFiles.LoadFarms(
                "1 300000,600000\n2 301000,600500\n3 350000,650000\n4 349000,651000\n" +
                "5 400000,700000,402000,700000,402000,702000,400000,702000\n");
            Farm[] all = farms.GetAllFarms();
            // The extent starts at 0,0, so here the minimum stays 0 and the maximum is farm 5's
            // centroid, 401000,701000. With 10 bins the steps are 40100 and 70100. Farm 1
            // therefore falls into cell floor(300000/40100) = 7, floor(600000/70100) = 8.
            GridFarmCollection grid = new GridFarmCollection(farms, 10, 10);

            foreach (Farm farm in all)
                grid.GetNearestNeighbour(farm);

            Assert.Same(all[1], all[0].NearestNeighbour);
            // Farms 1 and 2 are 1000 apart in x and 500 apart in y, so the distance is
            // sqrt(1250000) = 1118.034.
            Assert.Equal(1118.034, all[0].NearestNeighbourDistance, 3);
            Assert.Same(all[2], all[3].NearestNeighbour);
            // From farm 5's centroid 401000,701000, the squared distance is 5.202e9 to farm 3 and
            // 5.204e9 to farm 4, so farm 3 wins narrowly.
            Assert.Same(all[2], all[4].NearestNeighbour);
        }

        [Fact]
        public void GridGivesTheNeighboursWithinARadiusAroundTheExtentMinimum()
        {
            // The extent here is -100000 to 100000 on both axes, giving steps of 20000. Farm 1
            // sits at offset 0 and farm 2 at offset 1000.
            FarmFile farms = TestFiles.LoadFarms("1 -100000,-100000\n2 -99000,-100000\n3 100000,100000\n");
            Farm[] all = farms.GetAllFarms();
            GridFarmCollection grid = new GridFarmCollection(farms, 10, 10);

            // With radius 5000, the cell range is floor(-5000/20000) = -1 up to 0. Cell -1 is
            // skipped, so only cell 0 is searched. Farm 1 is excluded by its own key, which leaves
            // farm 2 at distance 1000.
            Assert.Equal(new[] { 1000.0 }, grid.GetNeighbours(all[0], 5000));
        }

        [Fact]
        public void ComparersOrderByKeyAsANumber()
        {
            FarmFile farms = TestFiles.LoadFarms("10 10,10 a\n9 20,20 b\n");
            Farm[] all = farms.GetAllFarms();
            // Keys 10 and 9 are expected to compare as numbers, so 10 comes after 9.
            Assert.True(new FarmComparer().Compare(all[0], all[1]) > 0);

            BaseMapShape ten = all[0].ISpatialObject.GetSABaseMapShape();
            BaseMapShape nine = all[1].ISpatialObject.GetSABaseMapShape();
            Assert.True(new BaseMapShapeComparer().Compare(ten, nine) > 0);

            IComparer grid = new GridFarmCollection.GridComparer();
            Assert.True(grid.Compare(new GridFarmCollection.GridLocation(1, 5), new GridFarmCollection.GridLocation(2, 0)) < 0);
            Assert.True(grid.Compare(new GridFarmCollection.GridLocation(1, 5), new GridFarmCollection.GridLocation(1, 2)) > 0);
            // Equal locations are boxed into two separate objects, so the reference check fails
            // and the X then Y comparison returns 0.
            Assert.Equal(0, grid.Compare(new GridFarmCollection.GridLocation(1, 5), new GridFarmCollection.GridLocation(1, 5)));

            SpecificStateComparer states = new SpecificStateComparer();
            // The test expects two points with the same key 9 but different coordinates to count
            // as equal.
            Assert.True(states.Equals(new DataTier.Point(1, 1, 9), new DataTier.Point(5, 5, 9)));
            Assert.False(states.Equals(all[0].ISpatialObject, all[1].ISpatialObject));
        }
    }
}
