using System;
using MapSuite;
using MapSuite.Geometry;
using System.Drawing;
using C5;

namespace DataTier
{ 
	/// <summary>
	/// A custom point class that implements the Spatial Object interface.
	/// Used to store and display the status of specific farms when 
	/// viewing farm files
	/// </summary>
	public class Point : ISpatialObject
	{
		// The spatial co-ordinates
		private double mX;
		private double mY;

        /// <summary>
        /// The PointShape is built from X and Y on first use and then cached, so later changes to X
        /// or Y do not move it.
        /// </summary>
        private PointSymbol mPointActiveSymbol = null;
        private PointSymbol mPointDeactiveSymbol = null;
        private PointMapShape mPointMapShape = null;
        private PointShape mPointShape = null;
        private int mKey = -1;
        private int mCurrentTimePeriod = -1;
        private StateCollection mStateCollection = new StateCollection();
        

        public Point(double X, double Y)
		{
			this.mX = X;
			this.mY = Y;
		}

        public Point(double X, double Y, int key)
        {
            this.mX = X;
            this.mY = Y;
            this.mKey = key;
        }

		/// <summary>
		/// Expects at least two fields and parses them with the current culture; the key stays at
		/// -1.
		/// </summary>
		public Point(string[] strPoints)
		{
			this.mX = Convert.ToDouble(strPoints[0]);
            this.mY = Convert.ToDouble(strPoints[1]);
		}

        public MapSuite.Geometry.PointShape GetPointShape()
        {
            if (this.mPointShape == null)
                this.mPointShape = new PointShape(this.mX, this.mY);

            return this.mPointShape;
        }

        public Point GetCentroid()
        {
            return this;
        }

        public void ActivateHighestPrioritySymbol(int currentTimePeriod)
        {
            Color highColour=Color.Empty;
            // A result of -1 means no state applies; otherwise the result is treated as the time
            // step of the winning state.
            int idx = this.mStateCollection.GetHighestPriorityState(currentTimePeriod, ref highColour);
            // Clearing first keeps at most one symbol on the shape after this call; the cleared
            // symbols' pens and brushes are released.
            if (this.mPointMapShape != null)
            {
                foreach (BaseSymbol symbol in this.mPointMapShape.Symbols)
                {
                    symbol.Pen.Dispose();
                    symbol.Brush.Dispose();
                }
                this.mPointMapShape.Symbols.Clear();
            }
            // No state applies, so the shape is left with no symbol.
            if (idx == -1)
            {
                
            }
            else
            {
                PointSymbol highSymbol = new PointSymbol();
                highSymbol.Style = PointStyleEnum.Circle;
                highSymbol.Size = 7;
                highSymbol.Pen = new Pen(highColour, 2);
                
                // The map shape is created here or in GetSABaseMapShape, whichever runs first,
                // keyed by the farm key as text.
                if (this.mPointMapShape == null)
                {
                    this.mPointMapShape = new PointMapShape(new PointShape(this.mX, this.mY));
                    this.mPointMapShape.Key = this.mKey.ToString();
                }
                // The winning state at the current step is drawn filled. At an earlier step it is
                // drawn hollow, with a transparent brush and the same outline. At a later step no
                // symbol is added.
                if (idx == currentTimePeriod)
                {
                    highSymbol.Brush = new SolidBrush(highColour);
                    this.mPointMapShape.Symbols.Add(highSymbol);
                }
                else if (idx < currentTimePeriod)
                {
                    highSymbol.Brush = new SolidBrush(Color.Transparent);
                    this.mPointMapShape.Symbols.Add(highSymbol);
                }
            }
         }

        private void RemoveSymbolByKey(string stateName)
        {
            int idx = -1;
            foreach (BaseSymbol item in this.mPointMapShape.Symbols)
            {
                idx++;
                if (item.Key == stateName)
                {
                    break;
                }
            }
            if (idx >= 0)
                this.mPointMapShape.Symbols.RemoveAt(idx);
        }

        /// <summary>
        /// Needs the map shape to exist already; with no symbols it does nothing.
        /// </summary>
        private void RemoveCurrentSymbol()
        {
            if (this.mPointMapShape.Symbols.Count > 0)
                this.mPointMapShape.Symbols.RemoveAt(0);
        }
        #region ISpatialObject Members
        public void AddState(string stateName, int priority, System.Drawing.Color colour)
        {
            AddState(stateName, priority, colour, 0);
        }

        
        /// <summary>
        /// Adds a state with a given name, priority and colour
        /// to the set of states associated with a particular farm
        /// during a particular time period.
        /// </summary>
        /// <param name="stateName"></param>
        /// <param name="priority"></param>
        /// <param name="colour"></param>
        /// <param name="timePeriod"></param>
        public void AddState(string stateName, int priority, System.Drawing.Color colour,int timePeriod)
        {
            if (this.mStateCollection == null)
                this.mStateCollection = new StateCollection();
            // A state name already present is ignored, so the point keeps the first priority,
            // colour and time step added for that name.
            if (!mStateCollection.ContainsState(stateName))
            {
                mStateCollection.Add(stateName, priority, colour, timePeriod);
            }       
        }

        /// <summary>
        /// Removes a state with a given name from the set of states
        /// associated with a point.
        /// </summary>
        /// <param name="stateName"></param>
        public void RemoveState(string stateName)
        {
            mStateCollection.Remove(stateName);
            
        }       
        
        /// <summary>
        /// Get all the states associated with a point.
        /// </summary>
        /// <returns></returns>
        public string[] GetStates()
        {
            return mStateCollection.GetStates();
        }
        #endregion
      
        /// <summary>
		/// The X-ordinate of the point.
		/// </summary>
		public double X
		{
			get{return this.mX;}
			set{this.mX = value;}
		}

		/// <summary>
		/// The Y-ordinate of the point.
		/// </summary>
		public double Y
		{
			get{return this.mY;}
			set{this.mY = value;}
		}

		public override string ToString()
		{
			return mX.ToString()+ ","+ mY.ToString();
		}

        /// <summary>
        /// Returns the same cached shape that ActivateHighestPrioritySymbol puts symbols on, so the
        /// map sees later symbol changes.
        /// </summary>
        public MapSuite.BaseMapShape GetSABaseMapShape()
        {
            if (this.mPointMapShape == null)
            {
                this.mPointMapShape = new PointMapShape(new PointShape(this.mX, this.mY));
                this.mPointMapShape.Key = this.mKey.ToString();
            }
            return this.mPointMapShape;
        }

        public static bool operator !=(Point point1, Point point2)
        {
            return !(point1 == point2);
        }

        /// <summary>
        /// Equality compares coordinates only, not key or states, so two farms at the same location
        /// are equal. The reference check first also makes two nulls equal.
        /// </summary>
        public static bool operator ==(Point point1, Point point2)
        {
            if (ReferenceEquals(point1, point2))
                return true;
            if (ReferenceEquals(point1, null) || ReferenceEquals(point2, null))
                return false;
            if (point1.X == point2.X && point1.Y == point2.Y)
            {
                return true;
            }
            return false;
        }

        public int Key
        {
            get
            {
                return this.mKey;
            }
            set
            {
                this.mKey = value;
            }
        }
    }
}
