using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Windows;

namespace Renriren.Device
{
    /// <summary>
    /// Implements the user database communications channel. User database contains all logs, setups and tracking details for devices
    /// </summary>
    public class UserDatabaseComms : DatabaseComms
    {
        /// <summary>
        /// Database version read by the last VersionCheck call. Stays 0 until VersionCheck has run
        /// against a local database.
        /// </summary>
        public int Version
        {
            get { return _Version; }
        }
        private int _Version = 0;

        /// <summary>
        /// Path to the user database .mdb file
        /// </summary>
        public static string UserDatabasePath;
        /// <summary>
        /// Schema version this build understands. VersionCheck compares the stored Version table
        /// value against it, so bump it together with any upgrade path.
        /// </summary>
        private const int CurrentVersion = 1;

        protected IDeviceFactory DevFactory;

        #region Construction
        /// <summary>
        /// A null device factory is replaced with a DeviceFactory. The database path is taken from
        /// the static UserDatabasePath, so that field must be set before this overload is used.
        /// </summary>
        public UserDatabaseComms(IDatabaseConnectionFactory dbFactory = null, IDeviceFactory devFactory = null)
            : base(dbFactory)
        {
            if (devFactory == null)
                DevFactory = new DeviceFactory();
            else
                DevFactory = devFactory;

            DatabasePath = UserDatabasePath;
        }

        /// <summary>
        /// Also overwrites the static UserDatabasePath, so every instance built later with the
        /// other constructor uses this path too.
        /// </summary>
        public UserDatabaseComms(string path, IDatabaseConnectionFactory dbFactory = null, IDeviceFactory devFactory = null)
            : this(dbFactory, devFactory)
        {
            UserDatabasePath = path;
            DatabasePath = path;
        }
        #endregion
        #region Database Upgrade
        /// <summary>
        /// Result of comparing the database version with the version the app expects.
        /// </summary>
        public enum VersionResult { Unrecoverable, UpgradeRequired, Current, Newer }

        /// <summary>
        /// Reads the stored version and classifies it against CurrentVersion. A missing Version
        /// table or a stored value of 0 gives Unrecoverable. With CurrentVersion = 1, a stored 2
        /// gives Newer. When DBFactory.IsServer is set, nothing is read, the result is Current and
        /// _Version keeps its previous value.
        /// </summary>
        public VersionResult VersionCheck()
        {
            VersionResult result = VersionResult.Current;                   // Ok unless we find otherwise...

            if (!DBFactory.IsServer)
            {
                // Only the first row of the Version table is used. If the query succeeds but
                // returns no rows, Rows[0] throws rather than falling through to Unrecoverable.
                if (Execute("SELECT Value FROM Version"))                   // If data exists in database
                    _Version = Convert.ToInt32(DataTable.Rows[0][0]);       // Get latest database version
                else
                    _Version = 0;                                           // There's no table, i.e. unrecoverable

                if (_Version == 0)                                          // Both of these pretty much mean the same thing - i.e. that there's no version - probably app access to a pre-2.0 database
                    result = VersionResult.Unrecoverable;
                else if (_Version < CurrentVersion)                         // If app is aware of a newer version of the database ...
                    result = VersionResult.UpgradeRequired;
                else if (_Version == CurrentVersion)                        // Both same - also fine
                    result = VersionResult.Current;
                else if (_Version > CurrentVersion)                         // If we're NEWER than the database version - need to stop *with warning*
                    result = VersionResult.Newer;
            }
            return result;
        }
        #endregion

        /// <summary>
        /// Provides a utility for getting the next ID in a table in the database. Used by other
        /// implementations in derived classes, especially datalogging comms where placing
        /// log data in the tables needs the next ID inserted into the Logs table and the LogData table.
        /// This saves a potentially costly roundtrip to the database and back when getting a record back
        /// and instead returns the bit of data we want to work with.
        /// </summary>
        /// <param name="table">The table to get info from.</param>
        /// <returns>ID as an integer.</returns>
        public int GetMaxID(string table = "Device")
        {
            int id = 0;
            // The table name is concatenated straight into the SQL, so callers must pass a real
            // table name. MAX over an empty table returns a null cell, which gives 0. A failed
            // query returns 0.
            if (Execute("SELECT MAX(ID) FROM " + table) && DataTable.Rows.Count > 0 && DataTable.Rows[0][0] != DBNull.Value)
                id = Convert.ToInt32(DataTable.Rows[0][0]);

            return id;
        }

        /// <summary>
        /// Doubles the quote character in a value that is placed within a quoted SQL string.
        /// </summary>
        /// <param name="value">The value to escape.</param>
        /// <param name="quote">The quote character delimiting the string.</param>
        /// <returns>The escaped value.</returns>
        private static string Escape(string value, string quote = "'")
        {
            // A null value stays null. Any other value has each quote doubled, e.g. O'Brien
            // becomes O''Brien, so it stays inside one SQL string literal. Pass the same quote
            // character that delimits the literal in the query.
            return value == null ? null : value.Replace(quote, quote + quote);
        }

        #region Exceptions
        public class NameNotFoundException : Exception
        {
            public NameNotFoundException(string name) :
                base("The specified device, \"" + name + "\" was not found in the database.") { }
        }

        public class UnknownDeviceTypeException : Exception
        {
            public UnknownDeviceTypeException() :
                base("Cannot open device, unknown device type.") { }
        }
        #endregion

        /// <summary>
        /// Provides a base class for database items giving a unique key, created time and device type.
        /// </summary>
        public class Info
        {
            public int Key { get; set; }
            public DateTime Created { get; set; }
            public DeviceType Type { get; set; }
        }

        /// <summary>
        /// The setup info class provides all the items that comprise an entry for a setup in the list of all setups.
        /// </summary>
        public class SetupInfo : Info
        {
            public string FileName { get; set; }
            public DateTime Modified { get; set; }
            public string Serial { get; set; }
            public string Version { get; set; }
        }

        /// <summary>
        /// Report list item.
        /// </summary>
        public class ReportInfo : Info
        {
            /// <summary>
            /// Backing fields keep whatever was assigned. Only the getters substitute "---" for
            /// null or empty.
            /// </summary>
            private string _Serial, _Firmware, _Serial2, _Firmware2;

            /// <summary>
            /// Device side 1 serial - if empty gives --- to avoid problems with in LINQ
            /// to Entities queries which frequently crash with empty fields. The actual value
            /// is stripped of spaces when it goes into the database (in stability tracking comms)
            /// so any spaces found must have come from elsewhere and are probable
            /// entered by a person!
            /// </summary>
            public string Serial
            {
                get
                {
                    return string.IsNullOrEmpty(_Serial) ? "---" : _Serial;
                }
                set
                {
                    _Serial = value;
                }
            }

            /// <summary>
            /// Device side 1 firmware - if empty gives --- to avoid problems with in LINQ
            /// to Entities queries which frequently crash with empty fields.
            /// </summary>
            public string Firmware
            {
                get
                {
                    return string.IsNullOrEmpty(_Firmware) ? "---" : _Firmware;
                }
                set
                {
                    _Firmware = value;
                }
            }

            /// <summary>
            /// Type of report.
            /// </summary>
            public int Report { get; set; }

            /// <summary>
            /// Device side 2 serial - if empty gives --- to avoid problems with in LINQ
            /// to Entities queries which frequently crash with empty fields.
            /// </summary>
            public string Serial2
            {
                get
                {
                    return string.IsNullOrEmpty(_Serial2) ? "---" : _Serial2;
                }
                set
                {
                    _Serial2 = value;
                }
            }

            /// <summary>
            /// Device side 2 firmware - if empty gives --- to avoid problems with in LINQ
            /// to Entities queries which frequently crash with empty fields.
            /// </summary>
            public string Firmware2
            {
                get
                {
                    return string.IsNullOrEmpty(_Firmware2) ? "---" : _Firmware2;
                }
                set
                {
                    _Firmware2 = value;
                }
            }

            /// <summary>
            /// Device side 2 type.
            /// </summary>
            public DeviceType Type2 { get; set; }
        }

        /// <summary>
        /// Types for the type property in LogInfo
        /// </summary>
        public enum LogType { EVENTS, DATA }

        /// <summary>
        /// The log info provides all the items that comprise an entry for a log in the list of all logs.
        /// </summary>
        public class LogInfo : Info
        {
            /// <summary>
            /// Gets or sets the log type.
            /// </summary>
            /// <value>The type.</value>
            public LogType LogType { get; set; }
            public string Serial { get; set; }
            public int Count { get; set; }
            public DateTime First { get; set; }
            public DateTime Last { get; set; }
        }

        /// <summary>
        /// Internally used class for storing simple linking details between a value in the database
        /// and a file version.
        /// </summary>
        public class DatabaseSet
        {
            public DateTime DateTime;
            public int Key;
            public string FW;

            public override string ToString()
            {
                return DateTime.ToString();
            }
        }
        /// <summary>
        /// Each selected column is copied onto the SetupInfo property of the same name through
        /// AppGlobals.SetValue, so the column list and the property names must stay in step. Key is
        /// set from ID first, and the ID column is also passed to SetValue.
        /// </summary>
        public List<UserDatabaseComms.Info> GetSetupInfos()
        {
            List<UserDatabaseComms.Info> _setupInfos = new List<UserDatabaseComms.Info>();

            // Build up query
            string sql = "SELECT FileName, Type, Created, Modified, ID , Serial, Version FROM Device";

            // Perform execution of query
            if (Execute(sql))
            {
                SetupInfo newInfoItem;
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                {
                    newInfoItem = new SetupInfo();             // New item to put into the list
                    newInfoItem.Key = Convert.ToInt32(dbRow["ID"]);
                    foreach (DataColumn col in DataTable.Columns)
                    {
                        var columnName = col.ColumnName;
                        AppGlobals.SetValue(newInfoItem, columnName, dbRow[columnName]);
                    }

                    _setupInfos.Add(newInfoItem);
                }
            }
            return _setupInfos;
        }
        public bool RenameSetup(int key, string newName)
        {
            bool result = false;

            // Build up query
            string sql = "UPDATE Device";
            // The key is an int, so only the new name needs escaping. Success means the statement
            // ran, not that a row with this ID existed.
            sql += " SET FileName = '" + Escape(newName) + "' WHERE ID = " + key;

            // Perform execution of query
            if (Execute(sql))
            {
                result = true;
            }
            return result;
        }

        public bool DeleteSetup(int key)
        {
            bool result = false;

            // Returns the result of DeleteEntry. True means the statement ran, not that a row was
            // removed.
            if (DeleteEntry(key, "Device"))
                result = true;
            else
                return false;

            return result;
        }

        /// <summary>
        /// This method checks if a record corresponding to the passed args exists.
        /// </summary>               
        public virtual bool ExistsInDatabase(string name, DeviceType type, ref int key)
        {
            if (name == null)
                return false;

            bool result = false;
            // Synthesise a SQL query to see if a record exists 
            string sql = "SELECT * FROM Device";

            // The SQL is appended to sql inside the Execute call. Type goes in as its integer
            // value.
            if (Execute(sql += (" WHERE FileName = '" + Escape(name) + "' AND " + "Type = " + ((int)type).ToString())))
            {
                if (DataTable.Rows.Count > 0)
                {
                    key = Convert.ToInt32(DataTable.Rows[0][0]);
                    result = true;
                }
            }
            return result;
        }

        /// <summary>
        /// Inserts a Device row and returns its ID, or -1 if the write fails. An empty fileName
        /// falls back to dev.FileName. Created and Modified are stored as a second count from
        /// AppGlobals.CalcSecs, not as DateTime values.
        /// </summary>
        public virtual int AddDevice(Device dev, string fileName = "")
        {
            int id = 0;
            if (string.IsNullOrEmpty(fileName))
                fileName = dev.FileName;

            List<ReadWriteObject> values = new List<ReadWriteObject>
            {
                new ReadWriteObject("[FileName]", fileName, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Type]", Convert.ToInt32(dev.Type), ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[Identifier]", dev.Identifier, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Serial]", dev.Serial, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Version]", dev.Version, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Manufacturer]", dev.Manufacturer, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Created]", AppGlobals.CalcSecs(DateTime.Now), ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[Modified]", AppGlobals.CalcSecs(DateTime.Now), ReadWriteObject.FieldType.NumberType)
            };

            string newID = id.ToString();
            if (WriteValuesToTable("Device", values, ref newID, true, "ID") == DatabaseResult.Success)
            {
                id = Convert.ToInt32(newID);
                // Looks the row up again by file name and type only when no new ID came back.
                if (id <= 0)
                    ExistsInDatabase(fileName, dev.Type, ref id);
            }
            else
            {
                // newID is still parsed before -1 is assigned, so a non-numeric value returned on
                // failure throws here.
                id = Convert.ToInt32(newID);
                id = -1;
            }

            return id;
        }

        /// <summary>
        /// Throws NameNotFoundException when no row matches name and type. Throws
        /// UnknownDeviceTypeException for a type with no case below, even though the row exists.
        /// Only the name is passed on to the factory, not the key that was found.
        /// </summary>
        public virtual Device GetDevice(string name, DeviceType type)
        {
            Device returnDevice = null;
            int key = -1;

            if (ExistsInDatabase(name, type, ref key))
            {
                switch (type)
                {
                    case DeviceType.T4:
                        returnDevice = DevFactory.GetDevice<T4>(name);
                        break;
                    case DeviceType.GasPro:
                        returnDevice = DevFactory.GetDevice<GasPro>(name);
                        break;
                    case DeviceType.XgardIQ:
                        returnDevice = DevFactory.GetDevice<IQ>(name);
                        break;
                    case DeviceType.IREX:
                        returnDevice = DevFactory.GetDevice<IREX>(name);
                        break;
                    case DeviceType.IRmax:
                        returnDevice = DevFactory.GetDevice<IRmax>(name);
                        break;
                    default:
                        throw new UnknownDeviceTypeException();
                }
            }
            else
                throw new NameNotFoundException(name);

            return returnDevice;
        }

        public List<string> GetSetupNames()
        {
            List<string> result = new List<string>();

            string sql = "SELECT FileName FROM Device";
            if (Execute(sql))
            {
                foreach (DataRow dbRow in DataTable.Rows)
                    result.Add(Convert.ToString(dbRow[0]));
            }
            return result;
        }

        /// <summary>
        /// Returns CalLevel, PreCalReading, PostCalReading and CrossCalLevel from the newest
        /// matching calibration item created in the last 24 hours. The list is empty if there is
        /// none. ReportType 2 and Result 0 are the filter values the query relies on. A null cell
        /// makes Convert.ToSingle throw.
        /// </summary>
        public List<float> GetLatestSensorCalibration(string serial, string gasName, int calDue)
        {
            List<float> result = new List<float>();

            string sql = "SELECT ReportCal_Item.CalLevel, ReportCal_Item.PreCalReading, ReportCal_Item.PostCalReading, ReportCal_Item.CrossCalLevel ";
            sql += "FROM ReportCal_Item INNER JOIN Reports ON ReportCal_Item.ReportKey = Reports.[ID] ";
            sql += "WHERE Reports.DeviceSerial = '" + Escape(serial) + "' AND Reports.ReportType = 2 ";
            sql += "AND ReportCal_Item.GasName = '" + Escape(gasName) + "' AND ReportCal_Item.Result = 0 ";
            sql += "AND ReportCal_Item.CalDue = " + calDue.ToString() + " ";
            // The cut-off is now minus one day, in the same CalcSecs units as Reports.Created. A
            // calibration done yesterday afternoon still counts when checked this morning.
            sql += "AND Reports.Created > " + AppGlobals.CalcSecs(DateTime.Now.AddDays(-1)).ToString();  //  eg calibrated earlier in day
            sql += " ORDER BY Reports.Created DESC";                                                    // get latest report

            if (Execute(sql))
            {
                if (DataTable.Rows.Count > 0)                   // If at least one report
                {
                    result.Add(Convert.ToSingle(DataTable.Rows[0][0]));
                    result.Add(Convert.ToSingle(DataTable.Rows[0][1]));
                    result.Add(Convert.ToSingle(DataTable.Rows[0][2]));
                    result.Add(Convert.ToSingle(DataTable.Rows[0][3]));
                }
            }
            return result;
        }
        /// <summary>
        /// Same 24-hour window as the calibration lookup, using ReportType 3 and item Result 15.
        /// Returns BumpType and BumpCriteria as raw cell values, which may be DBNull, or an empty
        /// list.
        /// </summary>
        public List<object> GetLatestSensorBumpTest(string serial, string gasName, int bumpDue)
        {
            List<object> result = new List<object>();

            string sql = "SELECT ReportBump_Item.BumpType, ReportBump_Item.BumpCriteria FROM ReportBump_Item ";
            sql += "INNER JOIN Reports ON ReportBump_Item.ReportKey = Reports.[ID] ";
            sql += "WHERE Reports.DeviceSerial = '" + Escape(serial) + "' AND Reports.ReportType = 3 ";
            sql += "AND ReportBump_Item.GasName = '" + Escape(gasName) + "' AND ReportBump_Item.Result = 15 ";
            sql += "AND ReportBump_Item.BumpDue = " + bumpDue.ToString() + " ";
            sql += "AND Reports.Created > " + AppGlobals.CalcSecs(DateTime.Now.AddDays(-1)).ToString();  //  eg calibrated earlier in day
            sql += " ORDER BY Reports.Created DESC";                                                    // get latest report

            if (Execute(sql))
            {
                if (DataTable.Rows.Count > 0)                   // If at least one report
                {
                    result.Add(DataTable.Rows[0][0]);
                    result.Add(DataTable.Rows[0][1]);
                }
            }
            return result;
        }
        /// <summary>
        /// Deletes an entry using a key value from a device or log table.
        /// </summary>
        /// <param name="key">Value.</param>
        /// <param name="table">A string representing a table name.</param>
        private bool DeleteEntry(int key, string table)
        {
            // Perform execution of query
            return Execute("DELETE FROM " + table + " WHERE ID = " + key);
        }

        /// <summary>
        /// Rows with a null Type, DeviceSerial, DeviceType or ID are skipped. A null or negative
        /// FirstLog becomes 0 before CalcDate.
        /// </summary>
        public List<Info> GetLogInfos()
        {
            List<Info> _logInfos = new List<Info>();

            // Build up query
            string sql = "Select [Type], DeviceSerial, DeviceType, FirstLog, ID FROM Logs";
            // On a server connection the table becomes LogsTest.
            if (DBFactory.IsServer)
                sql += "Test";

            // Perform execution of query
            if (Execute(sql))
            {
                LogInfo newInfoItem;
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                {
                    if (dbRow[0] == DBNull.Value)               // For some older instances of
                        continue;                               // MeasurePro some log records are
                    if (dbRow[1] == DBNull.Value)               // incomplete due to a bug, and
                        continue;                               // they do not all have all the proper
                    if (dbRow[2] == DBNull.Value)               // values. So check those values
                        continue;                               // exist or we'll crash.
                    if (dbRow[4] == DBNull.Value)               // -----------------------
                        continue;
                    int firstLogSecs = 0;
                    if (dbRow[3] != DBNull.Value)               // Need to check if these are valid
                    {                                           // values because a) the value for
                        if (Convert.ToInt32(dbRow[3]) >= 0)     // some is DBNull or b) some are out of
                                                                // range and that kills the app.
                            if ((int)dbRow[3] <= Int32.MaxValue)
                                firstLogSecs = Convert.ToInt32(dbRow[3]);
                    }

                    newInfoItem = new LogInfo();                                // New item to put into the list
                    // These direct casts need the cells to come back boxed as int. A cell of
                    // another numeric type throws InvalidCastException.
                    newInfoItem.LogType = (LogType)dbRow[0];                    // Later we must use this when
                    newInfoItem.Serial = dbRow[1].ToString().Trim();            // loading as matching to a comms
                    newInfoItem.Type = (DeviceType)dbRow[2];                    // channel
                    newInfoItem.First = AppGlobals.CalcDate(firstLogSecs);                // This is a new field only supported for Pulsar so far
                    newInfoItem.Key = Convert.ToInt32(dbRow[4]);
                    _logInfos.Add(newInfoItem);
                }
            }
            return _logInfos;
        }

        /// <summary>
        /// The Logs row is deleted before its LogData rows. If the second statement fails, LogData
        /// rows are left with no parent log and false is returned. The two deletes do not run in
        /// one transaction.
        /// </summary>
        public bool DeleteLog(int key)
        {
            bool result = true;
            if (DeleteEntry(key, "Logs"))
            {
                // ...and the log data as well
                string sql = "DELETE FROM LogData";
                if (!Execute(sql += (" WHERE LogKey = " + key)))
                    return false;
            }
            else
                return false;

            return result;
        }
        /// <summary>
        /// Gets the logs from the LogData table for a given ID.
        /// </summary>
        /// <param name="id">The ID of a log.</param>
        /// <returns>A list of strings.</returns>
        public List<string> GetLogs(int id)
        {
            List<string> result = new List<string>();

            // Build up query
            string sql = "Select Raw FROM LogData WHERE LogKey = " + id + " ORDER BY ID ASC";
            // On a server connection the rows are read from LogDataTest instead.
            if (DBFactory.IsServer)
                sql = "Select Raw FROM LogDataTest WHERE LogKey = " + id + " ORDER BY ID ASC";

            // Perform execution of query
            if (Execute(sql))
            {
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                    result.Add(dbRow[0].ToString().Trim());
            }
            return result;
        }

        /// <summary>
        /// Support for Harmony base DSC downloading which can have several logs for each serial and we need to download the lot.
        /// </summary>
        /// <param name="serial"></param>
        /// <returns></returns>
        public List<string> GetLogsBySerial(string serial)
        {
            List<string> result = new List<string>();

            string sql = "Select LogData.Raw FROM Logs INNER JOIN LogData On Logs.ID = LogData.LogKey WHERE LogData.LogKey In " +
                "(Select Logs.ID FROM Logs WHERE (Logs.DeviceSerial = \"" + Escape(serial, "\"") + "\") And (Logs.Type = 1)) ORDER BY Logs.ID ASC";
            if (DBFactory.IsServer)
                sql = "Select LogDataTest.Raw FROM LogsTest INNER JOIN LogDataTest On LogsTest.ID = LogDataTest.LogKey WHERE LogDataTest.LogKey In " +
                "(Select LogsTest.ID FROM LogsTest WHERE (LogsTest.DeviceSerial = \"" + Escape(serial, "\"") + "\") And (Type = 1)) ORDER BY LogsTest.ID ASC";

            // Perform execution of query
            if (Execute(sql))
            {
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                    result.Add(dbRow[0].ToString().Trim());
            }
            return result;
        }

        /// <summary>
        /// Gets the logs from the LogData table for a given ID bounded by start/end times.
        /// </summary>
        /// <param name="id">The ID of a log.</param>
        /// <param name="dtStart">Start date/time.</param>
        /// <param name="dtEnd">End date/time.</param>
        /// <returns>A list of strings.</returns>
        public List<string> GetLogs(int id, DateTime dtStart, DateTime dtEnd)
        {
            List<string> result = new List<string>();

            // Build up query
            string sql = "Select Raw FROM LogData";
            if (Execute(sql += (" WHERE ((LogKey = " + id + ")" + " And " + "(Time >= " + AppGlobals.CalcSecs(dtStart) + ")" + " And "
                + "(Time <= " + AppGlobals.CalcSecs(dtEnd) + ")" + ") ORDER BY ID ASC")))
            {
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                    result.Add(dbRow[0].ToString().Trim());
            }
            return result;
        }

        /// <summary>
        /// Filters on the Logs serial and device type and on the LogData time, with both time
        /// bounds inclusive. The log Type is not used as a filter here.
        /// </summary>
        public List<string> GetEvtLogsForData(string serial, int type, DateTime dtStart, DateTime dtEnd)
        {
            List<string> result = new List<string>();

            string logsTable = "Logs", logDataTable = "LogData";
            string sql = "Select Raw FROM " + logsTable + " INNER JOIN " + logDataTable + " On " + logsTable + ".ID = " + logDataTable + ".LogKey " +
                "WHERE ((" + logsTable + ".DeviceSerial = '" + Escape(serial) + "') AND (" + logsTable + ".DeviceType = " + type + ")) AND " +
                "((" + logDataTable + ".Time >= " + AppGlobals.CalcSecs(dtStart) + ") AND (" + logDataTable + ".Time <= " + AppGlobals.CalcSecs(dtEnd) + ")) " +
                "ORDER BY " + logDataTable + ".ID ASC";

            if (Execute(sql))
            {
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                    result.Add(dbRow[0].ToString().Trim());
            }
            return result;
        }
        /// <summary>
        /// Gets the crc associated with a log from the database.
        /// </summary>
        /// <returns>The log CRC.</returns>
        /// <param name="id">Database ID.</param>
        public ushort GetLogCRC(int id)
        {
            ushort result = 0;
            string logsTable = "Logs";
            string sql = "SELECT Verify FROM " + logsTable + " WHERE ID = " + id;

            if (Execute(sql))
            {
                result = DataTable.Rows[0][0] == DBNull.Value ? (ushort)0 : (ushort)Convert.ToInt32(DataTable.Rows[0][0]);
            }
            return result;
        }

        /// <summary>
        /// Downloads the unit assiciated with the given log. used by Harmony.
        /// </summary>
        /// <returns>The log unit.</returns>
        /// <param name="id">Identifier.</param>
        public string GetLogUnit(int id)
        {
            string result = "";
            string logsTable = "Logs";
            string sql = "SELECT DeviceUnit FROM " + logsTable + " WHERE ID = " + id.ToString();

            if (Execute(sql))
            {
                result = DataTable.Rows[0][0].ToString().Trim();
            }
            return result;
        }

        public List<Info> GetReportInfos()
        {
            List<Info> _reportInfos = new List<Info>();

            // Build up query
            string table = "Reports";

            // Perform execution of query
            if (Execute("SELECT DeviceSerial, DeviceType, DeviceFirmware, "
            + "ReportType, Created, DeviceSerial2, DeviceType2, DeviceFirmware2, ID" + " FROM " + table))
            {
                ReportInfo newInfoItem;
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                {
                    newInfoItem = new ReportInfo();                         // New item to put into the list
                    newInfoItem.Serial = dbRow[0].ToString().Trim();
                    // The direct cast needs DeviceType to come back as a boxed int. A null Serial
                    // or Firmware becomes "", which the ReportInfo getters then show as "---".
                    newInfoItem.Type = (DeviceType)dbRow[1];
                    newInfoItem.Firmware = dbRow[2].ToString().Trim();
                    newInfoItem.Report = Convert.ToInt32(dbRow[3]);
                    newInfoItem.Created = AppGlobals.CalcDate(dbRow[4]);
                    newInfoItem.Serial2 = Convert.IsDBNull(dbRow[5]) ? "---" : dbRow[5].ToString().Trim();
                    // A null side-2 type becomes DeviceType 0. The value goes through ToString and
                    // back to int to cope with whatever type the cell holds.
                    newInfoItem.Type2 = (DeviceType)(Convert.IsDBNull(dbRow[6]) ? 0 : Convert.ToInt32(dbRow[6].ToString().Trim()));
                    newInfoItem.Firmware2 = Convert.IsDBNull(dbRow[7]) ? "---" : dbRow[7].ToString().Trim();
                    newInfoItem.Key = Convert.IsDBNull(dbRow[8]) ? 0 : Convert.ToInt32(dbRow[8].ToString().Trim());
                    _reportInfos.Add(newInfoItem);
                }
            }
            return _reportInfos;
        }

        /// <summary>
        /// Returns null when no report has this key. Key is copied from the argument, since ID is
        /// not selected.
        /// </summary>
        public ReportInfo GetReport(int key)
        {
            ReportInfo result = null;

            // Build up query
            string table = "Reports";

            // Perform execution of query
            string sql = "SELECT DeviceSerial, DeviceType, DeviceFirmware, " +
                "ReportType, Created, DeviceSerial2, DeviceType2, DeviceFirmware2" + " FROM " + table + " WHERE [ID] = " + key;

            if (Execute(sql))
            {
                ReportInfo newInfoItem;
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                {
                    newInfoItem = new ReportInfo();                     // New item to put into the list
                    newInfoItem.Serial = dbRow[0].ToString().Trim();
                    newInfoItem.Type = (DeviceType)dbRow[1];
                    newInfoItem.Firmware = dbRow[2].ToString().Trim();
                    newInfoItem.Report = Convert.ToInt32(dbRow[3]);
                    newInfoItem.Created = AppGlobals.CalcDate(dbRow[4]);
                    newInfoItem.Serial2 = Convert.IsDBNull(dbRow[5]) ? "---" : dbRow[5].ToString().Trim();
                    newInfoItem.Type2 = (DeviceType)(Convert.IsDBNull(dbRow[6]) ? 0 : Convert.ToInt32(dbRow[6].ToString().Trim()));
                    newInfoItem.Firmware2 = Convert.IsDBNull(dbRow[7]) ? "---" : dbRow[7].ToString().Trim();
                    newInfoItem.Key = key;
                    result = newInfoItem;
                }
            }
            return result;
        }

        /// <summary>
        /// Deletes the report and then its FGA data, bump items and calibration items in turn. It
        /// stops at the first failing statement, leaving the later tables untouched. The deletes do
        /// not run in one transaction.
        /// </summary>
        public bool DeleteReport(int key)
        {
            if (DeleteEntry(key, "Reports"))
            {
                // ...and the report data as well
                if (!Execute("DELETE FROM ReportFGA_Data " + " WHERE ReportKey = " + key))
                    return false;
                else
                {
                    // ...and the bump data as well
                    string table1 = "ReportBump_Item", table2 = "ReportCal_Item";   // To avoid silly line length non-readable lines
                    string t = @"DELETE FROM " + table1 + " WHERE ReportKey = " + key;
                    if (!Execute(t))
                        return false;

                    // ...and the cal data as well
                    t = @"DELETE FROM " + table2 + " WHERE ReportKey = " + key;
                    if (!Execute(t))
                        return false;
                }
            }
            else
                return false;
            return true;
        }
        /// <summary>
        /// Matches on the exact Created value, so timeInt must be in the same CalcSecs units as
        /// stored. Any query failure reads as "not found".
        /// </summary>
        public bool ReportExists(string serial, int devType, int timeInt, SprintEnums.SprintLogType rptType)
        {
            bool result = false;

            string sqlQuery = "SELECT * FROM Reports WHERE DeviceSerial = '" + Escape(serial) + "' AND DeviceType = " + devType.ToString() +
                " AND Created = " + timeInt.ToString() + " AND ReportType = " + ((int)rptType).ToString();
            if (Execute(sqlQuery))
            {
                result = DataTable.Rows.Count > 0;
            }
            else
                result = false;

            return result;
        }
        /// <summary>
        /// Looks up by catalog number stored as text in DeviceFirmware2, not by serial, so the
        /// serial argument is not used.
        /// </summary>
        public bool ReportExists(string serial, int devType, int timeInt, int rptType, int catalog)
        {
            bool result = false;

            string sqlQuery = "SELECT * FROM Reports WHERE DeviceFirmware2 = '" + catalog.ToString() + "' AND DeviceType = " + devType.ToString() +
                " AND Created = " + timeInt.ToString() + " AND ReportType = " + ((int)rptType).ToString();
            if (Execute(sqlQuery))
            {
                result = DataTable.Rows.Count > 0;
            }
            else
                result = false;

            return result;
        }
        /// <summary>
        /// An actionID of 0 returns true without writing anything. A null device is logged with
        /// serial "---" and DeviceType.Unknown. User and Network come from the current Windows
        /// account.
        /// </summary>
        public bool AddServiceEvent(int actionID, int eventID, string dataStrID, Device device)
        {
            if (actionID == 0)
                return true;

            bool result = false;
            int row = 0;

            string serial = device == null ? "---" : device.Serial;
            DeviceType type = device == null ? DeviceType.Unknown : device.Type;

            List<ReadWriteObject> newRecordData = new List<ReadWriteObject>
            {
                new ReadWriteObject("[Action]", actionID, ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[User]", Environment.UserName, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Network]", Environment.UserDomainName, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Serial]", serial, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[DevType]", Convert.ToInt32(type), ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[Data]", dataStrID, ReadWriteObject.FieldType.StringType),
                new ReadWriteObject("[Event]", eventID, ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[DateTime]", AppGlobals.CalcSecs(DateTime.Now), ReadWriteObject.FieldType.NumberType),
                new ReadWriteObject("[Check]", 0, ReadWriteObject.FieldType.NumberType)
            };

            string newRow = row.ToString();
            result = WriteValuesToTable("Service", newRecordData, ref newRow, true, "ID") == DatabaseResult.Success;
            // The new row ID is parsed but not returned to the caller.
            row = Convert.ToInt32(newRow);
            return result;
        }
        public List<ServiceEvent> GetServiceEvents()
        {
            List<ServiceEvent> result = new List<ServiceEvent>();

            if (Execute("SELECT [ID], [Action], [User], [Network], [Serial], [DevType], [Data], [Event], [DateTime], [Check] FROM Service"))
            {
                ServiceEvent item;
                foreach (DataRow dbRow in DataTable.Rows)       // Process the query results
                {
                    item = new ServiceEvent();
                    item.ID = Convert.ToInt32(dbRow[0]);
                    item.ActionID = Convert.ToInt32(dbRow[1]);
                    item.User = dbRow[2].ToString().Trim();
                    item.Network = dbRow[3].ToString().Trim();
                    item.Serial = dbRow[4].ToString().Trim();
                    item.DevType = Convert.ToInt32(dbRow[5]);
                    item.Data = dbRow[6].ToString().Trim();
                    item.EventID = Convert.ToInt32(dbRow[7]);
                    item.DateTime = AppGlobals.CalcDate(dbRow[8]);
                    item.Check = Convert.ToInt32(dbRow[9]);
                    result.Add(item);
                }
            }
            return result;
        }
        /// <summary>
        /// Unlike the other queries, the values are escaped inline, so a null argument throws
        /// NullReferenceException. Newlines in the address are stored as a literal backslash-n
        /// sequence. All FGA data rows for the report are updated.
        /// </summary>
        public bool UpdateSprintCustomer(int key, string name, string address, string loc, string @ref, string phone)
        {
            bool result = false;
            string sql = @"UPDATE ReportFGA_Data" + " SET CustomerName = " + @"'" + name.Replace("'", "''") + "', CustomerAddress = " + @"'" + address.Replace("'", "''").Replace(Environment.NewLine, @"\n") + "', CustomerPhone = " + @"'" + phone.Replace("'", "''") + "', Location = " + @"'" + loc.Replace("'", "''") + "', Reference = " + @"'" + @ref.Replace("'", "''") + "'" +
                " WHERE " + "ReportKey = " + key;

            result = Execute(sql);
            return result;
        }

        /// <summary>
        /// Represents an entry in the Service table of the user database.
        /// </summary>
        public class ServiceEvent
        {
            public int ID;
            public int ActionID;
            public int EventID;
            public string User;
            public string Network;
            public int DevType;
            public string Serial;
            public string Data;
            public DateTime DateTime;
            public int Check;
        }
        /// <summary>
        /// Returns a list of battery info containing details of all batteries ever used in the Harmony DSC
        /// </summary>
        /// <returns></returns>
        public List<BatteryInfo> GetBatteryDetails()
        {
            List<BatteryInfo> result = new List<BatteryInfo>();

            // Build up query
            string sql = "SELECT ID, Serial, Type, Created, AgeScaler, Used FROM Harmony_BatteryDetails";

            // Perform execution of query
            if (Execute(sql))
            {
                BatteryInfo newInfoItem;
                foreach (DataRow dbRow in DataTable.Rows)               // Process the query results
                {
                    newInfoItem = new BatteryInfo();                    // New item to put into the list
                    newInfoItem.Key = Convert.ToInt32(dbRow["ID"]);
                    foreach (DataColumn col in DataTable.Columns)
                    {
                        var columnName = col.ColumnName;
                        AppGlobals.SetValue(newInfoItem, columnName, dbRow[columnName]);
                    }
                    result.Add(newInfoItem);
                }
            }
            return result;
        }

        /// <summary>
        /// Adds battery details to the database
        /// </summary>
        /// <param name="info"></param>
        public int AddBatteryDetails(BatteryInfo info)
        {
            int row = 0;
            List<ReadWriteObject> values = new List<ReadWriteObject>();

            values.Add(new ReadWriteObject("[Serial]", info.Serial, ReadWriteObject.FieldType.StringType));
            values.Add(new ReadWriteObject("[Type]", Convert.ToInt32(info.Type), ReadWriteObject.FieldType.NumberType));
            values.Add(new ReadWriteObject("[Created]", AppGlobals.CalcSecs(DateTime.Now), ReadWriteObject.FieldType.NumberType));
            values.Add(new ReadWriteObject("[AgeScaler]", info.AgeScaler, ReadWriteObject.FieldType.NumberType));
            values.Add(new ReadWriteObject("[Used]", 0, ReadWriteObject.FieldType.NumberType));

            string newKey = row.ToString();
            if (WriteValuesToTable("Harmony_BatteryDetails", values, ref newKey, true, "ID") != DatabaseResult.Success)
            {
                // newKey is still parsed before -1 is assigned, so a non-numeric value returned on
                // failure throws here.
                row = Convert.ToInt32(newKey);
                row = -1;
            }
            else
                row = Convert.ToInt32(newKey);

            return row;
        }

        /// <summary>
        /// battery info class just packs it all in one bundle
        /// </summary>
        public class BatteryInfo : Info
        {
            public string Serial { get; set; }
            public float AgeScaler { get; set; }
            public int Used { get; set; }
        }
    }
}
