namespace DataTier
{
    using System.Collections;
    using System.Collections.Generic;

    /// <summary>
    /// The records of a state file by iteration: for each iteration, the farm ids of each time
    /// step.
    /// </summary>
    public class IterationCollection
    {
        private Dictionary<int, SortedList> mIterations = new Dictionary<int, SortedList>();

        /// <summary>
        /// A farm id already recorded at that time step of that iteration is not added again, so
        /// reading an iteration a second time does not double it.
        /// </summary>
        public void Add(int iteration, int timeStep, int farmId)
        {
            SortedList timePeriods;
            if (!mIterations.TryGetValue(iteration, out timePeriods))
            {
                timePeriods = new SortedList();
                mIterations.Add(iteration, timePeriods);
            }
            ArrayList farmIds = timePeriods[timeStep] as ArrayList;
            if (farmIds == null)
            {
                farmIds = new ArrayList();
                timePeriods.Add(timeStep, farmIds);
            }
            if (!farmIds.Contains(farmId))
                farmIds.Add(farmId);
        }

        /// <summary>
        /// The name of the state that the farm came from is not kept: nothing reads it.
        /// </summary>
        public void Add(int iteration, int timeStep, int farmId, string sourceStateName)
        {
            Add(iteration, timeStep, farmId);
        }

        /// <summary>
        /// The farm ids of each time step of the iteration, sorted by time step; null for an
        /// iteration never added.
        /// </summary>
        public SortedList GetTimePeriodList(int iteration)
        {
            SortedList timePeriods;
            return mIterations.TryGetValue(iteration, out timePeriods) ? timePeriods : null;
        }
    }
}
