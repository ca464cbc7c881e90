// Stand-in for Microsoft SQL Server Compact (System.Data.SqlServerCe): the connection, transaction, command, data reader
// and data adapter that Obtaza.Data.Core's SQLCe classes call, handing the work on to SQLite through Debian's
// Mono.Data.Sqlite. "Data Source" names the database file; as with SQL Server Compact, a missing file is not created
// (an empty file is an empty database). Parameters are SQLite's (cmd.CreateParameter()).
using System.Collections;
using System.Data.Common;
using Mono.Data.Sqlite;

namespace System.Data.SqlServerCe
{
    public sealed class SqlCeConnection : DbConnection
    {
        internal readonly SqliteConnection Inner = new SqliteConnection();
        string _cs = "";
        public override string ConnectionString
        {
            get => _cs;
            set
            {
                _cs = value ?? "";
                var b = new DbConnectionStringBuilder { ConnectionString = _cs };
                if (b.TryGetValue("Data Source", out var file))
                    Inner.ConnectionString = new DbConnectionStringBuilder { ["Data Source"] = file, ["FailIfMissing"] = "True" }.ConnectionString;
            }
        }
        public override string Database => Inner.Database;
        public override string DataSource => Inner.DataSource;
        public override string ServerVersion => Inner.ServerVersion;
        public override ConnectionState State => Inner.State;
        public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);
        public override void Open() => Inner.Open();
        public override void Close() => Inner.Close();
        protected override DbTransaction BeginDbTransaction(IsolationLevel level) => new SqlCeTransaction(this, Inner.BeginTransaction());
        protected override DbCommand CreateDbCommand() => new SqlCeCommand { Connection = this };
    }

    public sealed class SqlCeTransaction : DbTransaction
    {
        readonly SqlCeConnection _connection;
        internal readonly SqliteTransaction Inner;
        internal SqlCeTransaction(SqlCeConnection connection, SqliteTransaction inner) { _connection = connection; Inner = inner; }
        protected override DbConnection DbConnection => _connection;
        public override IsolationLevel IsolationLevel => Inner.IsolationLevel;
        public override void Commit() => Inner.Commit();
        public override void Rollback() => Inner.Rollback();
    }

    public sealed class SqlCeCommand : DbCommand
    {
        readonly SqliteCommand _cmd = new SqliteCommand();
        SqlCeConnection _connection;
        SqlCeTransaction _transaction;
        public SqlCeCommand() { }
        public SqlCeCommand(string commandText, SqlCeConnection connection) { CommandText = commandText; Connection = connection; }
        public SqlCeCommand(string commandText, SqlCeConnection connection, SqlCeTransaction transaction) : this(commandText, connection) { Transaction = transaction; }
        public new SqlCeConnection Connection { get => _connection; set { _connection = value; _cmd.Connection = value?.Inner; } }
        public new SqlCeTransaction Transaction { get => _transaction; set { _transaction = value; _cmd.Transaction = value?.Inner; } }
        protected override DbConnection DbConnection { get => Connection; set => Connection = (SqlCeConnection)value; }
        protected override DbTransaction DbTransaction { get => Transaction; set => Transaction = (SqlCeTransaction)value; }
        protected override DbParameterCollection DbParameterCollection => _cmd.Parameters;
        protected override DbParameter CreateDbParameter() => _cmd.CreateParameter();
        public override string CommandText { get => _cmd.CommandText; set => _cmd.CommandText = value; }
        public override int CommandTimeout { get => _cmd.CommandTimeout; set => _cmd.CommandTimeout = value; }
        public override CommandType CommandType { get => _cmd.CommandType; set => _cmd.CommandType = value; }
        public override bool DesignTimeVisible { get; set; }
        public override UpdateRowSource UpdatedRowSource { get => _cmd.UpdatedRowSource; set => _cmd.UpdatedRowSource = value; }
        public override void Cancel() => _cmd.Cancel();
        public override void Prepare() => _cmd.Prepare();
        public override int ExecuteNonQuery() => _cmd.ExecuteNonQuery();
        public override object ExecuteScalar() => _cmd.ExecuteScalar();
        public new SqlCeDataReader ExecuteReader() => (SqlCeDataReader)base.ExecuteReader();
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => new SqlCeDataReader(_cmd.ExecuteReader(behavior));
    }

    public sealed class SqlCeDataReader : DbDataReader
    {
        readonly DbDataReader r;
        internal SqlCeDataReader(DbDataReader reader) { r = reader; }
        public override int Depth => r.Depth;
        public override int FieldCount => r.FieldCount;
        public override bool HasRows => r.HasRows;
        public override bool IsClosed => r.IsClosed;
        public override int RecordsAffected => r.RecordsAffected;
        public override object this[int i] => r[i];
        public override object this[string name] => r[name];
        public override bool GetBoolean(int i) => r.GetBoolean(i);
        public override byte GetByte(int i) => r.GetByte(i);
        public override long GetBytes(int i, long at, byte[] buffer, int offset, int length) => r.GetBytes(i, at, buffer, offset, length);
        public override char GetChar(int i) => r.GetChar(i);
        public override long GetChars(int i, long at, char[] buffer, int offset, int length) => r.GetChars(i, at, buffer, offset, length);
        public override string GetDataTypeName(int i) => r.GetDataTypeName(i);
        public override DateTime GetDateTime(int i) => r.GetDateTime(i);
        public override decimal GetDecimal(int i) => r.GetDecimal(i);
        public override double GetDouble(int i) => r.GetDouble(i);
        public override IEnumerator GetEnumerator() => r.GetEnumerator();
        public override Type GetFieldType(int i) => r.GetFieldType(i);
        public override float GetFloat(int i) => r.GetFloat(i);
        public override Guid GetGuid(int i) => r.GetGuid(i);
        public override short GetInt16(int i) => r.GetInt16(i);
        public override int GetInt32(int i) => r.GetInt32(i);
        public override long GetInt64(int i) => r.GetInt64(i);
        public override string GetName(int i) => r.GetName(i);
        public override int GetOrdinal(string name) => r.GetOrdinal(name);
        public override DataTable GetSchemaTable() => r.GetSchemaTable();
        public override string GetString(int i) => r.GetString(i);
        public override object GetValue(int i) => r.GetValue(i);
        public override int GetValues(object[] values) => r.GetValues(values);
        public override bool IsDBNull(int i) => r.IsDBNull(i);
        public override bool NextResult() => r.NextResult();
        public override bool Read() => r.Read();
        public override void Close() => r.Close();
    }

    public sealed class SqlCeDataAdapter : DbDataAdapter
    {
        public SqlCeDataAdapter() { }
        public SqlCeDataAdapter(SqlCeCommand selectCommand) { SelectCommand = selectCommand; }
        public new SqlCeCommand SelectCommand { get => (SqlCeCommand)base.SelectCommand; set => base.SelectCommand = value; }
    }
}
