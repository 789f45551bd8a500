/*
 * Creates or extends a database file so that it holds every table and column that a valid DBSchema
 * lists. A missing file is first created empty through an ADOX catalog, and an existing file can
 * first be copied to a numbered backup. Tables and columns are then checked one at a time over one
 * open connection. Each is added with CREATE TABLE or ALTER TABLE only when absent, so a run on a
 * file that already matches the schema issues no DDL. The result is true when at least one table
 * or column was added.
 */
using ADOX;
using System;
using System.Data;
using System.Data.Common;
using System.IO;
using System.Runtime.InteropServices;

namespace  Renriren.Device
{
    public class DatabaseBuilder
    {
        #region Methods
        /// <summary>
        /// Uses the schema's DefaultPath and takes no backup.
        /// </summary>
        public static bool Build(DBSchema schema)
        {
            if (schema == null)
            {
                return false;
            }

            if (!schema.IsValid)
            {
                return false;
            }

            var path = schema.DefaultPath;

            return Build(path, schema, false);
        }

        public static bool Build(string path, DBSchema schema, bool backup = false)
        {
            bool rv = false;

            if (schema == null)
            {
                return false;
            }

            if (!schema.IsValid)
            {
                return false;
            }

            // The backup is taken only for an existing file; a new file is created instead and
            // never backed up.
            if (File.Exists(path))
            {
                if (backup)
                {
                    MakeBackup(path);
                }
            }
            else
            {
                CreateNewDatabase(path);
            }

            // Falls back to an OLE DB factory when no default factory is set; ColumnExists makes
            // the same choice.
            var conFactory = AppGlobals.DefaultDBFactory ?? new OleDatabaseConnectionFactory();

            using (var conn = conFactory.GetConnection(path))
            {
                conn.Open();

                #region Loop Tables
                // Every table is visited even after one reports a change, because rv is only ever
                // raised to true here.
                foreach (var tbl in schema.Tables)
                {
                    if (BuildTable(tbl, conn))
                    {
                        rv = true;
                    }
                }
                #endregion
            }

            return rv;
        }

        /// <summary>
        /// Picks the first unused numbered name: for data.mdb with data.mdb.1.bak already present,
        /// the copy goes to data.mdb.2.bak.
        /// </summary>
        private static void MakeBackup(string path)
        {
            string backupPath = "";
            int i = 1;

            do
            {
                backupPath = path + "." + i.ToString() + ".bak";
                i++;
            }
            while (File.Exists(backupPath));

            File.Copy(path, backupPath);
        }

        private static void CreateNewDatabase(string path)
        {
            string connString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + path;

            // Loads the ADOX Catalog COM class by its CLSID. Create then writes an empty Jet 4.0
            // database file. Without Jet (the database on the Access stand-in) the stand-in's
            // Catalog makes the file.
            Type catType = Type.GetTypeFromCLSID(new Guid("00000602-0000-0010-8000-00AA006D2EA4"));
            // An OLE DB default factory gets a catalog created through COM from the class id; any
            // other factory, or none, gets a directly constructed Catalog.
            var catalog = AppGlobals.DefaultDBFactory is OleDatabaseConnectionFactory ? (Catalog)Activator.CreateInstance(catType) : new Catalog();

            catalog.Create(connString);
        }

        private static bool BuildTable(DBTable table, DbConnection connection)
        {
            bool rv = false;

            if (!TableExists(table, connection))
            {
                // Creates the table with no column list; the loop below then adds each schema
                // column.
                var sql = "CREATE TABLE " + table.Name;

                ExecuteSQL(connection, sql);

                rv = true;
            }

            foreach (var col in table.Columns)
            {
                if (BuildColumn(table, col, connection))
                {
                    rv = true;
                }
            }

            return rv;
        }

        private static bool BuildColumn(DBTable table, DBColumn column, DbConnection connection)
        {
            bool rv = false;

            if (!ColumnExists(table, column, connection))
            {
                //ALTER TABLE YourTable ADD [New Column] nvarchar(255)
                var sql = "ALTER TABLE " + table.Name + " ADD [" + column.Name + "] " + column.GetTypeString();

                ExecuteSQL(connection, sql);

                // The primary key is added only when the column itself is new, so marking an
                // existing column as key in the schema changes nothing.
                if (column.IsKey)
                {
                    //ALTER TABLE [myTable] ADD PRIMARY KEY ([colA])
                    sql = "ALTER TABLE " + table.Name + " ADD PRIMARY KEY ([" + column.Name + "])";

                    ExecuteSQL(connection, sql);
                }

                rv = true;
            }

            return rv;
        }

        private static void ExecuteSQL(DbConnection connection, string sql)
        {
            using (DbCommand cmd = connection.CreateCommand())
            {
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
            }
        }

        private static bool ColumnExists(DBTable table, DBColumn column, DbConnection connection)
        {
            DataTable data = null;

            var conFactory = AppGlobals.DefaultDBFactory ?? new OleDatabaseConnectionFactory();

            // Fetches at most one row just to learn the column names. The name is then matched
            // both with and without square brackets.
            var sql = "SELECT TOP 1 * FROM " + table.Name;

            try
            {
                using (DbCommand cmd = connection.CreateCommand())
                {
                    cmd.CommandText = sql;
                    data = conFactory.GetDataTable(cmd);
                }

                return data.Columns.Contains("[" + column.Name + "]") || data.Columns.Contains(column.Name);
            }
            catch (Exception)
            {
            }

            // Any failure, such as a missing table, counts as the column not existing.
            return false;
        }

        /// <summary>
        /// Probes by running a one-row SELECT; any exception, not only one for a missing table, is
        /// taken to mean the table is absent.
        /// </summary>
        private static bool TableExists(DBTable table, DbConnection connection)
        {
            bool rv = true;
            var sql = "SELECT TOP 1 * FROM " + table.Name;

            try
            {
                ExecuteSQL(connection, sql);
            }
            catch (Exception)
            {
                rv = false;
            }

            return rv;
        }
        #endregion
    }
}
