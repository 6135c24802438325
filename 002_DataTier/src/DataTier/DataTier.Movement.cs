/*
 * Holds one movement between a source and a destination, each given as an ID and a point. It also
 * carries a count for each end and a Key.
 */
namespace DataTier
{
	using MapSuite;

	/// <summary>
	/// Summary description for Movement.
	/// </summary>
	public class Movement
	{
		private int mMovementID;
		private int mSourceID;
		private Point mSource;
		private int mDestinationID;
		private Point mDestination;

		private int mSourceCount;
		private int mDestinationCount;

		private double _nndistance = 0.0;

		/// <summary>
		/// MovementFile passes its line counter as MovementId and the file's movement ID column as
		/// sourceId, so Key is the line number.
		/// </summary>
		public Movement(int MovementId, int sourceId, Point source, int destinationId, Point destination)
		{
			mMovementID     = MovementId;
			mSourceID 		= sourceId;
			mSource 		= source;
			mDestinationID 	= destinationId;
			mDestination 	= destination;
		}

		public int Key{
			get{return mMovementID;}
			set{mMovementID = value;}
		}

		public int SourceID {
			get{return mSourceID;}
			set{mSourceID = value;}
		}


		public Point Source {
			get{return mSource;}
			set{mSource = value;}
		}

		public int DestinationID {
			get{return mDestinationID;}
			set{mDestinationID = value;}
		}

		public Point Destination {
			get{return mDestination;}
			set{mDestination = value;}
		}


		/// <summary>
		/// Neither count is set by the constructor, so both start at zero until assigned.
		/// </summary>
		public int SourceCount {
			get{return mSourceCount;}
			set{mSourceCount = value;}
		}

		public int DestinationCount {
			get{return mDestinationCount;}
			set{mDestinationCount = value;}
		}

		public double GetDistance()
		{
			return _nndistance;
		}
	}
}
