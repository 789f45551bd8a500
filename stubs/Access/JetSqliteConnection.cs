// Stand-in for the OleDb connection to an MS Access file: wraps a Mono.Data.Sqlite connection so
// that its commands translate Jet SQL.
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace JetSqlite
{
    public class JetSqliteConnection : DbConnection
    {
        public JetSqliteConnection(string connectionString)
        {
            Inner = new SqliteConnection(connectionString);
        }

        internal SqliteConnection Inner { get; }

        public override string ConnectionString
        {
            get { return Inner.ConnectionString; }
            set { Inner.ConnectionString = value; }
        }

        public override string Database => Inner.Database;

        public override string DataSource => Inner.DataSource;

        /// <summary>
        /// ServerVersion gives the SQLite engine's version here, unlike an OleDbConnection to an
        /// Access file, which reports the Jet engine's version.
        /// </summary>
        public override string ServerVersion => Inner.ServerVersion;

        public override ConnectionState State => Inner.State;

        public override void ChangeDatabase(string databaseName)
        {
            Inner.ChangeDatabase(databaseName);
        }

        public override void Open()
        {
            Inner.Open();
        }

        public override void Close()
        {
            Inner.Close();
        }

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            return Inner.BeginTransaction(isolationLevel);
        }

        protected override DbCommand CreateDbCommand()
        {
            return new JetSqliteCommand(this);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                Inner.Dispose();

            base.Dispose(disposing);
        }
    }
}
