/*
 * Holds a rectangular extent as a minimum and a maximum point. The parameterless constructor
 * leaves both corners at (-1, -1) until the properties set them.
 */
namespace DataTier
{
	using MapSuite;

	/// <summary>
	/// Summary description for Extent.
	/// </summary>
	class Extent
	{
		private Point _min = new Point(-1, -1);
		private Point _max = new Point(-1, -1);

		public Extent()
		{
		}

		public Extent(Point Min, Point Max)
		{
			_min = Min;
			_max = Max;
		}

		public Point min
		{
			get{return _min;}
			set{_min = value;}
		}

		public Point max
		{
			get{return _max;}
			set{_max = value;}
		}
	}
}
