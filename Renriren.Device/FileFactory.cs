using System.IO;

namespace Renriren.Device
{
	// Class for handling file system operations in general
	public class FileFactory : IFileFactory
	{
		// returns folder information based on the string path
		// given, if the folder does not exist then null is returned
		public DirectoryInfo GetFolderInfo(string path)
		{
			if (!Directory.Exists(path))
				return null;
			else
				return new DirectoryInfo(path);
		}
	}
}
