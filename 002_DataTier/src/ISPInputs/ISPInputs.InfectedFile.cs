namespace ISPInputs
{
    using System;
    using System.Collections.Generic;
    using DataTier;

    /// <summary>
    /// An infection state file read for its number of records (infected premises) per iteration.
    /// </summary>
    public class InfectedFile : FileBase
    {
        private SortedDictionary<int, int> mCounts = new SortedDictionary<int, int>();

        public InfectedFile(string fileName) : base(fileName)
        {
        }

        protected override void ParseLine(string line)
        {
            int iteration = Convert.ToInt32(line.Split(' ')[0]);
            int count;
            mCounts.TryGetValue(iteration, out count);
            mCounts[iteration] = count + 1;
        }

        /// <summary>
        /// (iteration, number of records of that iteration), in iteration order.
        /// </summary>
        public List<Pair<int, int>> IterationValues
        {
            get
            {
                List<Pair<int, int>> values = new List<Pair<int, int>>();
                foreach (KeyValuePair<int, int> count in mCounts)
                    values.Add(new Pair<int, int>(count.Key, count.Value));
                return values;
            }
        }
    }
}
