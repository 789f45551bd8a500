using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;

namespace Renriren.Device
{
	// Database connection support class for MS SQL Servers
	public class SqlServerConnectionFactory : IDatabaseConnectionFactory
	{
		// Implement IDatabaseConnectionFactory

		// the connection strings of each type the software supports
		// the names of each refer to commonly used databases by the gas tour
		// pc software. Each string is automatically selected based on a
		// string passed into the DatabaseComms constructor - if no parameter
		// is set then a common database is created if it does not already
		// exist. If it already exists this database is accessed. All
		// devices should use this base command / database connection,
		// especially those sensitive to packet losses or ones that are
		// mostly data tables
		private Dictionary<string, string> connectionString = new Dictionary<string, string>()
		{
			{ "Common"		, "Data Source='dbserver.example';Initial Catalog='CommonServiceRepair';User ID='Temp';Password='';" },
			{ "XgardIQ"		, "Data Source='dbserver.example';Initial Catalog='XgardIQ';User ID='Temp';Password='';" },
			{ "XgardIQSensor", "Data Source='dbserver.example';Initial Catalog='XgardIQ';User ID='Temp';Password='';" },
			{ "T4"			, "Data Source='dbserver.example';Initial Catalog='HarmonyData';User ID='Temp';Password='';" },
			{ "GasPro"      , "Data Source='dbserver.example';Initial Catalog='HarmonyData';User ID='Temp';Password='';" }
		};

		// provides an instance of the generic sqlclient DbConnection type
		// uses the connection string stored under the provider name
		public DbConnection GetConnection(String provider)
		{
			// here we allow the setting of a blank provider string, common
			// database should be referenced if a comm instance is not provided
			// with a valid type of db
			if (String.IsNullOrWhiteSpace(provider))
				provider = "Common";

			// connectionstring dictionary must contain the provider passed in, it
			// can't be any different to the applistener enum and the proper string
			// in the connection dictionary.
			if (!this.connectionString.ContainsKey(provider))
				throw new DatabaseNotFoundException();

			// return the instance of the connection
			return new SqlConnection(this.connectionString[provider]);
		}

		public DataTable GetDataTable(DbCommand command)
		{
			// here we use the strongly typed version of the command passed
			// in - this must be high security (i.e not plain text) queries
			// are not advised, first establish strong types then pass them
			// to the generic type method below
			DataTable ret = new DataTable();

			// pass off to the SqlDataAdapter which then pulls the results
			// of the command into the memory efficient adapter which can
			// be converted into any type of system
			using (SqlDataAdapter da = new SqlDataAdapter((SqlCommand)command))
				da.Fill(ret);
			return ret;
		}

		// indicates whether this is a server connection or not, sql server
		// is a service therefore we set this to true
		public bool IsServer => true;
	}
}
