namespace DataTier
{
	using System;
	using MapSuite;

	/// <summary>
	/// Summary description for BaseMapShapeComparer.
	/// </summary>
	public class BaseMapShapeComparer : System.Collections.IComparer
	{
		public BaseMapShapeComparer()
		{
		}
		#region IComparer Members

		/// <summary>
		/// Keys are converted to integers and subtracted; very large keys of opposite sign can
		/// overflow the result.
		/// </summary>
		public int Compare(object x, object y)
		{
			//calculate difference between IDs
			int x1 = Convert.ToInt32((x as BaseMapShape).Key);
			int y1 = Convert.ToInt32((y as BaseMapShape).Key);
			
			return x1 - y1;
		}

		#endregion


	}
}
