/*
 * Reads gas data for a caller-chosen device type from a database, passing "mdb" and that type to
 * the base constructor. Each lookup sends its key as the parameter of one query through
 * ParameterQuery.Run, using the base class's Factory and DatabasePath, and returns the resulting
 * table. The characterisation list is not read from the database.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
	/// <summary>
	/// Gas database of the Harmony family (GasPro, T4 and their kin), one file per device type.
	/// </summary>
	public class HarmonyDatabaseComms : GasDatabaseComms
	{
		/// <summary>
		/// Starts as Unknown and is set only by the constructor, so Type reports whatever type the
		/// caller passed in.
		/// </summary>
		private DeviceType _Type = DeviceType.Unknown;

		public override DeviceType Type
		{
			get
			{
				return _Type;
			}
		}

		public HarmonyDatabaseComms(DeviceType type, IDatabaseConnectionFactory factory = null, IFileFactory devfactory = null) : base("mdb", type, factory, devfactory)
		{
			_Type = type;
		}

		/// <summary>
		/// The language whose translation matches the device's unique string, or "" when none does.
		/// </summary>
		public string UniqueStringToLanguageName(string str)
		{
			// The unique string goes in as a query parameter, not into the SQL text.
			DataTable table = ParameterQuery.Run(Factory, DatabasePath, "SELECT Languages.[Name] FROM Languages INNER JOIN Translations ON Languages.[ID] = Translations.LanguageID WHERE Translations.[Translation] = ?", str);
			return table.Rows.Count > 0 ? Convert.ToString(table.Rows[0][0]) : "";
		}

		public override DataTable GetCharacterisation(int key)
		{
			return ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM Characterisation WHERE ID = ?", key);
		}

		public override DataTable GetLinearization(int linKey)
		{
			return ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM Linearization WHERE ID = ?", linKey);
		}

		public override DataTable GetTemperatureCompensation(int tempCompKey)
		{
			return ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM TemperatureCompensation WHERE ID = ?", tempCompKey);
		}

		public DataTable GetIRLinearization(int irLinKey)
		{
			return ParameterQuery.Run(Factory, DatabasePath, "SELECT * FROM IRLinearization WHERE ID = ?", irLinKey);
		}

		public override List<GasItem> GetCharacterisationList(int filter = 0)
		{
			// Returns a new empty list whatever the filter is.
			return new List<GasItem>();
		}
	}
}
