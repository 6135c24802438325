namespace DataTier
{
    using System.Collections.Generic;
    using System.Drawing;

    /// <summary>
    /// The states of one spatial object: each with its priority, colour and the time period from
    /// which it holds.
    /// </summary>
    public class StateCollection
    {
        private class State
        {
            public string Name;
            public int Priority;
            public Color Colour;
            public int TimePeriod;
        }

        private List<State> mStates = new List<State>();

        public void Add(string stateName, int priority, Color colour, int timePeriod)
        {
            mStates.Add(new State { Name = stateName, Priority = priority, Colour = colour, TimePeriod = timePeriod });
        }

        public bool ContainsState(string stateName)
        {
            return mStates.Exists(state => state.Name == stateName);
        }

        public void Remove(string stateName)
        {
            mStates.RemoveAll(state => state.Name == stateName);
        }

        public string[] GetStates()
        {
            return mStates.ConvertAll(state => state.Name).ToArray();
        }

        /// <summary>
        /// Among the states that hold at the current time period (their time period is at or
        /// before it), the highest priority wins: its colour is set and its time period returned.
        /// Returns -1 when no state holds.
        /// </summary>
        public int GetHighestPriorityState(int currentTimePeriod, ref Color colour)
        {
            State highest = null;
            foreach (State state in mStates)
            {
                if (state.TimePeriod <= currentTimePeriod && (highest == null || state.Priority > highest.Priority))
                    highest = state;
            }
            if (highest == null)
                return -1;
            colour = highest.Colour;
            return highest.TimePeriod;
        }
    }
}
