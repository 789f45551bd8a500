using System;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
	/// <summary>
	/// Fuel database of the SprintPro.
	/// </summary>
	public class SprintProDatabaseComms : GasDatabaseComms
	{
		public override DeviceType Type
		{
			get
			{
				return DeviceType.SprintPro;
			}
		}

		public SprintProDatabaseComms(IDatabaseConnectionFactory factory = null, IFileFactory devfactory = null) : base("mdb", DeviceType.SprintPro, factory, devfactory)
		{
		}

		/// <summary>
		/// The fuels of one fuel region ("UK", "USA") in ID order, from table Fuels (ID, Name,
		/// Constant0 to Constant11, Category, Region); the firmware version decides how many
		/// constants each fuel takes. The region code is carried in the region name. An unreadable
		/// database gives an empty list.
		/// </summary>
		public List<SprintProFuelData> GetFuelList(int regionCode, float version, string fuelRegion)
		{
			List<SprintProFuelData> fuels = new List<SprintProFuelData>();
			DataTable table = ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM Fuels WHERE Region = ? ORDER BY ID", fuelRegion);
			foreach (DataRow row in table.Rows)
			{
				fuels.Add(new SprintProFuelData(row, version));
			}
			return fuels;
		}

		public override List<GasItem> GetCharacterisationList(int filter = 0)
		{
			return new List<GasItem>();
		}
	}
}
