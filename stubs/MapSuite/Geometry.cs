// Stand-in for MapSuite's geometry types (MapSuite is not served by any registry here): the
// points, rectangles, ellipses and polygons that DataTier and ISPMap's MappingTools build and read.
using System.Collections.Generic;

namespace MapSuite.Geometry
{
    public enum RingTypeEnum
    {
        Exterior = 0,
        Interior = 1
    }

    public enum RingOrderEnum
    {
        Counterclockwise = 0,
        Clockwise = 1
    }

    public class PointR
    {
        public PointR(double x, double y)
        {
            X = x;
            Y = y;
        }

        public double X { get; set; }
        public double Y { get; set; }
    }

    /// <summary>A rectangle in map units given by its upper-left and lower-right corners.</summary>
    public class RectangleR
    {
        public RectangleR(PointR upperLeftPoint, PointR lowerRightPoint)
        {
            UpperLeftPoint = upperLeftPoint;
            LowerRightPoint = lowerRightPoint;
        }

        public PointR UpperLeftPoint { get; set; }
        public PointR LowerRightPoint { get; set; }
    }

    public abstract class BasePointShape
    {
        protected BasePointShape(double x, double y)
        {
            X = x;
            Y = y;
        }

        public double X { get; set; }
        public double Y { get; set; }
    }

    public class PointShape : BasePointShape
    {
        public PointShape(double x, double y) : base(x, y)
        {
        }
    }

    public abstract class BaseAreaShape
    {
    }

    public class StraightRectangle : BaseAreaShape
    {
        public StraightRectangle(double upperLeftX, double upperLeftY, double lowerRightX, double lowerRightY)
        {
            UpperLeftPoint = new PointR(upperLeftX, upperLeftY);
            LowerRightPoint = new PointR(lowerRightX, lowerRightY);
        }

        public PointR UpperLeftPoint { get; set; }
        public PointR LowerRightPoint { get; set; }
    }

    /// <summary>An ellipse made from its centre and its two radii; Width and Height are full.</summary>
    public class Ellipse : BaseAreaShape
    {
        public Ellipse(PointShape center, double radiusX, double radiusY)
        {
            Center = center;
            Width = radiusX * 2;
            Height = radiusY * 2;
        }

        public PointShape Center { get; set; }
        public double Width { get; set; }
        public double Height { get; set; }
    }

    /// <summary>One ring of a polygon.</summary>
    public class MultiPoint
    {
        private readonly List<PointShape> mPoints = new List<PointShape>();

        public List<PointShape> Points
        {
            get { return mPoints; }
        }

        public RingTypeEnum RingType { get; set; }
        public RingOrderEnum RingOrder { get; set; }
    }

    public class Parts : List<MultiPoint>
    {
    }

    public class Polygon : BaseAreaShape
    {
        public Polygon(Parts parts)
        {
            Parts = parts;
        }

        public Parts Parts { get; private set; }
    }
}
