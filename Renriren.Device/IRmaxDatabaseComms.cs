/*
 * Serves the IRmax gas database, with "mdb" and the type fixed in the constructor.
 * Characterisation rows are fetched by ID through a parameterised query, and the characterisation
 * list always comes back empty.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
	/// <summary>
	/// Gas database of the IRmax modules.
	/// </summary>
	public class IRmaxDatabaseComms : GasDatabaseComms
	{
		public override DeviceType Type
		{
			get
			{
				return DeviceType.IRmax;
			}
		}

		public IRmaxDatabaseComms(IDatabaseConnectionFactory factory = null, IFileFactory devfactory = null) : base("mdb", DeviceType.IRmax, factory, devfactory)
		{
		}

		public override DataTable GetCharacterisation(int key)
		{
			return ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM Characterisation WHERE ID = ?", key);
		}

		public override List<GasItem> GetCharacterisationList(int filter = 0)
		{
			return new List<GasItem>();
		}
	}
}
