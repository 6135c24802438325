namespace DataTier
{
    using System;
    using System.Drawing;
    using MapSuite;
    using MapSuite.Geometry;

    /// <summary>
    /// A farm or zone given by one polygon ring; it holds states and shows the highest priority
    /// one on its area map shape, as Point does for a point.
    /// </summary>
    public class Polygon : ISpatialObject
    {
        private double[] mX;
        private double[] mY;
        private AreaMapShape mAreaMapShape = null;
        private int mKey = -1;
        private StateCollection mStateCollection = new StateCollection();

        /// <summary>
        /// The ring as x1, y1, x2, y2, ... parsed with the current culture.
        /// </summary>
        public Polygon(string[] coordinates)
        {
            mX = new double[coordinates.Length / 2];
            mY = new double[coordinates.Length / 2];
            for (int i = 0; i < mX.Length; i++)
            {
                mX[i] = Convert.ToDouble(coordinates[2 * i]);
                mY[i] = Convert.ToDouble(coordinates[2 * i + 1]);
            }
        }

        public BaseMapShape GetSABaseMapShape()
        {
            if (mAreaMapShape == null)
            {
                MultiPoint ring = new MultiPoint();
                for (int i = 0; i < mX.Length; i++)
                    ring.Points.Add(new PointShape(mX[i], mY[i]));
                Parts parts = new Parts();
                parts.Add(ring);
                mAreaMapShape = new AreaMapShape(new MapSuite.Geometry.Polygon(parts));
                mAreaMapShape.Key = mKey.ToString();
            }
            return mAreaMapShape;
        }

        /// <summary>
        /// The winning state is drawn filled at its own time step and hollow after it.
        /// </summary>
        public void ActivateHighestPrioritySymbol(int currentTimePeriod)
        {
            Color highColour = Color.Empty;
            int idx = mStateCollection.GetHighestPriorityState(currentTimePeriod, ref highColour);
            BaseMapShape shape = GetSABaseMapShape();
            foreach (BaseSymbol cleared in shape.Symbols)
            {
                cleared.Pen.Dispose();
                cleared.Brush.Dispose();
            }
            shape.Symbols.Clear();
            if (idx == -1 || idx > currentTimePeriod)
                return;
            AreaSymbol symbol = new AreaSymbol();
            symbol.Pen = new Pen(highColour, 2);
            symbol.Brush = new SolidBrush(idx == currentTimePeriod ? highColour : Color.Transparent);
            shape.Symbols.Add(symbol);
        }

        public int Key
        {
            get { return mKey; }
            set { mKey = value; }
        }

        public string[] GetStates()
        {
            return mStateCollection.GetStates();
        }

        public void AddState(string stateName, int priority, Color colour, int timePeriod)
        {
            if (!mStateCollection.ContainsState(stateName))
                mStateCollection.Add(stateName, priority, colour, timePeriod);
        }

        public void AddState(string stateName, int priority, Color colour)
        {
            AddState(stateName, priority, colour, 0);
        }

        public void RemoveState(string stateName)
        {
            mStateCollection.Remove(stateName);
        }

        /// <summary>
        /// The centre of the polygon's area; the mean of its vertices when the area is nil.
        /// </summary>
        public Point GetCentroid()
        {
            double area = 0.0, cx = 0.0, cy = 0.0;
            for (int i = 0; i < mX.Length; i++)
            {
                int j = (i + 1) % mX.Length;
                double cross = mX[i] * mY[j] - mX[j] * mY[i];
                area += cross;
                cx += (mX[i] + mX[j]) * cross;
                cy += (mY[i] + mY[j]) * cross;
            }
            if (area == 0.0)
            {
                for (int i = 0; i < mX.Length; i++)
                {
                    cx += mX[i] / mX.Length;
                    cy += mY[i] / mY.Length;
                }
                return new Point(cx, cy, mKey);
            }
            return new Point(cx / (3 * area), cy / (3 * area), mKey);
        }
    }
}
