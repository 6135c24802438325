/*
 * Equality and hashing both use only Key. Objects with the same key therefore count as duplicates
 * in hashed generic collections, whatever their states or shapes.
 */
using System.Collections;

using DataTier;

namespace ISPInputs
{
    /// <summary>
    /// Summary description for SpecificStateComparer.
    /// </summary>
    internal class SpecificStateComparer : System.Collections.Generic.IEqualityComparer<DataTier.ISpatialObject>
    {
        #region IEqualityComparer<ISpatialObject> Members

        public bool Equals(DataTier.ISpatialObject x, DataTier.ISpatialObject y)
        {
            return (x.Key == y.Key);
        }

        public int GetHashCode(DataTier.ISpatialObject obj)
        {
            return obj.Key.GetHashCode();
        }

        #endregion
    }
}
