/*
 * Finds gas device database files on disk and reads language and translation data through the
 * inherited Execute call and its shared DataTable. The constructor scans FolderPath through the
 * static FileFactory, parses each file's version from its name, and points DatabasePath at the
 * highest version; on a server it uses the device type name instead. Derived classes supply the
 * device type, the characterisation list and any characterisation, compensation or linearisation
 * tables. Each query reads its rows from DataTable before the next Execute replaces them.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;

namespace Renriren.Device
{
	public abstract class GasDatabaseComms : DatabaseComms
	{
		#region Database telemetry

		/// <summary>
		/// One database file found on disk; the version text comes from the file name, so a file
		/// named 'TypeName V2.10.pnl' gives Version 'V2.10'.
		/// </summary>
		public class DatabaseFile
		{
			public string Path { get; set; }
			public DeviceType Type { get; set; }
			public string Version { get; set; }

			/// <summary>
			/// Strips every V and takes the number before the first dot, so 'V2.10' gives 2; text
			/// without a V gives int.MaxValue, and a V with a non-numeric major gives 0 because
			/// TryParse writes 0 on failure.
			/// </summary>
			public int VersionMajor
			{
				get
				{
					int val = int.MaxValue;
					if (Version != null && Version.Contains("V"))
					{
						string[] parts = Version.Replace("V", "").Split('.');
						int.TryParse(parts[0]?.ToString(), out val);
					}
					return val;
				}
			}
			/// <summary>
			/// Parses the part after the first dot as a number, so 'V2.10' gives 10 and ranks above
			/// 'V2.9', which gives 9; text without a V gives int.MaxValue.
			/// </summary>
			public int VersionMinor
			{
				get
				{
					int val = int.MaxValue;
					if (Version != null && Version.Contains("V"))
					{
						string[] parts = Version.Replace("V", "").Split('.');
						// A version with no dot, such as "V3", has no second part and gives minor 0.
						int.TryParse(parts.ElementAtOrDefault(1), out val);
					}
					return val;
				}
			}
		}

		#endregion Database telemetry

		#region Gas items

		public class GasItemBase
		{
		}

		public class GasItem : GasItemBase
		{
			public int ID { get; set; }
			public string Name { get; set; }
			public float Range { get; set; }
			public string Unit { get; set; }
			public ushort Version { get; set; }
			public string SensorName { get; set; }
			public int FilterType { get; set; }
			public int UID { get; set; }
			public int ChannelIndex { get; set; } = -1;
		}

		public class DualGasItem : GasItemBase
		{
			public GasItem Primary;
			public GasItem Secondary;
		}

		#endregion Gas items

		/// <summary>
		/// Shared by every instance and by the static file search, and created lazily through
		/// FileFactory.
		/// </summary>
		protected static IFileFactory _FileFactory = null;

		public abstract DeviceType Type { get; }
		public abstract List<GasItem> GetCharacterisationList(int filter = 0);

		#region Standard database queries

		/// <summary>
		/// Runs two queries: the language row's name and issue, then every string joined to its
		/// translation for that language, ordered by string ID. An ID with no language row leaves
		/// name and issue unset but still runs the string query. English and Translation are both
		/// filled from the translation column.
		/// </summary>
		public Device.LanguageData GetLanguage(int langID)
		{
			//	Method to get configurator string translations from the Panel database

			string tblStrings = "Strings";
			string tblTranslations = "Translations";
			string tblLanguages = "Languages";
			string SQL = "";

			//	Find details of the language
			Device.LanguageData lang = new Device.LanguageData(null);
			//		Query the database
			SQL = "SELECT Name, Issue FROM " + tblLanguages + " WHERE ID=" + langID;
			if (Execute(SQL) && DataTable.Rows.Count > 0)
			{
				lang.Name = Convert.ToString(DataTable.Rows[0][0]);
				lang.Issue = Convert.ToInt32(DataTable.Rows[0][1]);
			}

			SQL = "SELECT " + tblStrings + ".ID, " + tblStrings + ".[Description], " + tblStrings + ".[MaxLength], " + tblTranslations + ".[Translation] ";
			SQL += "FROM " + tblStrings + " INNER JOIN ";
			SQL += tblTranslations + " ON " + tblStrings + ".ID=" + tblTranslations + ".StringID ";
			SQL += "WHERE " + tblTranslations + ".LanguageID=" + langID + " ";
			SQL += "ORDER BY " + tblStrings + ".ID ASC";
			if (Execute(SQL) && DataTable.Rows.Count > 0)
			{
				foreach (DataRow dr in DataTable.Rows)
				{
					lang.Strings.Add(new LanguageString()
					{
						ID = Convert.ToInt32(dr[0]),
						Description = dr[1].ToString(),
						MaxLength = Convert.ToInt32(dr[2]),
						English = dr[3].ToString(),
						Translation = dr[3].ToString()
					});
				}
			}

			return lang;
		}
		public Device.LanguageData GetLanguage(string name)
		{
			//	Method to get configurator string translations from the Panel database

			//	Find details of the language
			int langID = -1;
			//		Query the database
			string SQL = "SELECT ID FROM Languages WHERE Name = '" + name?.Replace("'", "''") + "'";
			if (Execute(SQL) && DataTable.Rows.Count > 0)
			{
				langID = Convert.ToInt32(DataTable.Rows[0][0]);
			}
			return GetLanguage(langID);
		}
		public List<LanguageInfo> GetLanguages()
		{
			List<LanguageInfo> languages = new List<LanguageInfo>();
			string SQL = "SELECT ID, Name FROM Languages ORDER BY Name ASC";
			if (Execute(SQL) && DataTable.Rows.Count > 0)
			{
				foreach (DataRow row in DataTable.Rows)
				{
					languages.Add(new LanguageInfo()
					{
						ID = Convert.ToInt32(row[0]),
						Name = row[1].ToString(),
						Type = Type,
					});
				}
			}
			return languages;
		}

		/// <summary>
		/// Ignores certification by default and forwards to the single-key overload, which throws
		/// unless overridden.
		/// </summary>
		public virtual DataTable GetCharacterisation(int key, int certification) { return GetCharacterisation(key); }
		public virtual DataTable GetCharacterisation(int key) { throw new NotImplementedException(); }
		public virtual DataTable GetTemperatureCompensation(int tempCompKey) { throw new NotImplementedException(); }
		public virtual DataTable GetLinearization(int linKey) { throw new NotImplementedException(); }

		#endregion Standard database queries

		#region Database file finding

		public DatabaseFile FileDetails { get; set; }

		public static string FolderPath { get; set; }

		/// <summary>
		/// Assigning null installs a new default FileFactory, so the getter never returns null.
		/// </summary>
		public static IFileFactory FileFactory
		{
			get
			{
				if (_FileFactory == null)
				{
					_FileFactory = new FileFactory();
				}
				return _FileFactory;
			}
			set
			{
				if (value == null)
				{
					_FileFactory = new FileFactory();
				}
				else
				{
					_FileFactory = value;
				}
			}
		}

		/// <summary>
		/// Sets the shared file factory only if none exists yet, so the first constructor's
		/// fFactory, or a default when it is null, stays in use for later instances. Off a server,
		/// if no file matches, FileDetails and DatabasePath are left as they were.
		/// </summary>
		public GasDatabaseComms(string ext, DeviceType type, IDatabaseConnectionFactory connFactory = null, IFileFactory fFactory = null) : base(connFactory)
		{
			if (_FileFactory == null)
			{
				FileFactory = fFactory;
			}
			if (Factory.IsServer)
			{
				//	No database file is needed on a server
				FileDetails = null;
				DatabasePath = type.ToString();
			}
			else
			{
				List<DatabaseFile> files = GetDatabaseFiles(ext, type);
				DatabaseFile bestVersion = null;
				if (files.Count > 0)
				{
					bestVersion = files.First();
					// Strict comparisons keep the earliest file on a tie; for V2.9 and V2.10 the
					// majors match and minor 10 beats 9.
					foreach (DatabaseFile file in files)
					{
						//		Compare major version
						if (file.VersionMajor > bestVersion.VersionMajor)
						{
							bestVersion = file;
						}
						//			Compare minor version only when major are equal
						else if (file.VersionMajor == bestVersion.VersionMajor && file.VersionMinor > bestVersion.VersionMinor)
						{
							bestVersion = file;
						}
					}
					//	Use the highest version found
					FileDetails = bestVersion;
					DatabasePath = FileDetails.Path;
				}
			}
		}

		public virtual bool Exists
		{
			get
			{
				return true;
			}
		}

		/// <summary>
		/// Splits each matching file name at spaces into type name and version, so 'TypeName V3.2'
		/// yields 'TypeName' and 'V3.2'. DeviceType.Unknown accepts every type, and a missing
		/// folder gives an empty list.
		/// </summary>
		public static List<DatabaseFile> GetDatabaseFiles(string ext, DeviceType type = DeviceType.Unknown)
		{
			//	Method to check the installation location for an instance of the Data access file

			//	Suitable candidates
			List<DatabaseFile> files = new List<DatabaseFile>();

			//	Directory preparations for scanning
			DirectoryInfo diParent = FileFactory.GetFolderInfo(FolderPath);
			string fileExt = "." + ext;
			if (diParent == null)
			{
				return files;
			}

			foreach (FileSystemInfo file in diParent.GetFileSystemInfos("*" + fileExt))
			{
				// Replace removes every occurrence of the extension text in the name, not only the
				// trailing one.
				string nameNoExt = file.Name.Replace(fileExt, "");
				string name = nameNoExt.Split(' ')[0];
				string version = nameNoExt.Split(' ')[1];

				if (type != DeviceType.Unknown)
				{
					if (type.ToString() != name)
					{
						continue;
					}
				}

				DatabaseFile dbFile = new DatabaseFile()
				{
					Path = file.FullName,
					Type = (DeviceType)Enum.Parse(typeof(DeviceType), name),
					Version = version
				};
				files.Add(dbFile);
			}

			return files;
		}

		#endregion Database file finding
	}
}
