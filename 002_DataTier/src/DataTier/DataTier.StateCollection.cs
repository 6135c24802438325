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
            public int Priority;
            public Color Colour;
            public int TimePeriod;
        }

        private Dictionary<string, State> mStates = new Dictionary<string, State>();
        private List<string> mNames = new List<string>();

        public void Add(string stateName, int priority, Color colour, int timePeriod)
        {
            mStates.Add(stateName, new State { Priority = priority, Colour = colour, TimePeriod = timePeriod });
            mNames.Add(stateName);
        }

        public bool ContainsState(string stateName)
        {
            return mStates.ContainsKey(stateName);
        }

        public void Remove(string stateName)
        {
            if (mStates.Remove(stateName))
                mNames.Remove(stateName);
        }

        public string[] GetStates()
        {
            return mNames.ToArray();
        }

        /// <summary>
        /// Among the states that hold at the current time period (their time period is at or
        /// before it), the highest priority wins: its colour is set and its time period returned.
        /// Returns -1 when no state holds.
        /// </summary>
        public int GetHighestPriorityState(int currentTimePeriod, ref Color colour)
        {
            State highest = null;
            foreach (string name in mNames)
            {
                State state = mStates[name];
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
