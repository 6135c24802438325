/*
 * Checks SpecificStateFile putting one iteration's state records onto the farms of a farm file. It
 * covers removing and re-adding those states, switching to another iteration, and how Point and
 * Polygon draw their highest-priority state per time period. StateSymbols and MaximumTimePeriod
 * are reached through the type rather than an instance.
 */
using System;
using System.Collections;
using System.Drawing;
using MapSuite;
using Xunit;

namespace DataTier.Tests
{
    public class SpecificStateFileTests
    {
        /// <summary>
        /// Three point farms with ids 1 to 3 and no other fields.
        /// </summary>
        private const string Farms = "1 310000,610000\n2 312000,612500\n3 318000,609000\n";

        [Fact]
        public void LoadsAnIterationRemovesAndAddsBackAndChangesIteration()
        {
            FarmFile farms = TestFiles.LoadFarms(Farms);
            // Each line is read as iteration, time step and farm id. The line "1 3 4" names a farm
            // that is not in the farm file, yet iteration 1 is expected to give only two symbols,
            // for farms 1 and 2.
            SpecificStateFile infected = new SpecificStateFile(
                TestFiles.Write("1 1 1\n1 3 2\n1 3 4\n2 2 3\n2 9 1\n"), "Infected", 2, farms, Color.Red);

            infected.LoadIteration(1);
            Assert.Equal(new[] { "Infected" }, farms.GetFarmsSpatialObject(2).GetStates());
            Assert.Empty(farms.GetFarmsSpatialObject(3).GetStates());
            Assert.Equal(2, infected.Symbols.Count);
            Assert.Contains(farms.GetFarmsSpatialObject(1), SpecificStateFile.StateSymbols);
            // Iteration 1's time steps are 1 and 3, so the maximum is 3.
            Assert.Equal(3, SpecificStateFile.MaximumTimePeriod(1));

            // Removing disables the file and clears "Infected" from its farms.
            // AddCurrentIterationStates then restores the same iteration's states.
            infected.RemoveState();
            Assert.False(infected.Enabled);
            Assert.Empty(farms.GetFarmsSpatialObject(2).GetStates());
            infected.AddCurrentIterationStates();
            Assert.Equal(new[] { "Infected" }, farms.GetFarmsSpatialObject(2).GetStates());

            // The iteration is switched and loaded twice. This checks that a second load neither
            // leaves iteration 1's states on farm 2 nor doubles the symbols or the recorded ids.
            for (int load = 0; load < 2; load++)
            {
                infected.ChangeIteration();
                infected.LoadIteration(2);
            }
            Assert.Empty(farms.GetFarmsSpatialObject(2).GetStates());
            Assert.Equal(new[] { "Infected" }, farms.GetFarmsSpatialObject(3).GetStates());
            Assert.Equal(2, infected.Symbols.Count);
            Assert.Equal(2, SpecificStateFile.StateSymbols.Count);
            SortedList timeSteps = infected.GetIterationCollection.GetTimePeriodList(2);
            // Time steps come back sorted by the SortedList, and time step 9 still holds a single
            // farm id after two loads.
            Assert.Equal(new[] { 2, 9 }, timeSteps.Keys);
            Assert.Single((ArrayList)timeSteps[9]);
            Assert.Equal(9, SpecificStateFile.MaximumTimePeriod(2));
            Assert.Null(infected.GetIterationCollection.GetTimePeriodList(5));
        }

        [Fact]
        public void RefusesALineOfTwoColumns()
        {
            SpecificStateFile detected = new SpecificStateFile(
                TestFiles.Write("1 1\n"), "Detected", 3, TestFiles.LoadFarms(Farms), Color.Blue);
            // The two-column line is refused when the iteration is loaded, not when the file is
            // constructed.
            Assert.Throws<FormatException>(() => detected.LoadIteration(1));
        }

        [Fact]
        public void APointShowsItsHighestPriorityStateFilledAtItsStepAndHollowAfter()
        {
            // "Infected" has priority 2 from step 3, and "Detected" has priority 3 from step 5. At
            // step 2 nothing holds, so no symbol is drawn. At steps 3 and 4 red wins, filled at
            // its own step and hollow after. At steps 5 and 6 the higher-priority blue takes over
            // in the same way.
            Point farm = new Point(310000, 610000, 1);
            farm.AddState("Infected", 2, Color.Red, 3);
            farm.AddState("Detected", 3, Color.Blue, 5);
            BaseMapShape shape = farm.GetSABaseMapShape();

            farm.ActivateHighestPrioritySymbol(2);
            Assert.Empty(shape.Symbols);
            AssertSymbol(farm, shape, 3, Color.Red, Color.Red);
            AssertSymbol(farm, shape, 4, Color.Red, Color.Transparent);
            AssertSymbol(farm, shape, 5, Color.Blue, Color.Blue);
            AssertSymbol(farm, shape, 6, Color.Blue, Color.Transparent);
        }

        [Fact]
        public void APolygonShowsItsStateAsAPointDoesAndAZoneStateHoldsFromTheStart()
        {
            // "Zone" is added without a time period, so it holds from period 0, and its priority 5
            // beats "Vaccinated". At period 2 "Zone" is drawn hollow because its own period is 0.
            // Once it is removed, "Vaccinated" is drawn filled at its own period 2.
            ISpatialObject farm = SpatialObjectFactory.GetSpatialObject("0,0,4,0,4,4,0,4");
            farm.AddState("Vaccinated", 1, Color.Orange, 2);
            farm.AddState("Zone", 5, Color.Green);
            BaseMapShape shape = farm.GetSABaseMapShape();

            AssertSymbol(farm, shape, 0, Color.Green, Color.Green);
            AssertSymbol(farm, shape, 2, Color.Green, Color.Transparent);
            farm.RemoveState("Zone");
            AssertSymbol(farm, shape, 2, Color.Orange, Color.Orange);
        }

        /// <summary>
        /// ActivateHighestPrioritySymbol clears the old symbols first, so exactly one should remain
        /// after each call. Colours are compared by ARGB value because Color equality also compares
        /// how the colour was named.
        /// </summary>
        private static void AssertSymbol(ISpatialObject farm, BaseMapShape shape, int timePeriod, Color pen, Color brush)
        {
            farm.ActivateHighestPrioritySymbol(timePeriod);
            BaseSymbol symbol = Assert.Single(shape.Symbols);
            Assert.Equal(pen.ToArgb(), symbol.Pen.Color.ToArgb());
            Assert.Equal(brush.ToArgb(), ((SolidBrush)symbol.Brush).Color.ToArgb());
        }
    }
}
