using System.IO;

namespace Renriren.Device
{
    /// <summary>
    /// Gives folder information, so file-system access can be swapped out behind this interface.
    /// </summary>
    public interface IFileFactory
    {
        /// <summary>
        /// Gets information on the folder at the given path
        /// </summary>
        /// <param name="path">The folder path</param>
        /// <returns>The folder information</returns>
        DirectoryInfo GetFolderInfo(string path);
    }
}
