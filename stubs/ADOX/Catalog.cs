// Stand-in for the ADOX type library (ADO extensions for DDL, reached over COM) that the Device
// part creates its Access files with. ADOX cannot be activated on Mono; the Access stand-in
// (stubs/Access) keeps the database in SQLite, for which an empty file is an empty database.
using System.Data.Common;
using System.IO;

namespace ADOX
{
    public class Catalog
    {
        /// <summary>
        /// Creates the empty database file named by the Data Source of the connection string.
        /// </summary>
        public void Create(string ConnectString)
        {
            var builder = new DbConnectionStringBuilder { ConnectionString = ConnectString };

            // Native SQLite opens the file later and does not see Mono's backslash path mapping,
            // so the file is made under the same separators it will be opened with.
            var path = ((string)builder["Data Source"]).Replace('\\', Path.DirectorySeparatorChar);

            File.Create(path).Dispose();
        }
    }
}
