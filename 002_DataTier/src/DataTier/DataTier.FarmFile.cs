/*
 * Turns each line that FileBase.LoadFile hands to ParseLine into a Farm. Farms are kept in file
 * order in a list and by id in a dictionary. GetAllFarms returns a new array each time, and
 * GetFarmsSpatialObject returns null for an id it does not know. Both are empty until LoadFile has
 * run.
 */
namespace DataTier
{
    using System;
    using System.Collections.Generic;

    /// <summary>
    /// The farm file: one farm a line, "farm-id coordinates [other fields...]", separated by
    /// spaces; the coordinates are read by SpatialObjectFactory.
    /// </summary>
    public class FarmFile : FileBase
    {
        private List<Farm> mFarms = new List<Farm>();
        private Dictionary<int, Farm> mFarmsById = new Dictionary<int, Farm>();

        public FarmFile(string fileName) : base(fileName)
        {
        }

        protected override void ParseLine(string line)
        {
            // Splitting on single spaces means two spaces in a row give an empty field, which
            // would then be read as the id or the coordinates.
            string[] fields = line.Split(' ');
            if (fields.Length < 2)
                throw new FormatException("A farm line needs a farm id and its coordinates");

            // For example, "7 310000,610000 Cattle 120" splits into 4 fields, so the other data is
            // {"Cattle", "120"}. A line of exactly two fields gives an empty array.
            string[] otherFarmData = new string[fields.Length - 2];
            Array.Copy(fields, 2, otherFarmData, 0, otherFarmData.Length);
            Farm farm = new Farm(Convert.ToInt32(fields[0]), SpatialObjectFactory.GetSpatialObject(fields[1]), otherFarmData);
            mFarms.Add(farm);
            // The indexer is used rather than Add, so a repeated id replaces the earlier farm in
            // the lookup while both stay in the list.
            mFarmsById[farm.Key] = farm;
        }

        public Farm[] GetAllFarms()
        {
            return mFarms.ToArray();
        }

        public ISpatialObject GetFarmsSpatialObject(int farmId)
        {
            Farm farm;
            return mFarmsById.TryGetValue(farmId, out farm) ? farm.ISpatialObject : null;
        }
    }
}
