// Stand-in for MapSuite's map control (MapSuite is not served by any registry here): named layers
// of map shapes drawn with their symbols, fitted to an extent. A base map comes from an ESRI shape
// file, read through NetTopologySuite.IO.Esri.Shapefile.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;
using MapSuite.Geometry;
using Nts = NetTopologySuite.Geometries;

namespace MapSuite
{
    public class MapLayer
    {
        private readonly List<BaseMapShape> mShapes = new List<BaseMapShape>();

        public MapLayer(string name)
        {
            Name = name;
            Visible = true;
        }

        public string Name { get; private set; }
        public bool Visible { get; set; }

        public List<BaseMapShape> Shapes
        {
            get { return mShapes; }
        }
    }

    public class Map : Control
    {
        private readonly List<MapLayer> mLayers = new List<MapLayer>();

        public Map()
        {
            DoubleBuffered = true;
            BackColor = Color.White;
            CurrentExtent = new RectangleR(new PointR(0, 1), new PointR(1, 0));
        }

        /// <summary>The area of the map shown, fitted to the control keeping its proportions.</summary>
        public RectangleR CurrentExtent { get; set; }

        /// <summary>The layers in drawing order: the first is drawn below the others.</summary>
        public List<MapLayer> Layers
        {
            get { return mLayers; }
        }

        /// <summary>The layer of that name, made (on top) when there is none.</summary>
        public MapLayer GetLayer(string name)
        {
            MapLayer layer = mLayers.Find(l => l.Name == name);
            if (layer == null)
            {
                layer = new MapLayer(name);
                mLayers.Add(layer);
            }
            return layer;
        }

        /// <summary>Reads an ESRI shape file into a layer of that name, below the layers already there.</summary>
        public MapLayer AddShapeFileLayer(string fileName, string layerName)
        {
            MapLayer layer = new MapLayer(layerName);
            Pen pen = new Pen(Color.DimGray, 1);
            foreach (Nts.Geometry geometry in NetTopologySuite.IO.Esri.Shapefile.ReadAllGeometries(fileName))
            {
                for (int i = 0; i < geometry.NumGeometries; i++)
                    layer.Shapes.Add(ToMapShape(geometry.GetGeometryN(i), pen));
            }
            mLayers.Insert(0, layer);
            return layer;
        }

        private static BaseMapShape ToMapShape(Nts.Geometry geometry, Pen pen)
        {
            BaseMapShape shape;
            BaseSymbol symbol;
            if (geometry is Nts.Polygon)
            {
                Nts.Polygon polygon = (Nts.Polygon)geometry;
                Parts parts = new Parts();
                parts.Add(ToRing(polygon.ExteriorRing, RingTypeEnum.Exterior));
                foreach (Nts.LineString hole in polygon.InteriorRings)
                    parts.Add(ToRing(hole, RingTypeEnum.Interior));
                shape = new AreaMapShape(new Geometry.Polygon(parts));
                symbol = new AreaSymbol { Pen = pen, Brush = new SolidBrush(Color.Beige) };
            }
            else if (geometry is Nts.LineString)
            {
                shape = new LineMapShape(ToRing((Nts.LineString)geometry, RingTypeEnum.Exterior).Points);
                symbol = new LineSymbol { Pen = pen };
            }
            else
            {
                shape = new PointMapShape(new PointShape(geometry.Coordinate.X, geometry.Coordinate.Y));
                symbol = new PointSymbol { Pen = pen, Brush = Brushes.DimGray, Size = 4 };
            }
            shape.Symbols.Add(symbol);
            return shape;
        }

        private static MultiPoint ToRing(Nts.LineString line, RingTypeEnum ringType)
        {
            MultiPoint ring = new MultiPoint { RingType = ringType };
            foreach (Nts.Coordinate c in line.Coordinates)
                ring.Points.Add(new PointShape(c.X, c.Y));
            return ring;
        }

        /// <summary>The extent of every shape of the layer, or null when it holds none.</summary>
        public RectangleR GetLayerExtent(string name)
        {
            double minX = double.MaxValue, minY = double.MaxValue, maxX = double.MinValue, maxY = double.MinValue;
            foreach (BaseMapShape shape in GetLayer(name).Shapes)
            {
                foreach (PointR p in Vertices(shape))
                {
                    minX = Math.Min(minX, p.X);
                    maxX = Math.Max(maxX, p.X);
                    minY = Math.Min(minY, p.Y);
                    maxY = Math.Max(maxY, p.Y);
                }
            }
            if (minX > maxX)
                return null;
            return new RectangleR(new PointR(minX, maxY), new PointR(maxX, minY));
        }

        private static IEnumerable<PointR> Vertices(BaseMapShape shape)
        {
            if (shape is PointMapShape)
            {
                BasePointShape p = ((PointMapShape)shape).Shape;
                yield return new PointR(p.X, p.Y);
            }
            else if (shape is LineMapShape)
            {
                foreach (PointShape p in ((LineMapShape)shape).Points)
                    yield return new PointR(p.X, p.Y);
            }
            else if (shape is AreaMapShape)
            {
                BaseAreaShape area = ((AreaMapShape)shape).Shape;
                if (area is Geometry.Polygon)
                {
                    foreach (MultiPoint ring in ((Geometry.Polygon)area).Parts)
                        foreach (PointShape p in ring.Points)
                            yield return new PointR(p.X, p.Y);
                }
                else if (area is StraightRectangle)
                {
                    yield return ((StraightRectangle)area).UpperLeftPoint;
                    yield return ((StraightRectangle)area).LowerRightPoint;
                }
                else if (area is Ellipse)
                {
                    Ellipse e = (Ellipse)area;
                    yield return new PointR(e.Center.X - e.Width / 2, e.Center.Y - e.Height / 2);
                    yield return new PointR(e.Center.X + e.Width / 2, e.Center.Y + e.Height / 2);
                }
            }
        }

        private double MapScale
        {
            get
            {
                double width = Math.Max(CurrentExtent.LowerRightPoint.X - CurrentExtent.UpperLeftPoint.X, 1e-9);
                double height = Math.Max(CurrentExtent.UpperLeftPoint.Y - CurrentExtent.LowerRightPoint.Y, 1e-9);
                return Math.Min(Math.Max(ClientSize.Width, 1) / width, Math.Max(ClientSize.Height, 1) / height);
            }
        }

        private PointR Centre
        {
            get
            {
                return new PointR((CurrentExtent.UpperLeftPoint.X + CurrentExtent.LowerRightPoint.X) / 2,
                                  (CurrentExtent.UpperLeftPoint.Y + CurrentExtent.LowerRightPoint.Y) / 2);
            }
        }

        public PointF ToScreen(double x, double y)
        {
            double scale = MapScale;
            PointR centre = Centre;
            return new PointF((float)(ClientSize.Width / 2.0 + (x - centre.X) * scale),
                              (float)(ClientSize.Height / 2.0 - (y - centre.Y) * scale));
        }

        /// <summary>The map coordinates of a point of the control.</summary>
        public PointR ToWorld(int x, int y)
        {
            double scale = MapScale;
            PointR centre = Centre;
            return new PointR(centre.X + (x - ClientSize.Width / 2.0) / scale,
                              centre.Y - (y - ClientSize.Height / 2.0) / scale);
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            Graphics g = e.Graphics;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            foreach (MapLayer layer in mLayers)
            {
                if (!layer.Visible)
                    continue;
                foreach (BaseMapShape shape in layer.Shapes)
                    foreach (BaseSymbol symbol in shape.Symbols)
                        Draw(g, shape, symbol);
            }
        }

        private void Draw(Graphics g, BaseMapShape shape, BaseSymbol symbol)
        {
            if (shape is PointMapShape)
            {
                BasePointShape p = ((PointMapShape)shape).Shape;
                PointF s = ToScreen(p.X, p.Y);
                float size = symbol is PointSymbol ? ((PointSymbol)symbol).Size : 5;
                RectangleF r = new RectangleF(s.X - size / 2, s.Y - size / 2, size, size);
                if (symbol.Brush != null)
                    g.FillEllipse(symbol.Brush, r);
                if (symbol.Pen != null)
                    g.DrawEllipse(symbol.Pen, r.X, r.Y, r.Width, r.Height);
            }
            else if (shape is LineMapShape)
            {
                List<PointShape> points = ((LineMapShape)shape).Points;
                if (points.Count < 2 || symbol.Pen == null)
                    return;
                PointF[] s = points.ConvertAll(p => ToScreen(p.X, p.Y)).ToArray();
                g.DrawLines(symbol.Pen, s);
                if (symbol is LineSymbol && ((LineSymbol)symbol).Arrow)
                    DrawArrowHead(g, symbol.Pen, s[s.Length - 2], s[s.Length - 1]);
            }
            else if (shape is AreaMapShape)
            {
                using (GraphicsPath path = ToPath(((AreaMapShape)shape).Shape))
                {
                    if (symbol.Brush != null)
                        g.FillPath(symbol.Brush, path);
                    if (symbol.Pen != null)
                        g.DrawPath(symbol.Pen, path);
                }
            }
        }

        private static void DrawArrowHead(Graphics g, Pen pen, PointF from, PointF to)
        {
            double angle = Math.Atan2(to.Y - from.Y, to.X - from.X);
            const double length = 10, spread = Math.PI / 7;
            foreach (double side in new[] { angle + Math.PI - spread, angle + Math.PI + spread })
                g.DrawLine(pen, to, new PointF((float)(to.X + length * Math.Cos(side)), (float)(to.Y + length * Math.Sin(side))));
        }

        private GraphicsPath ToPath(BaseAreaShape area)
        {
            GraphicsPath path = new GraphicsPath(FillMode.Alternate);
            if (area is Geometry.Polygon)
            {
                foreach (MultiPoint ring in ((Geometry.Polygon)area).Parts)
                {
                    if (ring.Points.Count > 1)
                        path.AddPolygon(ring.Points.ConvertAll(p => ToScreen(p.X, p.Y)).ToArray());
                }
            }
            else if (area is StraightRectangle)
            {
                StraightRectangle r = (StraightRectangle)area;
                PointF a = ToScreen(r.UpperLeftPoint.X, r.UpperLeftPoint.Y);
                PointF b = ToScreen(r.LowerRightPoint.X, r.LowerRightPoint.Y);
                path.AddRectangle(RectangleF.FromLTRB(Math.Min(a.X, b.X), Math.Min(a.Y, b.Y), Math.Max(a.X, b.X), Math.Max(a.Y, b.Y)));
            }
            else if (area is Ellipse)
            {
                Ellipse e = (Ellipse)area;
                PointF a = ToScreen(e.Center.X - e.Width / 2, e.Center.Y + e.Height / 2);
                PointF b = ToScreen(e.Center.X + e.Width / 2, e.Center.Y - e.Height / 2);
                path.AddEllipse(RectangleF.FromLTRB(a.X, a.Y, b.X, b.Y));
            }
            return path;
        }
    }
}
