using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.Data.OleDb;
using System.Data.Odbc;
using System.Linq;
using System;
using System.Globalization;

using Renriren.Device.My;

namespace Renriren.Device
{
	// Handler class for communication with any database type,
    // supports MS Access (.mdb, .accdb) and Microsoft SQL Server
	public class DatabaseComms
	{
		// Constructor, factory for the database is required as any child
		// class whether that be Read or Write will require an instance
		// of this class to operate. The type of database is specified and
		// set to have an argument that is passed in. If no parameter is
		// passed then a default program value is set
		public DatabaseComms(IDatabaseConnectionFactory factory = null)
		{
			if (factory == null)
				this.Factory = AppGlobals.DefaultDBFactory;
			else
				this.Factory = factory;
		}

		#region VARIABLES AND PROPERTIES
		
		// Identifier used for executing a table's next row
		private int TableIndex = 0;
		
		// Event handler for a command failed
		public event EventHandler<DatabaseCommsFailedEventArgs> CommandFailed;

		// Database connection object used for communication
		protected DbConnection DB { get; set; }

		// Arguments object for passing parameters to DatabaseCommsFailedEventHandler
		public class DatabaseCommsFailedEventArgs : EventArgs
		{
			public string SQL { get; set; }

			public DatabaseCommsFailedEventArgs(string sql)
			{
				this.SQL = sql;
			}
		}
		
		// datatable used for returning communicated values
		public virtual DataTable DataTable { get; set; }

		// Full location and filename of db full path (inc. filename and ext)
		protected string DatabasePath;

		// Database Factory, set on instantiation, this can be passed in 
		// or is set by default depending on build type. This allows
		// the database communications to be generic to both local and
		// network, whilst opening the door to future types such as cloud
		// communications
		protected IDatabaseConnectionFactory Factory;

		// Default DBType, this is based on compile type and is set within
		// the AppGlobals class

		// Event Handler - throws an event whenever the database is updated
		public event EventHandler<EventArgs> DatabaseUpdated;

		// return the database factory
		public IDatabaseConnectionFactory DBFactory => Factory;
		#endregion

		#region HELPER METHODS
		// executes a command and assigns it to a datatable provided
		// that a command has been successful
		protected bool Execute(string sql)
		{
			return Execute(new string[] { sql });
		}

		/// <summary>Execute an sql query on the database.</summary>
		/// <param name="sql">The sql query as a string.</param>
		///  <returns>T/F value of success.</returns>
		protected bool Execute(string[] sql)
		{
			using (DbConnection DB = Factory.GetConnection(DatabasePath))
			{

				DB.Open();
				foreach (string comm in sql)
				{
					if (!DoCommand(DB, comm))
						return false;
				}
			}
			return true;
		}

		// perform the command provided, sets the global datatable variable.
		private bool DoCommand(DbConnection DB, string sql)
		{
			// guard clause - catch failed command to fire instance of
			// commandfailed throwing custom event argument carrying
			// the failing sql

			try
			{
				using (DbCommand CMD = DB.CreateCommand())
				{
					CMD.CommandText = sql;
					this.DataTable = Factory.GetDataTable(CMD);
				}
			}
			catch (Exception)
			{
				this.CommandFailed?.Invoke(this, new DatabaseCommsFailedEventArgs(sql));
				return false;
			}

			return true;
		}

		// ensure an unquoted value is a number (or a boolean if allowed)
		private static string CheckLiteral(string text, bool allowBoolean)
		{
			bool b;
			double d;
			if ((allowBoolean && bool.TryParse(text, out b)) ||
				double.TryParse(text, NumberStyles.Float, CultureInfo.InvariantCulture, out d))
				return text;
			throw new ArgumentException("Value is not a valid literal: " + text);
		}

		// check the parameters are valid provided that
		// they are not null objects
		private void CheckParameters<T>(string table, List<T> list)
		{
			if (string.IsNullOrEmpty(table))
				throw new NoTableSpecifiedException();

			if (list == null)
				throw new NullValuesReferenceException();

			if (list.Count == 0)
				throw new EmptyValuesListException();
		}
		#endregion

		#region READ METHODS

		/// <summary>Fetch the readwrite objects of a specified table (column value pairs).</summary>
		/// <param name="table">The table string to fetch from.</param>
		/// <param name="values">The readwrite objects to fetch from.</param>
		/// <param name="id">The string representation of the table id, optional, null or empty string if not required.</param>
		/// <param name="idStr">The id field name, only necessary if the row id name is not ID</param>
		public virtual DatabaseResult GetValuesFromTable(string table, ref List<ReadWriteObject> values, string id, string idStr = "ID")
		{
			// check parameters - throw exceptions should checking fail
			this.CheckParameters(table, values);

			// attempt to parse the id into a valid integer, throw excpetion if invalid
			int result = 0;
			if (!int.TryParse(id, out result))
				throw new BadIDFormatException(id);
			if (int.Parse(id) < 0)
				throw new InvalidIDException(id);
			if (string.IsNullOrEmpty(idStr))
				throw new EmptyIDStringException();

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			string sql = "SELECT ";
			// iterate through the provided object list, appending field names
			foreach (ReadWriteObject obj in values)
			{
				sql += obj.Field;

				// if we're not at the last value, append suffix
				if (values.Last() != obj) sql += ", ";
			}

			// finish building sql
			sql = sql + " FROM " + table + ((id == null) ? "" : $" WHERE { idStr } = " + id);

			// attempt query execution
			if (Execute(sql))
			{
				if (this.DataTable.Rows.Count > 0)
				{
					this.TableIndex = 0;
					// the comand has worked and the result set has more
					// than 0 rows therefore the read result is considered
					// valid and successful.
					this.IncrementDataTable(ref values);
					dr = DatabaseResult.Success;
				}
				else
					// no rows, warn this is different to sql failure
					dr = DatabaseResult.NoRows;
			}
			else
				// failed command - sql error
				dr = DatabaseResult.CommandFailed;

			return dr;
		}

		/// <summary>Fetch the read / wite objects of a specified table (column name / column value pairs), table must contain only one row..</summary>
		/// <param name="table">The table string to fetch from.</param>
		/// <param name="values">The readwrite objects to fetch from.</param>
		public virtual DatabaseResult GetValuesFromTable(string table, ref List<ReadWriteObject> values)
		{
			// check parameters - throw exceptions should checking fail
			this.CheckParameters(table, values);

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			string sql = "SELECT ";
			// iterate through the provided object list, appending field names
			foreach (ReadWriteObject obj in values)
			{
				sql += obj.Field;

				// if we're not at the last value, append suffix
				if (values.Last() != obj) sql += ", ";
			}

			// finish building sql
			sql += " FROM " + table;

			// attempt query execution
			if (Execute(sql))
			{
				if (this.DataTable.Rows.Count > 0)
				{
					this.TableIndex = 0;
					// the comand has worked and the result set has more
					// than 0 rows therefore the read result is considered
					// valid and successful.
					this.IncrementDataTable(ref values);
					dr = DatabaseResult.Success;

				}
				else
					// no rows, warn this is different to sql failure
					dr = DatabaseResult.NoRows;
			}
			else
				// failed command - sql error
				dr = DatabaseResult.CommandFailed;

			return dr;
		}

		// Read the next row into the referenced list of readwrite objects
		public bool IncrementDataTable(ref List<ReadWriteObject> values)
		{
			if (this.TableIndex >= this.DataTable.Rows.Count)
				return false;

			int i = 0;
			foreach (object o in this.DataTable.Rows[this.TableIndex].ItemArray)
			{
				if (!Convert.IsDBNull(o))
					values[i].Value = o;
				i++;
			}
			this.TableIndex++;
			return true;
		}


		/// <summary>Fetch the  all columns of a specified table from a given table id.</summary>
		/// <param name="table">The table string to fetch from.</param>
		/// <param name="id">The id of the table to read from, must be a valid string representation of an integer table id.</param>
		/// <param name="idStr">The id field name, only necessary if the row id name is not ID</param>
		/// <returns>List of Readable Objects</returns>
		public virtual DatabaseResult GetValuesFromTable(string table, string id, string idStr = "ID")
		{
			// check parameters - throw exceptions should checking fail
			int result = 0;
			if (!int.TryParse(id, out result))
				throw new BadIDFormatException(id);
			if (int.Parse(id) < 0)
				throw new InvalidIDException(id);
			if (string.IsNullOrEmpty(idStr))
				throw new EmptyIDStringException();

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			string sql = "SELECT * FROM " + table + $" WHERE {idStr} = " + id.ToString();

			// attempt query execution
			if (Execute(sql))
				if (this.DataTable.Rows.Count > 0)
					// the comand has worked and the result set has more
					// than 0 rows therefore the read result is considered
					// valid and successful.
					dr = DatabaseResult.Success;
				else
					// no rows, warn this is different to sql failure
					dr = DatabaseResult.NoRows;
			else
				// failed command - sql error
				dr = DatabaseResult.CommandFailed;

			return dr;
		}

		// Reads the rows of the table that match the report key.
		public virtual DatabaseResult GetValuesFromTableWithReportKey(string table, ref List<ReadWriteObject> values, string key)
		{
			// Check parameters are valid
			int result = 0;
			if (!int.TryParse(key, out result))
				throw new BadIDFormatException(key);
			if (int.Parse(key) < 0)
				throw new InvalidIDException(key);

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			string sql = "SELECT ";
			// iterate through the provided object list, appending field names
			foreach (ReadWriteObject obj in values)
			{
				sql += obj.Field;

				// if we're not at the last value, append suffix
				if (values.Last() != obj) sql += ", ";
			}

			// finish building sql
			sql += " FROM " + table + " WHERE ReportKey = " + key;
			this.TableIndex = 0;

			// attempt query execution
			if (Execute(sql))
				if (this.DataTable.Rows.Count > 0)
					// the comand has worked and the result set has more
					// than 0 rows therefore the read result is considered
					// valid and successful.
					dr = DatabaseResult.Success;
				else
					// no rows, warn this is different to sql failure
					dr = DatabaseResult.NoRows;


			return dr;
		}
		#endregion

		#region WRITE METHODS

		/// <summary>Append sql clauses to an existing sql string by reference (CVP), text must fit with either field/value or field based clauses.</summary>
		/// <param name="sql">The sql string to append to.</param>
		/// <param name="list">The readwriteobjects to use for CVP and/or field data.</param>
		/// <param name="bField">True if field name is to be used.</param>
		/// <param name="bValue">True if value is to be used.</param>
		protected void SqlAppend(ref string sql, List<ReadWriteObject> values, bool bField, bool bValue)
		{
			// checks
			if (!bField && !bValue)
				throw new AppendTypeNotSpecifiedException();

			foreach (ReadWriteObject obj in values)
			{
				if (bField)
				{
					sql += obj.Field;
					if (bValue)
						sql += " = ";
				}
				if (bValue)
					switch (obj.Type)
					{
						case ReadWriteObject.FieldType.NumberType:
							sql += CheckLiteral(obj.Value.ToString().Replace(",", "."), false);
							break;
						case ReadWriteObject.FieldType.BooleanType:
							// microsoft sql does not support true false, bit is used
							// to represent boolean data values of 1 or 0, therefore
							// we must use an int for this if using microsoft sql
							if (this.Factory.IsServer)
								sql += ((obj.Value == null || false.Equals(obj.Value)) ? 0 : 1).ToString();
							else
								sql += CheckLiteral(obj.Value.ToString(), true);
							break;
						case ReadWriteObject.FieldType.StringType:
							string txt = (obj.Value == null) ? " " : obj.Value.ToString().Replace("'", "''");
							sql += $"'{ txt }'";
							break;
						default:
							break;
					}

				if (values.Last() != obj)
					sql += ", ";
			}
		}


		/// <summary>Write a list of readwritable objects to a table as a single row.</summary>
		/// <param name="table">The table to write to.</param>
		/// <param name="values">The values to write.</param>
		/// <param name="id">The primary key id to write. Optional, pass an empty string for insert with no new id.</param>
		/// <param name="insert">Optional, whether this is an update or an insert command: default; insert.</param>
		/// <param name="idStr">The id field name, only necessary if the row id name is not ID</param>
		public virtual DatabaseResult WriteValuesToTable(string table, List<ReadWriteObject> values, ref string id, bool insert = true, string idStr = "ID")
		{
			// sql checks
			this.CheckParameters(table, values);

			// if id is not null or empty then we need to check it is valid
			if (id != null && id != idStr)
			{
				int result = 0;
				if (!int.TryParse(id, out result))
					throw new BadIDFormatException(id);
				if (int.Parse(id) < 0)
					throw new InvalidIDException(id);
			}

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			// base command
			string sql = "";
			
			if (insert)
			{
				sql = "INSERT INTO " + table + " (";
				SqlAppend(ref sql, values, true, false);
				sql += ") VALUES (";
				SqlAppend(ref sql, values, false, true);
				sql += ")";
			}
			else
			{
				sql = "UPDATE " + table + " SET ";
				SqlAppend(ref sql, values, true, true);
				sql += $" WHERE { idStr } = { id }";
			}

			// finish building sql, attempt query execution
			if (Execute(sql))
			{
				if (insert && id != null)
				{
					// Capture the new row id from the insert, the insert function can be provided with an id of
					// an empty string if the new id is not required, this is used when a single table is expected to collect
					// many different records, such as logfiles. When collecting log files due to the long range of the insert command
					// the insert will need to be executed many times, as such no id will be returned.
					// this line of code fires a command to the database to get the auto generated primary key on insert so that it can
					// be returned as a comparison string to DAO's
					if (Execute("SELECT MAX(ID) FROM " + table))
					{
						// success + turn the new id into a string and set it in the parameter to be returned to caller
						// this will update the id passed in with the newly generated id used for the new record
						id = Convert.ToString(this.DataTable.Rows[0][0]);

						// fire updated event if we have listeners
						this.DatabaseUpdated?.Invoke(this, new EventArgs());

						dr = DatabaseResult.Success;
					}
					else
						// failed to get id
						dr = DatabaseResult.GetIDFailed;
				}
				else
				{
					// if we're here we most likely issued an update command or this is an insert command with no primary key
					// needed to be returned, as such simply return a bool result as a success
					this.DatabaseUpdated?.Invoke(this, new EventArgs());
					dr = DatabaseResult.Success;
				}
			}
			else
				// failed command - sql error
				dr = DatabaseResult.CommandFailed;

			return dr;
		}

		/// <summary>Write a list of readwritable objects to a table as multiple rows.</summary>
		/// <param name="table">The table to write to.</param>
		/// <param name="values">List of Readwriteable Objects to write</param>
		/// <returns>Success, or several free for various comms failures.</returns>
		public virtual DatabaseResult WriteMultiValuesToTable(string table, List<List<ReadWriteObject>> list)
		{
			// checks
			this.CheckParameters(table, list);

			foreach (List<ReadWriteObject> values in list)
			{
				if (values == null)
					throw new NullValuesReferenceException();
				if (values.Count == 0)
					throw new EmptyValuesListException();
			}

			// set temp datatable result and get the sql command
			DatabaseResult dr = DatabaseResult.Fail;

			// base command
			List<string> sqlList = new List<string>();

			foreach (List<ReadWriteObject> values in list)
			{
				String sql = "";
				sql += "INSERT INTO " + table + " (";
				this.SqlAppend(ref sql, values, true, false);
				sql += ") VALUES (";
				this.SqlAppend(ref sql, values, false, true);
				sql += ")";
				sqlList.Add(sql);
			}

			// finish building sql, attempt query execution
			foreach (string sql in sqlList)
			{
				if (Execute(sql))
				{
					if (dr == DatabaseResult.Fail)
						dr = DatabaseResult.Success;

					// fire updated event if we have listeners
					if (this.DatabaseUpdated != null)
						this.DatabaseUpdated(this, new EventArgs());
				}
				else
					// failed command - sql error
					dr = DatabaseResult.CommandFailed;
			}
			return dr;
		}

		/// <summary>Write a list of readwritable objects to a table as multiple rows.</summary>
		/// <param name="table">The table to write to.</param>
		/// <param name="values">List of Readwriteable Objects to write</param>
		/// <param name="id">The primary key id to write. Optional, pass an empty string for insert with no new id.</param>
		/// <returns>Success, or several free for various comms failures.</returns>
		public virtual DatabaseResult WriteMultiRowsToTable(string table, List<ReadWriteObject> values, ref string id)
		{
			string idStr = "ID";
			// sql checks
			this.CheckParameters(table, values);

			// if id is not null or empty then we need to check it is valid
			if (id != null && id != idStr)
			{
				int result = 0;
				if (!int.TryParse(id, out result))
					throw new BadIDFormatException(id);
				if (int.Parse(id) < 0)
					throw new InvalidIDException(id);
			}

			// set temp datatable result and declare sql string
			DatabaseResult dr = DatabaseResult.Fail;
			string sql = "";

			List<ReadWriteObject> parsedValues = new List<ReadWriteObject>();

			ReadWriteObject data = values[0]; 	// values of rows + 1 used as variable for inserting future data columns
			ReadWriteObject col1 = values[1];	// date time and type ofdata used as final column of Data in Logs

			// copy all column values total being 36 columns of 40 columns taking those away leaving 4 free this allows us
			// to insert new numbers in the next loop.

			int cnt = (values.Count() < 36) ? values.Count() : 36;
			for (int i = 0; i < cnt; i++)
			{
				parsedValues.Add(values[0]); // add first item
				values.Remove(values[0]); // remove first item;
			}

			// create command, repeat until all values have been inserted
			while (parsedValues.Count() > 0)
			{
				sql = "INSERT INTO " + table + " (";
				this.SqlAppend(ref sql, parsedValues, true, false);
				sql += ") VALUES (";
				this.SqlAppend(ref sql, parsedValues, false, true);
				sql += ")";

				// finish building sql, attempt query execution
				if (Execute(sql))
				{
					// if an id is not to be returned just insert rows and continue
					if (id != null)
					{
						if (Execute("SELECT MAX(ID) FROM " + table))
						{
							// success + turn the new id into a string and set it in the parameter to be returned to caller
							// this will update the id passed in with the newly generated id used for the new record
							// this has to be added to each loop iteration as this is the ID which holds the columns together
							// in the same row in succedding executions.
							id = Convert.ToString(this.DataTable.Rows[0][0]);

							// fire updated event if we have listeners
							if (this.DatabaseUpdated != null)
								this.DatabaseUpdated(this, new EventArgs());
							if (dr == DatabaseResult.Fail)
								dr = DatabaseResult.Success;
						}
						else
							// failed to get id
							dr = DatabaseResult.GetIDFailed;
					}
					else
					{
						// if we're here we most likely issued an update command or this is an insert command with no primary key
						// needed to be returned, as such simply return a bool result as a success
						if (this.DatabaseUpdated != null)
							this.DatabaseUpdated(this, new EventArgs());
						if (dr == DatabaseResult.Fail)
							dr = DatabaseResult.Success;
					}
				}
				else
					// failed command - sql error
					dr = DatabaseResult.CommandFailed;

				// clear parsedvalues list and fill again with 36 columns
				parsedValues.RemoveRange(0, parsedValues.Count()); // remove the range of items in list

				// finally copy 36 of the remaining values, if there less then 36 columns remaining
				// copy those or copy 35 for first pass, all remaining passes should be 36
				if (values.Count() < 35)
					cnt = values.Count() + 1;
				else
					cnt = 35;

				// copy next x columns as the amount are decided above, it is not count in the instance that is less
				// than 36 values remaining as we need to count in the data and col1 columns to insert.
				for (int i = 1; i < cnt; i++)
				{
					// the data and col1 columns need to be added to the first rows
					// of each new line so that the row can be tied together, these
					// columns hold no data in the device but are copied nonetheless
					// for future isert into a non null table
					if (parsedValues.Count() == 0)
					{
						parsedValues.Add(data);
						parsedValues.Add(col1);
					}
					values[0].Field = "Data" + i.ToString();
					parsedValues.Add(values[0]); // add first item
					values.Remove(values[0]); // remove first item;
				}
			}
			return dr;
		}
		#endregion

		#region MISC METHODS

		/// <summary>Checks whether logs exist by firstlog.</summary>
		/// <param name="type">The device type.</param>
		/// <param name="serial">The serial number of the device.</param>
		/// <param name="first">The firstlog number of the log.</param>
		/// <param name="logType">The type of log (interim/event/confined space).</param>
		/// <param name="count">The number of this log type.</param>
		/// <returns>True if they exist, false otherwise.</returns>
		public bool LogsExist(DeviceType type, string serial, uint first, int logType, int count)
		{
			// return val
			bool matches = false;

			// build sql for search
			string table = "Logs";
			string sql = $"SELECT ID FROM {table} WHERE DeviceType = {Convert.ToInt32(type).ToString()} AND DeviceSerial = '{serial?.Replace("'", "''")}' AND [Type] = {logType.ToString()} AND FirstLog = {first.ToString()}";

			// execute read for valid logs
			if (Execute(sql))
			{
				// continue if we have results
				if (this.DataTable.Rows.Count > 0)
				{
					// cache the primary keys having established
					// a database match based on type and serial
					List<int> ids = new List<int>();
					foreach (DataRow row in this.DataTable.Rows)
						ids.Add(Convert.ToInt32(row[0]));

					// compare logdata count against the remaining logs to
					// check they are all there, if so then these logs are
					// a match
					foreach (int id in ids)
					{
						string sql2 = "SELECT * FROM LogData WHERE LogKey = " + id.ToString();
						if (Execute(sql2))
						{
							if (this.DataTable.Rows.Count == count)
							{
								matches = true;
								break;
							}
						}
					}
				}
			}
			return matches;
		}
		#endregion



		#region EXCEPTIONS AND CLASS ENUMS




		/// <summary>Informs the caller that no rows were returned as a result of a read command on the database.</summary>
		/// <returns></returns>
		public enum DatabaseResult
		{
			Fail = 0,       // no reason returned
			Success,        // sql command successful
			NoRows,         // no rows were returned on read
			CommandFailed,  // sql / db command was unsuccessful (critical - debug)
			GetIDFailed,	// the database was updated successfully but the program failed to find the primary key of the table
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class NoTableSpecifiedException : ArgumentNullException
		{
			public NoTableSpecifiedException() : base() { }
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class NullValuesReferenceException : NullReferenceException
		{
			public NullValuesReferenceException() : base() { }
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class EmptyValuesListException : ArgumentNullException
		{
			public EmptyValuesListException() : base() { }
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class BadIDFormatException : ArgumentException
		{
			public string IDStr { get; set; }
			public BadIDFormatException(string id) : base()
			{
				this.IDStr = id;
			}
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class InvalidIDException : ArgumentException
		{
			public string IDStr { get; set; }
			public InvalidIDException(string id) : base()
			{
				this.IDStr = id;
			}
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class EmptyIDStringException : ArgumentException
		{
			public EmptyIDStringException() : base() { }
		}

		/// <summary>.</summary>
		/// <returns></returns>
		public class AppendTypeNotSpecifiedException : ArgumentException
		{
			public AppendTypeNotSpecifiedException() : base() { }
		}


		// ReadWriteObject, a simple class with properties, when passed to any
		// of the read or write methods, either a list of these objects like
		// a database row or even a single object (read only) a table
		// cell (column name) is read or written to on the database
		public class ReadWriteObject
		{
			public enum FieldType { StringType, NumberType, BooleanType, ftString = StringType, ftNumeric = NumberType, ftBool = BooleanType, Text = StringType, Number = NumberType, Int = NumberType, String = StringType };
			public string Field { get; set; }
			public object Value { get; set; }
			public FieldType Type { get; set; }
			public ReadWriteObject(String fld, Object val, FieldType tp)
			{
				this.Field = fld;
				this.Value = val;
				this.Type = tp;
			}

			public ReadWriteObject(String fld)
			{
				this.Field = fld;
			}
		}
		#endregion
	}
}
