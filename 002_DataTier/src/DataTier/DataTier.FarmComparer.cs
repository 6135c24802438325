/*
 * Orders farms by ascending integer key for non-generic sorts.
 */
namespace DataTier
{
	using System.Collections;
	/// <summary>
	/// Summary description for FarmComparer.
	/// </summary>
	public class FarmComparer : IComparer
	{
		public FarmComparer()
		{
        }

        #region IComparer Members

        public int Compare(object x, object y)
        {
            int first = (x as Farm).Key;
            int second = (y as Farm).Key;

            // The result is the key difference: keys 3 and 7 give -4, so x sorts first.
            return first - second;
        }

        #endregion
	}
}
