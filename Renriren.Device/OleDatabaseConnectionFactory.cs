using System.Data.OleDb;
using System.Data.Common;
using System.Data;
using System.IO;

namespace Renriren.Device
{
	// Database connection support class for MS Access
	public class OleDatabaseConnectionFactory : IDatabaseConnectionFactory
	{
		// Implement IDatabaseConnectionFactory

		private string connectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=";

		// Get a connection to the database - provider must be the full path
		// incl filename and ext of the access database.
		public DbConnection GetConnection(string provider)
		{
			// make sure the db path is valid
			if (!File.Exists(provider))
				throw new DatabaseNotFoundException();

			// append database path to source
			string connect = connectionString + provider;

			// return conn
			return new OleDbConnection(connect);
		}

		// Fetch a datatable from a string base command
		public DataTable GetDataTable(DbCommand command)
		{
			// here we use the strongly typed version of the db command for oledb
			// pass this off to the adapter which reads the data into the datatable
			DataTable ret = new DataTable();
			using (OleDbDataAdapter da = new OleDbDataAdapter((OleDbCommand)command))
				da.Fill(ret);
			return ret;
		}

		// Sets whether this is a server connection or not, this is used to
		// define the sql battle in the database factory, as a mdb / accdb
		// (i.e. MS Access) is not a service we set this to false
		public bool IsServer => false;
	}
}
