using System.Data;
using System.Data.Common;

namespace Renriren.Device
{
    /// <summary>
    /// Supplies database connections and query results; callers check IsServer instead of the
    /// provider string.
    /// </summary>
    public interface IDatabaseConnectionFactory
    {
        /// <summary>
        /// Has a SQLServer or MySQL compatible connection
        /// </summary>
        /// <param name="provider"></param>
        /// <returns></returns>
        DbConnection GetConnection(string provider);

        /// <summary>
        /// Gets an in memory database table representing the parameters
        /// everything in the data table is in string object taking string values as necesssary.
        /// </summary>
        /// <param name="command">The DBCommand to run</param>
        /// <returns>A datatable containing the returned records</returns>
        DataTable GetDataTable(DbCommand command);

        /// <summary>
        /// False if SQLite or MySQL connections
        /// </summary>
        bool IsServer { get; }
    }

    /// <summary>
    /// Contract for objects that keep themselves in one database table through the DBComms link.
    /// </summary>
    public interface IDatabaseInteractable
    {
        /// <summary>
        /// Must be set before WriteToDatabase or ReadFromDatabase is called.
        /// </summary>
        DatabaseComms DBComms { get; set; }

        /// <summary>
        /// Name of table with no prefix or suffix
        /// </summary>
        string TableName { get; }
        /// <summary>
        /// Insert if not exists or update the record where primary key exists.
        /// </summary>
        /// <param name="insert">Force only an insert by setting to true. Warning could cause error if primary key invalid/current</param>
        /// <returns>True if successful</returns>
        bool WriteToDatabase(bool insert = false);
        /// <summary>
        /// Reads the database and populates the class with this records record into this custom object
        /// </summary>
        /// <returns>True if the fields can be populated.</returns>
        bool ReadFromDatabase();
    }
}
