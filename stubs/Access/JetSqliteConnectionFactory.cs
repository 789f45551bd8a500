// Stand-in for MS Access (Jet through OleDb), which Mono cannot open: the database file is kept
// in SQLite through Mono.Data.Sqlite. The connection takes the Jet SQL the program sends and
// GetDataTable gives back the CLR types that Jet gives.
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;
using System.IO;
using Mono.Data.Sqlite;
using Renriren.Device;

namespace JetSqlite
{
    public class JetSqliteConnectionFactory : IDatabaseConnectionFactory
    {
        /// <summary>
        /// The provider is the full path of the database file, as for the Access factory.
        /// </summary>
        public DbConnection GetConnection(string provider)
        {
            // Native SQLite does not see Mono's backslash path mapping, so the path is checked and
            // opened with the platform's separators.
            var path = provider.Replace('\\', Path.DirectorySeparatorChar);

            if (!File.Exists(path))
                throw new DatabaseNotFoundException();

            var builder = new SqliteConnectionStringBuilder { DataSource = path };

            return new JetSqliteConnection(builder.ConnectionString);
        }

        /// <summary>
        /// Runs the command and reads every row. A column of a table takes the CLR type of its Jet
        /// type (Long as Int32, Single as Single, YesNo as Boolean); a computed column takes the
        /// type its values share, with whole numbers as Int32 where they fit. A repeated column
        /// name gets a number, as DbDataAdapter.Fill names it.
        /// </summary>
        public DataTable GetDataTable(DbCommand command)
        {
            DataTable ret = new DataTable();

            using (DbDataReader reader = command.ExecuteReader())
            {
                var types = new Type[reader.FieldCount];
                var rows = new List<object[]>();

                for (int i = 0; i < reader.FieldCount; i++)
                    types[i] = JetSql.GetClrType(reader.GetDataTypeName(i));

                while (reader.Read())
                {
                    var row = new object[reader.FieldCount];

                    for (int i = 0; i < reader.FieldCount; i++)
                        row[i] = JetSql.ToClrValue(reader.GetValue(i), types[i]);

                    rows.Add(row);
                }

                for (int i = 0; i < reader.FieldCount; i++)
                {
                    Type type = types[i];

                    if (type == null)
                    {
                        foreach (var row in rows)
                        {
                            if (row[i] == DBNull.Value)
                                continue;

                            if (type == null)
                                type = row[i].GetType();
                            else if (type != row[i].GetType())
                                type = typeof(object);
                        }
                    }

                    string name = reader.GetName(i);
                    string unique = name;

                    for (int n = 1; ret.Columns.Contains(unique); n++)
                        unique = name + n.ToString();

                    ret.Columns.Add(unique, type ?? typeof(object));
                }

                foreach (var row in rows)
                    ret.Rows.Add(row);
            }

            return ret;
        }

        /// <summary>
        /// A file database, not a server.
        /// </summary>
        public bool IsServer => false;
    }
}
