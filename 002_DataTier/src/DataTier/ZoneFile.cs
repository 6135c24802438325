/*
 * Builds a zone's shape from its file. Each ParseLine call creates a spatial object and tags it
 * with the zone name and colour at priority 1.
 */
namespace DataTier
{
    using System.Drawing;
    using System.Drawing.Imaging;
    using MapSuite;

    public class ZoneFile : DataTier.FileBase
    {
        private Color mColour;
        private string mZoneName;
        private ISpatialObject mSpatialObject = null;

        public ZoneFile(string fileName, string zoneName, Color colour) : base(fileName)
        {
            mZoneName = zoneName;
            mColour = colour;
        }

        protected override void ParseLine(string line)
        {
            // Each call replaces the previous object, so only the last parsed line's shape
            // remains.
            mSpatialObject = SpatialObjectFactory.GetSpatialObject(line);
            mSpatialObject.AddState(mZoneName, 1, mColour);
        }

        public MapSuite.BaseMapShape GetSABaseMapShape
        {
            // The field starts null, so this property needs at least one parsed line.
            get { return mSpatialObject.GetSABaseMapShape(); }
        }

        public string ZoneName
        {
            get { return mZoneName; }
        }
    }
}
