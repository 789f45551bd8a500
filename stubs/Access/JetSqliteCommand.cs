// Stand-in for the OleDb command on an MS Access file: keeps the Jet SQL it is given and runs its
// SQLite translation on a Mono.Data.Sqlite command.
using System.Data;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace JetSqlite
{
    public class JetSqliteCommand : DbCommand
    {
        private readonly SqliteCommand inner = new SqliteCommand();
        private JetSqliteConnection connection;

        public JetSqliteCommand(JetSqliteConnection connection)
        {
            DbConnection = connection;
        }

        /// <summary>
        /// The Jet SQL; it is translated each time the command runs.
        /// </summary>
        public override string CommandText { get; set; }

        public override int CommandTimeout
        {
            get { return inner.CommandTimeout; }
            set { inner.CommandTimeout = value; }
        }

        public override CommandType CommandType
        {
            get { return inner.CommandType; }
            set { inner.CommandType = value; }
        }

        public override bool DesignTimeVisible { get; set; }

        public override UpdateRowSource UpdatedRowSource
        {
            get { return inner.UpdatedRowSource; }
            set { inner.UpdatedRowSource = value; }
        }

        protected override DbConnection DbConnection
        {
            get { return connection; }
            // Unlike OleDbCommand, which also accepts a null connection, this setter needs a
            // JetSqliteConnection that is not null: null fails when it reads connection.Inner, and
            // any other DbConnection fails the cast.
            set
            {
                connection = (JetSqliteConnection)value;
                inner.Connection = connection.Inner;
            }
        }

        protected override DbParameterCollection DbParameterCollection => inner.Parameters;

        protected override DbTransaction DbTransaction
        {
            get { return inner.Transaction; }
            set { inner.Transaction = (SqliteTransaction)value; }
        }

        public override void Cancel()
        {
            inner.Cancel();
        }

        public override void Prepare()
        {
            inner.CommandText = JetSql.Translate(CommandText);
            inner.Prepare();
        }

        protected override DbParameter CreateDbParameter()
        {
            return inner.CreateParameter();
        }

        /// <summary>
        /// Jet's table and column DDL is carried out here; any other statement is translated and run.
        /// </summary>
        public override int ExecuteNonQuery()
        {
            if (JetSql.ExecuteDdl(connection.Inner, CommandText))
                return 0;

            inner.CommandText = JetSql.Translate(CommandText);
            return inner.ExecuteNonQuery();
        }

        public override object ExecuteScalar()
        {
            inner.CommandText = JetSql.Translate(CommandText);
            return inner.ExecuteScalar();
        }

        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior)
        {
            inner.CommandText = JetSql.Translate(CommandText);
            return inner.ExecuteReader(behavior);
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
                inner.Dispose();

            base.Dispose(disposing);
        }
    }
}
