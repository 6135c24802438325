/*
 * The private constructor loads an InfectedFile, so only this class itself can create an instance.
 */
namespace ISPInputs
{
	using MapSuite;

	using DataTier;

	public class IterationExaminer
	{
		private IterationExaminer(string ipFileName)
		{
			InfectedFile infectedFile = new InfectedFile(ipFileName);
			infectedFile.LoadFile();
		}		
	}
}
