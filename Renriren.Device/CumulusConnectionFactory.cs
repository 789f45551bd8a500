using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
using System.Linq;
using System.ServiceModel;
using Renriren.Device;
using Renriren.Device.CumulusService;

using CumulusServiceClient = Renriren.Device.CumulusService.CumulusServiceClient;

namespace Renriren.Device
{
	public class CumulusConnectionFactory : IDatabaseConnectionFactory
	{

		#region IDatabaseConnectionFactory Support

		// The provider is not used for CumulusService connections, an empty
		// sqlconnection is returned.
		public DbConnection GetConnection(string provider)
		{
			return new SqlConnection();
		}

		// Gets an instance of the service client - no client is created,
		// null is returned.

		private CumulusServiceClient GetClient()
		{
			return null;
		}

		// Gets a datatable from the command. The command is not issued,
		// an empty datatable is returned
		public DataTable GetDataTable(DbCommand command)
		{
			// create a return datatable
			DataTable ret = new DataTable();

			return ret;
		}

		// returns whether this is a server or not.
		public bool IsServer => true;
		#endregion
	}
}
