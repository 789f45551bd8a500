using System;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
	/// <summary>
	/// Fuel database of the Modbus Sprint analysers; SprintEVO and SprintV share it.
	/// </summary>
	public class SprintVDatabaseComms : GasDatabaseComms
	{
		public override DeviceType Type
		{
			get
			{
				return DeviceType.SprintV;
			}
		}

		public SprintVDatabaseComms(IDatabaseConnectionFactory factory = null, IFileFactory devfactory = null) : base("mdb", DeviceType.SprintV, factory, devfactory)
		{
		}

		/// <summary>
		/// The fuels of one region in ID order, from table Fuels (ID, Name, Constant0 to Constant7,
		/// Category, RegionCode); an unreadable database gives an empty list.
		/// </summary>
		public List<FuelData> GetFuelList(int regionCode)
		{
			List<FuelData> fuels = new List<FuelData>();
			DataTable table = ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM Fuels WHERE RegionCode = ? ORDER BY ID", regionCode);
			foreach (DataRow row in table.Rows)
			{
				fuels.Add(new FuelData(row));
			}
			return fuels;
		}

		public override List<GasItem> GetCharacterisationList(int filter = 0)
		{
			return new List<GasItem>();
		}
	}
}
