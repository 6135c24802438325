/*
 * Holds one farm read from the farm file: its integer key, its spatial object and the text fields
 * left after the coordinates. It also has a nearest-neighbour slot that starts as null with
 * distance 0 and changes only through SetNN. The constructor writes the farm key into the spatial
 * object, so the farm and its shape share one id.
 */
namespace DataTier
{
    /// <summary>
    /// A farm of the farm file: its id, its location and the other fields of its line.
    /// </summary>
    public class Farm
    {
        private int mKey;
        private ISpatialObject mSpatialObject;
        private string[] mOtherFarmData;
        private Farm mNearestNeighbour = null;
        private double mNearestNeighbourDistance = 0.0;

        public Farm(int key, ISpatialObject spatialObject, string[] otherFarmData)
        {
            mKey = key;
            mSpatialObject = spatialObject;
            // Stamping the key here is what gives the map shape the farm id (the tests expect a
            // polygon's shape key of "9"). A null spatial object throws at this line.
            mSpatialObject.Key = key;
            mOtherFarmData = otherFarmData;
        }

        public int Key
        {
            get { return mKey; }
        }

        public ISpatialObject ISpatialObject
        {
            get { return mSpatialObject; }
        }

        public string[] OtherFarmData
        {
            get { return mOtherFarmData; }
        }

        public Farm NearestNeighbour
        {
            get { return mNearestNeighbour; }
        }

        public double NearestNeighbourDistance
        {
            get { return mNearestNeighbourDistance; }
        }

        /// <summary>
        /// GridFarmCollection.GetNearestNeighbour calls this, passing null and the square root of
        /// double.MaxValue when it finds no neighbour. Each call overwrites both values.
        /// </summary>
        public void SetNN(Farm nearestNeighbour, double distance)
        {
            mNearestNeighbour = nearestNeighbour;
            mNearestNeighbourDistance = distance;
        }
    }
}
