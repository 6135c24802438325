/*
 * Computes summary statistics over the Second values of integer pairs; First only breaks ties in
 * SortByValue. Median, Min, Max and SortByValue sort the caller's list in place, changing its
 * order.
 */
namespace ISPInputs
{
	using System;
    using System.Collections.Generic;

	using MapSuite;

    using DataTier;

	/// <summary>
	/// Summary description for Statistics.
	/// </summary>
	public static class Statistics
	{
        public static double Mean(List<Pair<int,int>> values)
        {
            double tmp = 0.0;
            for (int i = 0; i < values.Count; i++)
                tmp += values[i].Second;

            // An empty list gives 0.0 / 0, which is NaN.
            return tmp / values.Count;
        }

        public static double StandardDeviation(List<Pair<int, int>> values)
        {
            double tmp = 0.0, mean = 0.0, tmpMean = 0.0, tmpValue = 0.0;
            double count;

            // Sample deviation divides by n - 1. For example, values 2, 4 and 6 give mean 4, a
            // squared sum of 8 and sqrt(8 / 2) = 2.
            if (values.Count > 1)
                count = values.Count - 1;
            else
                count = values.Count;

            mean = Statistics.Mean(values);

            for (int i = 0; i < values.Count; i++)
            {
                tmpValue = values[i].Second;
                tmpMean = tmpValue - mean;
                tmp += (tmpMean * tmpMean);
            }

            // With one value, tmp becomes the mean, so a single 9 returns sqrt(9 / 1) = 3.
            if (values.Count <= 1)
                tmp = mean;

            return Math.Sqrt(tmp / count);
        }

        public static double Median(List<Pair<int, int>> values)
        {
            values.Sort((a,b)=>(a.Second- b.Second));

            if (values.Count == 1)
            {
                return values[0].Second;
            }
            else
            {
                // Even counts average the two middle values, so 1, 3, 5, 7 gives (3 + 5) / 2 =
                // 4.0. An empty list reaches this branch with i1 = -1 and throws.
                if (values.Count % 2 == 0)
                {
                    //Get middle two values and return the average
                    int i1 = (values.Count / 2) - 1;
                    int i2 = (values.Count / 2);

                    return (values[i1].Second + values[i2].Second) / 2.0;
                }
                else
                {
                    return values[values.Count / 2].Second;
                }
            }
        }


        public static int Min(List<Pair<int, int>> values)
        {
            // The list is sorted ascending and its first element read, so an empty list throws.
            values.Sort((a, b) => (a.Second - b.Second));

            return values[0].Second;
        }

        public static int Max(List<Pair<int, int>> values)
        {
            // The list is sorted descending, so the first element is the largest.
            values.Sort((a, b) => (b.Second - a.Second));

            return values[0].Second;
        }

        /// <summary>
        /// Orders pairs nearest first by the distance of Second from value, with equal distances
        /// falling back to ascending First. For value 5, the pairs (2,6), (1,4) and (3,9) become
        /// (1,4), (2,6), (3,9): 4 and 6 tie at distance 1.
        /// </summary>
        public static void SortByValue(List<Pair<int, int>> values, double value){

            values.Sort((a,b)=>
                {

                    if (a.Second == b.Second)
                    {
                        if (a.First == b.First)
                            return 0;
                        else
                            return (a.First < b.First) ? -1 : 1;
                    }
                    else
                    {
                        //both values are the same distance from value
                        if (Math.Abs(a.Second - value) == Math.Abs(b.Second - value))
                            return a.First.CompareTo(b.First);

                        return (Math.Abs(a.Second - value) < Math.Abs(b.Second - value)) ? -1 : 1;
                    }
                });
        }

	}
}
