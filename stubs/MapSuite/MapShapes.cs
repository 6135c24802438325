// Stand-in for MapSuite's map shapes and symbols (MapSuite is not served by any registry here):
// a map shape is a geometry with the symbols that the map draws it with.
using System.Collections.Generic;
using System.Drawing;
using MapSuite.Geometry;

namespace MapSuite
{
    public enum PointStyleEnum
    {
        Circle
    }

    public class GeneralBase
    {
        public string Key { get; set; }
    }

    public class BaseSymbol : GeneralBase
    {
        public Pen Pen { get; set; }
        public Brush Brush { get; set; }
    }

    public class PointSymbol : BaseSymbol
    {
        public PointStyleEnum Style { get; set; }
        public float Size { get; set; }
    }

    public class AreaSymbol : BaseSymbol
    {
    }

    /// <summary>Draws a line with the pen, and an arrowhead at its end when Arrow is set.</summary>
    public class LineSymbol : BaseSymbol
    {
        public bool Arrow { get; set; }
    }

    public abstract class BaseMapShape : GeneralBase
    {
        private readonly List<BaseSymbol> mSymbols = new List<BaseSymbol>();

        public List<BaseSymbol> Symbols
        {
            get { return mSymbols; }
        }
    }

    public class PointMapShape : BaseMapShape
    {
        public PointMapShape(BasePointShape shape)
        {
            Shape = shape;
        }

        public BasePointShape Shape { get; private set; }
    }

    public class AreaMapShape : BaseMapShape
    {
        public AreaMapShape(BaseAreaShape shape)
        {
            Shape = shape;
        }

        public BaseAreaShape Shape { get; private set; }
    }

    public class LineMapShape : BaseMapShape
    {
        public LineMapShape(IEnumerable<PointShape> points)
        {
            Points = new List<PointShape>(points);
        }

        public List<PointShape> Points { get; private set; }
    }
}
