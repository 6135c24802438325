namespace ISPInputs
{
	using MapSuite;
	using MapSuite.Annotations;
	using MapSuite.BaseMapDocument;
	using MapSuite.MapResources;
	using MapSuite.MapDocument;
	using MapSuite.RasterLayers;
	using MapSuite.RouteMeasures;
	using MapSuite.ShapeFileLayers;
	using MapSuite.WRenderers;
	using MapSuite.WebShapeFile; 

	using DataTier;

	public class IterationExaminer
	{
		/// <summary>
		/// The constructor is private, so the class cannot be built from outside; it only loads the
		/// infected file.
		/// </summary>
		private IterationExaminer(string ipFileName)
		{
			InfectedFile makiedID = new InfectedFile(ipFileName);
			makiedID.LoadFile();
		}		
	}
}
