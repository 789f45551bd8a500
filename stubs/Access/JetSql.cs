// Stand-in for the Jet SQL dialect of MS Access: translates the statements the program sends into
// SQLite, and maps the Jet column types to declared SQLite types and back to CLR types.
using System;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Text;
using System.Text.RegularExpressions;
using Mono.Data.Sqlite;

namespace JetSqlite
{
    internal static class JetSql
    {
        // SQLite cannot make a table with no columns, so CREATE TABLE without a column list makes
        // this one; the first column added takes its place.
        private const string Placeholder = "JetNoColumns";

        private static readonly Regex CreateTable = new Regex(
            @"^\s*CREATE\s+TABLE\s+(?<t>\[[^\]]+\]|[^\s(;]+)\s*;?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        private static readonly Regex AddPrimaryKey = new Regex(
            @"^\s*ALTER\s+TABLE\s+(?<t>\[[^\]]+\]|\S+)\s+ADD\s+PRIMARY\s+KEY\s*\((?<c>[^)]*)\)\s*;?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        private static readonly Regex AddColumn = new Regex(
            @"^\s*ALTER\s+TABLE\s+(?<t>\[[^\]]+\]|\S+)\s+ADD\s+(?:COLUMN\s+)?(?<c>\[[^\]]+\]|\w+)\s*(?<type>[^;]*?)\s*;?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        private static readonly Regex SelectTop = new Regex(
            @"^\s*SELECT\s+TOP\s+(?<n>\d+)\s+(?<rest>.*?)\s*;?\s*$",
            RegexOptions.IgnoreCase | RegexOptions.Singleline);

        private static readonly Regex JetType = new Regex(@"^(?<name>\w+)\s*(?<size>\(\s*\d+\s*\))?");

        // Jet type name -> declared SQLite type. The declared names are ones Mono.Data.Sqlite does
        // not know, so it hands back the stored value untouched, and they keep SQLite's affinity
        // right (TEXT for text, REAL for Double, NUMERIC for the other numbers).
        private static readonly Dictionary<string, string> DeclaredTypes = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            { "LONG", "JetLong" },
            { "INTEGER", "JetShort" },
            { "SHORT", "JetShort" },
            { "BYTE", "JetByte" },
            { "SINGLE", "JetSingle" },
            { "DOUBLE", "JetDouble" },
            { "CURRENCY", "JetCurrency" },
            { "YESNO", "JetYesNo" },
            { "BIT", "JetYesNo" },
            { "DATETIME", "JetDateTime" },
            { "TEXT", "JetText" },
            { "MEMO", "JetText" },
            { "LONGBINARY", "JetLongBinary" },
        };

        // Declared SQLite type -> the CLR type Jet gives for it. INTEGER is the COUNTER key.
        private static readonly Dictionary<string, Type> ClrTypes = new Dictionary<string, Type>(StringComparer.OrdinalIgnoreCase)
        {
            { "INTEGER", typeof(int) },
            { "JetLong", typeof(int) },
            { "JetShort", typeof(short) },
            { "JetByte", typeof(byte) },
            { "JetSingle", typeof(float) },
            { "JetDouble", typeof(double) },
            { "JetCurrency", typeof(decimal) },
            { "JetYesNo", typeof(bool) },
            { "JetDateTime", typeof(DateTime) },
            { "JetText", typeof(string) },
            { "JetLongBinary", typeof(byte[]) },
        };

        /// <summary>
        /// Jet's "double quoted" strings become 'single quoted' ones, and SELECT TOP n becomes a
        /// LIMIT n at the end.
        /// </summary>
        public static string Translate(string sql)
        {
            sql = QuoteStrings(sql);

            Match m = SelectTop.Match(sql);
            if (m.Success)
                sql = "SELECT " + m.Groups["rest"].Value + " LIMIT " + m.Groups["n"].Value;

            return sql;
        }

        /// <summary>
        /// Carries out CREATE TABLE with no columns, ALTER TABLE ADD [column] type and ALTER TABLE ADD
        /// PRIMARY KEY, which SQLite cannot run as Jet writes them. False for any other statement.
        /// </summary>
        public static bool ExecuteDdl(SqliteConnection connection, string sql)
        {
            Match m = CreateTable.Match(sql);
            if (m.Success)
            {
                Execute(connection, "CREATE TABLE " + Bracket(m.Groups["t"].Value) + " ([" + Placeholder + "])");
                return true;
            }

            m = AddPrimaryKey.Match(sql);
            if (m.Success)
            {
                var table = Unbracket(m.Groups["t"].Value);

                // A COUNTER column is already the key. Any other key becomes a unique index, as
                // SQLite cannot add a primary key to a table.
                if (!HasPrimaryKey(connection, table))
                    Execute(connection, "CREATE UNIQUE INDEX [PK_" + table + "] ON [" + table + "] (" + m.Groups["c"].Value + ")");
                return true;
            }

            m = AddColumn.Match(sql);
            if (m.Success)
            {
                var table = Unbracket(m.Groups["t"].Value);
                var column = Bracket(m.Groups["c"].Value);
                var type = m.Groups["type"].Value;
                var counter = IsCounter(type);
                var definition = counter ? column + " INTEGER PRIMARY KEY AUTOINCREMENT" : column + " " + DeclaredType(type);
                var columns = ColumnNames(connection, table);

                if (columns.Count == 1 && columns[0] == Placeholder)
                {
                    Execute(connection, "DROP TABLE [" + table + "]");
                    Execute(connection, "CREATE TABLE [" + table + "] (" + definition + ")");
                }
                else if (counter)
                {
                    Rebuild(connection, table, columns, definition);
                }
                else
                {
                    Execute(connection, "ALTER TABLE [" + table + "] ADD COLUMN " + definition);
                }
                return true;
            }

            return false;
        }

        /// <summary>
        /// The CLR type for a declared column type, or null for a computed column.
        /// </summary>
        public static Type GetClrType(string declaredType)
        {
            Type type;
            Match m = JetType.Match(declaredType ?? "");

            return ClrTypes.TryGetValue(m.Groups["name"].Value, out type) ? type : null;
        }

        /// <summary>
        /// Converts a stored value to the column's CLR type. Dates stored as numbers are Jet's day
        /// numbers. In a computed column a whole number that fits is an Int32, as Jet gives for
        /// MAX(ID) or COUNT(*).
        /// </summary>
        public static object ToClrValue(object value, Type type)
        {
            if (value == DBNull.Value)
                return value;

            if (type == null)
                return value is long && (long)value >= int.MinValue && (long)value <= int.MaxValue ? (object)(int)(long)value : value;

            if (type == typeof(byte[]))
                return value;

            if (type == typeof(DateTime))
                return value is string ? DateTime.Parse((string)value, CultureInfo.InvariantCulture) : DateTime.FromOADate(Convert.ToDouble(value));

            return Convert.ChangeType(value, type, CultureInfo.InvariantCulture);
        }

        private static bool IsCounter(string jetType)
        {
            var name = JetType.Match(jetType).Groups["name"].Value;

            return name.Equals("COUNTER", StringComparison.OrdinalIgnoreCase) || name.Equals("AUTOINCREMENT", StringComparison.OrdinalIgnoreCase);
        }

        // Text columns compare without case, as Jet's do.
        private static string DeclaredType(string jetType)
        {
            string declared;
            Match m = JetType.Match(jetType);

            if (!DeclaredTypes.TryGetValue(m.Groups["name"].Value, out declared))
                return jetType;

            if (declared == "JetText")
                return declared + m.Groups["size"].Value + " COLLATE NOCASE";

            return declared;
        }

        // A COUNTER added to a table that has columns: SQLite adds no key column, so the table is
        // made again with it, the rows copied over and its indexes made again.
        private static void Rebuild(SqliteConnection connection, string table, List<string> columns, string definition)
        {
            string create;
            var indexes = new List<string>();

            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'table' AND name = @name";
                cmd.Parameters.AddWithValue("@name", table);
                create = (string)cmd.ExecuteScalar();

                cmd.CommandText = "SELECT sql FROM sqlite_master WHERE type = 'index' AND tbl_name = @name AND sql IS NOT NULL";
                using (var reader = cmd.ExecuteReader())
                    while (reader.Read())
                        indexes.Add(reader.GetString(0));
            }

            var start = create.IndexOf('(');
            var body = create.Substring(start, create.LastIndexOf(')') - start);
            var list = "[" + string.Join("], [", columns) + "]";
            var temp = "[" + table + "_Rebuild]";

            Execute(connection, "CREATE TABLE " + temp + " " + body + ", " + definition + ")");
            Execute(connection, "INSERT INTO " + temp + " (" + list + ") SELECT " + list + " FROM [" + table + "]");
            Execute(connection, "DROP TABLE [" + table + "]");
            Execute(connection, "ALTER TABLE " + temp + " RENAME TO [" + table + "]");

            foreach (var index in indexes)
                Execute(connection, index);
        }

        private static List<string> ColumnNames(SqliteConnection connection, string table)
        {
            var names = new List<string>();

            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = "PRAGMA table_info([" + table + "])";
                using (var reader = cmd.ExecuteReader())
                    while (reader.Read())
                        names.Add(reader.GetString(1));
            }

            return names;
        }

        private static bool HasPrimaryKey(SqliteConnection connection, string table)
        {
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = "PRAGMA table_info([" + table + "])";
                using (var reader = cmd.ExecuteReader())
                    while (reader.Read())
                        if (Convert.ToInt32(reader.GetValue(5)) != 0)
                            return true;
            }

            return false;
        }

        private static void Execute(SqliteConnection connection, string sql)
        {
            using (var cmd = connection.CreateCommand())
            {
                cmd.CommandText = sql;
                cmd.ExecuteNonQuery();
            }
        }

        private static string Unbracket(string name)
        {
            return name.StartsWith("[") ? name.Substring(1, name.Length - 2) : name;
        }

        private static string Bracket(string name)
        {
            return "[" + Unbracket(name) + "]";
        }

        // Copies the SQL with each "double quoted" string made a 'single quoted' one; 'strings' and
        // [names] pass unchanged.
        private static string QuoteStrings(string sql)
        {
            var sb = new StringBuilder(sql.Length);
            int i = 0;

            while (i < sql.Length)
            {
                char c = sql[i];

                if (c == '\'' || c == '[')
                {
                    int end = c == '[' ? sql.IndexOf(']', i + 1) : ClosingQuote(sql, i, '\'');
                    if (end < 0)
                        end = sql.Length - 1;
                    sb.Append(sql, i, end - i + 1);
                    i = end + 1;
                }
                else if (c == '"')
                {
                    int end = ClosingQuote(sql, i, '"');
                    if (end < 0)
                        end = sql.Length;
                    var text = sql.Substring(i + 1, Math.Max(0, end - i - 1)).Replace("\"\"", "\"");
                    sb.Append('\'').Append(text.Replace("'", "''")).Append('\'');
                    i = end + 1;
                }
                else
                {
                    sb.Append(c);
                    i++;
                }
            }

            return sb.ToString();
        }

        // The index of the quote that closes the string opening at start; a doubled quote is part
        // of the string. -1 if it is not closed.
        private static int ClosingQuote(string sql, int start, char quote)
        {
            int i = start + 1;

            while (i < sql.Length)
            {
                if (sql[i] == quote)
                {
                    if (i + 1 < sql.Length && sql[i + 1] == quote)
                        i += 2;
                    else
                        return i;
                }
                else
                    i++;
            }

            return -1;
        }
    }
}
