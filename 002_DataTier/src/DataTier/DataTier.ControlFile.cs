namespace DataTier
{
	using System;
	using System.Text.RegularExpressions;
	using System.Collections.Specialized;

	/// <summary>
	/// Summary description for ControlFile.
	/// </summary>
	public class ControlFile : FileBase
	{

		private HybridDictionary mControlFile = new HybridDictionary();
		private Regex mRegEquals = new Regex("=",RegexOptions.Compiled);
		private String mCurrentSectionName = null;

		public ControlFile(string fileName) : base(fileName)
		{
		}

		/// <summary>
		/// Order matters: comments and blanks are skipped first, then section headers, and anything
		/// else must be a key=value pair.
		/// </summary>
		protected override void ParseLine(String line)
		{
			//Trim the spaces from lines
			line = line.Trim();

			if(ParseForCommentOrBlankLine(line))
				return;

			if(ParseForNewSectionName(line))
				return;

			ParseNewKeyItem(line);
		}

		private bool ParseForCommentOrBlankLine(string line)
		{
            //A ';' denotes a comment in a section
            if (line.Length == 0 || line[0] == ';')
                return true;

            else
                return false;
		}

		private bool ParseForNewSectionName(string line)
		{
			if(line[0] == '[')
			{
				//A '[' starts a new section.
				//Create a hashtable based on this section so any key/value pairs
				//that follow will be stored in this Hashtable until the
				// next section 
				int lineLen = line.Length;
				// A header such as "[Zones]" gives the section name "Zones"; a repeated section
				// name makes HybridDictionary.Add throw.
				if(line[lineLen -1] != ']')
					throw(new Exception("ControlFile: Section name did not end in a closing bracket"));

                NameValueCollection nvcNameValueCol = new NameValueCollection();
				string sectionName = line.Substring(1,lineLen-2);
				mCurrentSectionName = sectionName;
				mControlFile.Add(sectionName,nvcNameValueCol);
				return true;
			}
			else
				return false;
		}

		private void ParseNewKeyItem(string line)
		{
			string[] keyValue = mRegEquals.Split(line);
			// A value containing '=' splits into more than two parts and is rejected, as is any
			// pair before the first section.
			if(keyValue.Length != 2 || mCurrentSectionName == null)
				throw(new Exception("ControlFile: Value incorrectly formated"));

            NameValueCollection nvcNameValueCol = mControlFile[mCurrentSectionName] as NameValueCollection;
			// NameValueCollection keeps duplicate keys by joining their values rather than
			// replacing them.
			nvcNameValueCol.Add(keyValue[0],keyValue[1]);
		}

	}
}
