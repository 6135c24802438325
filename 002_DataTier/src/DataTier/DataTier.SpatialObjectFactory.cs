/*
 * Turns a coordinate string into a Point or a DataTier.Polygon. It splits the string into rings on
 * ';' and then the first ring into ordinates on ','. Two ordinates give a point, and any larger
 * even count gives a polygon.
 */
namespace DataTier
{
	using System;
	using System.Text.RegularExpressions;
	using MapSuite;

	public class SpatialObjectFactory
	{
		private static Regex mregRings = new Regex(";");
		private static Regex mregComma = new Regex(",");

		private SpatialObjectFactory()
		{
		}

		/// <summary>
		/// Get an instance of a shape derived from MapSuite.BaseMapShape based on 
		/// the data in the coordinates string.
		/// </summary>
		public static ISpatialObject GetSpatialObject(string coordinates)
		{
			int length = coordinates.Length;

			if(length < 5)
				throw(new FormatException("Coordinate string is invalid!"));

			// A trailing ';;' is removed first, so '1,2,3,4;;' becomes '1,2,3,4'.
			if(coordinates.Substring(length - 2, 2) == ";;"){
				coordinates = coordinates.Substring(0, length - 2);
			}

			string[] rings = mregRings.Split(coordinates);
			string[] ordinates = mregComma.Split(rings[0]);
			// An odd count cannot pair into X,Y points, so it is rejected.
			if((ordinates.Length % 2) != 0)
			{
				throw(new FormatException("Coordinate string containes an odd number of points"));
			}

			if(ordinates.Length == 2)
			{
                return new Point(ordinates);
			}
			else
			{
                return new DataTier.Polygon (ordinates);
			}
		}
	
	}
}
