/*
 * Reads a space-separated movement file and keeps only the rows of one iteration in a hashtable
 * keyed by line number. LoadFile clears the table, sets the iteration and feeds each line to
 * ParseLine. ParseLine skips earlier iterations and stops reading at the first later one, so rows
 * must be grouped by ascending iteration. GetAllMovements reloads the file before copying the
 * table out, while GetMovement and GetMovements read whatever the last load left.
 */
namespace DataTier
{
	using System;
	using System.Text.RegularExpressions;
	using System.IO;
	using System.Collections;

	/// <summary>
	/// Summary description for MovementFile.
	/// </summary>
	public class MovementFile
	{
		private const int INITIAL_CAPACITY = 100000;
		private string movementFileName;
		private Regex mregSpace = new Regex(" ",RegexOptions.Compiled);
		private Hashtable mhstMovementFile = new Hashtable(INITIAL_CAPACITY);
		/// <summary>
		/// This value only rises: ParseLine raises it to any larger time, and LoadFile never resets
		/// it, so it spans every load so far.
		/// </summary>
		private int mMaximumTimePeriod = 1; //minimum 1
		private int mIteration = 1;         //minimum 1
		private bool loadAllIterations = false;

		public MovementFile (string MovementFileName, int iteration)
		{
			movementFileName = MovementFileName;
			mIteration = iteration;
		}

		/// <summary>
		/// Load the movement data in the specified file into the underlying movement hashtable.
		/// </summary>
		public bool ParseLine(string line, int index)
		{
			// The columns are iteration, time, movement ID, source X, source Y, destination ID,
			// destination X and destination Y. Each single space splits, so doubled spaces produce
			// empty columns that fail conversion.
			string[] splits = mregSpace.Split(line);
            // True keeps LoadFile reading and false stops it. For example, when loading iteration
            // 2 from rows 1,1,2,2,3, both 1s are skipped, both 2s are stored and the 3 ends the
            // read.
            int lineIteration = Convert.ToInt32(splits[0]);

            //still haven't got to the iteration desired
            if (lineIteration < mIteration)
                return true;

            //have gone passed required iteration to break
            if (lineIteration > mIteration)
                return false;

			//process data and add
			if(splits.Length < 8)
			{
				throw(new FormatException("File must contain at lest 8 columns"));
			}

			// Conversion errors are rethrown as a FormatException with the same message, which
			// LoadFile turns into a plain Exception.
			try
			{
                //ignore iteration - its already there

				int Time				= Convert.ToInt32(splits[1]);
				if(Time > mMaximumTimePeriod)
				{
					mMaximumTimePeriod = Time;
				}
				int movementID			= Convert.ToInt32(splits[2]);
				double SourceX			= Convert.ToDouble(splits[3]);
				double SourceY			= Convert.ToDouble(splits[4]);
				int destinationID		= Convert.ToInt32(splits[5]);
				double DestinationX		= Convert.ToDouble(splits[6]);
				double DestinationY		= Convert.ToDouble(splits[7]);
				
				// Line numbers are unique within one load because the table is cleared first, so
				// every matching row is stored.
				Movement movement = new Movement(index, movementID, new Point(SourceX, SourceY), destinationID, new Point(DestinationX, DestinationY));
				if(!(this.mhstMovementFile.ContainsKey(movement.Key)))
					mhstMovementFile.Add(movement.Key, movement);
			}
			catch(Exception e)
			{
				throw(new FormatException(e.Message));
			}

            return true;
		}

		/// <summary>
		/// An unknown key returns null.
		/// </summary>
		public Movement GetMovement(int MovementID)
		{
			if(mhstMovementFile.ContainsKey(MovementID))
				return mhstMovementFile[MovementID] as Movement;
			else
				return null;
		}

		public Movement[] GetMovements(int[] MovementIDs)
		{
			Movement[] outArray = new Movement[MovementIDs.Length];
			for(int i = 0 ; i < MovementIDs.Length ; i ++)
			{
				// The Hashtable indexer returns null for a missing key, so unknown IDs leave null
				// entries.
				outArray[i] = mhstMovementFile[MovementIDs[i]] as Movement;
			}
			return outArray;
		}

        public Movement[] GetAllMovements(int iteration)
        {
            // reset to load new iteration
            this.LoadFile(iteration);

            Movement[] outArray = new Movement[mhstMovementFile.Count];
            
            // Hashtable enumeration order is unspecified, so the array is not in file order.
            IDictionaryEnumerator e = mhstMovementFile.GetEnumerator();
            int i = 0;
            while (e.MoveNext())
            {
                outArray[i] = e.Value as Movement;
                i++;
            }

            return outArray;
        }

		public int MaximumTimePeriod()
		{
			return mMaximumTimePeriod;
		}

		public int CurrentIteration
		{
			get{return mIteration;}
			set{mIteration = value;}
		}

		public void LoadFile(int iteration)
		{
			FileStream fs = null;
			int count = 0;

            // Clearing first means a failed load keeps only the rows parsed before the error.
            mhstMovementFile.Clear();
			mIteration = iteration;

			try
			{
				fs = new FileStream(movementFileName, FileMode.Open, FileAccess.Read);
				StreamReader sr = new StreamReader(fs);
				String line;
                while ((line = sr.ReadLine()) != null)
				{
					count++;
					if(!ParseLine(line, count))
					{
						break;
					}
				}
			}
			catch(FormatException fe)
			{
				throw(new Exception(fe.Message));
			}
			catch(System.SystemException se) when (se is IOException || se is UnauthorizedAccessException)
			{
				 // IO and access failures are replaced by a fixed message, and the original
				 // exception is dropped.
				 throw new Exception("The application cannot access the files at this location. Please move the file to a location the logged on user can access.");
				 
			}
			catch(Exception ex)
			{
				Console.WriteLine(ex.ToString());
				throw(ex);
			}
			
			finally
			{
				// The stream is closed whether the read finishes, stops early or throws.
				if(fs != null)
					fs.Close();
			}
		}
	}
}
