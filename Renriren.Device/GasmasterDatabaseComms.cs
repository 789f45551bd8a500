/*
 * Gas database access for one panel device type, reading files with the pnl extension and adding a
 * table probe and a lookup from a translation back to its language.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace Renriren.Device
{
	public class GasmasterDatabaseComms : GasDatabaseComms
	{
		private DeviceType _Type = DeviceType.Unknown;

		public override DeviceType Type
		{
			get
			{
				return _Type;
			}
		}

		/// <summary>
		/// Treats the database as present unless the probe query throws.
		/// </summary>
		public override bool Exists
		{
			get
			{
				bool exists = true;
				try
				{
					Execute("SELECT TOP 1 * FROM Languages");
				}
				catch (Exception)
				{
					exists = false;
				}
				return exists;
			}
		}

		public GasmasterDatabaseComms(DeviceType type, IDatabaseConnectionFactory factory = null, IFileFactory devfactory = null) : base("pnl", type, factory, devfactory)
		{
			_Type = type;
		}

		/// <summary>
		/// Returns the first language having a translation equal to str, or an empty string when
		/// none matches.
		/// </summary>
		public string UniqueStringToLanguageName(string str)
		{
			string name = "";

			//	Get list of languages
			string SQL = "SELECT Languages.[Name] FROM Languages INNER JOIN Translations ON Languages.[ID] = Translations.LanguageID WHERE Translations.[Translation] = '" + str?.Replace("'", "''") + "'";
			if (Execute(SQL))
			{
				if (DataTable.Rows.Count > 0)
				{
					name = Convert.ToString(DataTable.Rows[0][0]);
				}
			}

			//	Return
			return name;
		}

		public override List<GasItem> GetCharacterisationList(int filter = 0)
		{
			return new List<GasItem>();
		}
	}
}
