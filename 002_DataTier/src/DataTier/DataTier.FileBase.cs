namespace DataTier
{
    using System.IO;

    /// <summary>
    /// A text input file read line by line; each line is handed to ParseLine.
    /// </summary>
    public abstract class FileBase
    {
        private string mFileName;

        protected FileBase(string fileName)
        {
            mFileName = fileName;
        }

        protected abstract void ParseLine(string line);

        public void LoadFile()
        {
            using (StreamReader reader = new StreamReader(mFileName))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                    ParseLine(line);
            }
        }
    }
}
