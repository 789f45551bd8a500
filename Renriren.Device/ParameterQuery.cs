using System;
using System.Data;
using System.Data.Common;

namespace Renriren.Device
{
	/// <summary>
	/// Runs one query whose values travel as parameters, bound in order to the ? placeholders.
	/// </summary>
	internal static class ParameterQuery
	{
		/// <summary>
		/// Any failure, opening the database included, gives an empty table.
		/// </summary>
		public static DataTable Run(IDatabaseConnectionFactory factory, string path, string sql, params object[] values)
		{
			try
			{
				using (DbConnection conn = factory.GetConnection(path))
				{
					conn.Open();
					using (DbCommand cmd = conn.CreateCommand())
					{
						cmd.CommandText = sql;
						foreach (object value in values)
						{
							DbParameter par = cmd.CreateParameter();
							par.Value = value;
							cmd.Parameters.Add(par);
						}
						return factory.GetDataTable(cmd);
					}
				}
			}
			catch (Exception)
			{
				return new DataTable();
			}
		}
	}
}
