// Stand-in for System.Data.OleDb.OleDbCommand, OleDbDataReader and OleDbDataAdapter (Mono's throw
// NotImplementedException). A command runs its text (or stored procedure) with its parameters on
// what its connection has open; the adapter fills DataSets and DataTables through the command.
using System;
using System.Collections;
using System.ComponentModel;
using System.Data.Common;
using System.Linq;

namespace System.Data.OleDb
{
    public sealed class OleDbCommand : DbCommand, ICloneable
    {
        private string _text = "";
        private int _timeout = 30;
        private OleDbConnection _connection;
        private OleDbTransaction _transaction;

        public OleDbCommand() { }
        public OleDbCommand(string cmdText) { CommandText = cmdText; }
        public OleDbCommand(string cmdText, OleDbConnection connection) : this(cmdText) { _connection = connection; }
        public OleDbCommand(string cmdText, OleDbConnection connection, OleDbTransaction transaction) : this(cmdText, connection) { _transaction = transaction; }

        public override string CommandText { get => _text; set => _text = value ?? ""; }
        public override int CommandTimeout
        {
            get => _timeout;
            set => _timeout = value >= 0 ? value : throw new ArgumentException($"Invalid CommandTimeout value {value}; the value must be >= 0.");
        }
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; } = true;
        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;

        public new OleDbConnection Connection { get => _connection; set => _connection = value; }
        protected override DbConnection DbConnection { get => _connection; set => _connection = (OleDbConnection)value; }

        public new OleDbParameterCollection Parameters { get; } = new OleDbParameterCollection();
        protected override DbParameterCollection DbParameterCollection => Parameters;

        public new OleDbTransaction Transaction { get => _transaction; set => _transaction = value; }
        protected override DbTransaction DbTransaction { get => _transaction; set => _transaction = (OleDbTransaction)value; }

        /// <summary>
        /// Does nothing, so a running command is not stopped, unlike OleDbCommand.Cancel, which
        /// tries to cancel it.
        /// </summary>
        public override void Cancel() { }
        public override void Prepare() { }

        public new OleDbParameter CreateParameter() => new OleDbParameter();
        protected override DbParameter CreateDbParameter() => CreateParameter();

        public override int ExecuteNonQuery() => Run(nameof(ExecuteNonQuery), b => b.ExecuteNonQuery(this));
        public override object ExecuteScalar() => Run(nameof(ExecuteScalar), b => OleDbDataReader.HostValue(b.ExecuteScalar(this)));
        public new OleDbDataReader ExecuteReader() => ExecuteReader(CommandBehavior.Default);
        public new OleDbDataReader ExecuteReader(CommandBehavior behavior) =>
            Run(nameof(ExecuteReader), b => new OleDbDataReader(b.ExecuteReader(this, behavior), _connection, behavior, b));
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => ExecuteReader(behavior);

        object ICloneable.Clone()
        {
            var c = new OleDbCommand(_text, _connection, _transaction) { CommandTimeout = _timeout, CommandType = CommandType, UpdatedRowSource = UpdatedRowSource };
            foreach (OleDbParameter p in Parameters) c.Parameters.Add((OleDbParameter)((ICloneable)p).Clone());
            return c;
        }

        private T Run<T>(string method, Func<OleDbBackend, T> work)
        {
            // There is no check that the command's Transaction matches a transaction pending on
            // the connection, where OleDbCommand throws InvalidOperationException when it is
            // missing.
            if (_connection == null) throw new InvalidOperationException($"{method}: Connection property has not been initialized.");
            var backend = _connection.Backend ?? throw new InvalidOperationException($"{method} requires an open and available Connection. The connection's current state is {_connection.State.ToString().ToLowerInvariant()}.");
            if (_text.Trim() == "") throw new InvalidOperationException($"{method}: CommandText property has not been initialized");
            try { return work(backend); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
        }
    }

    /// <summary>Reads the rows a command returned; closing it closes the connection when the command asked for that.</summary>
    public sealed class OleDbDataReader : DbDataReader
    {
        private readonly DbDataReader _inner;
        private readonly OleDbConnection _connection;
        private readonly CommandBehavior _behavior;
        private readonly OleDbBackend _backend;
        private string[] _names;

        internal OleDbDataReader(DbDataReader inner, OleDbConnection connection, CommandBehavior behavior, OleDbBackend backend = null)
        {
            _inner = inner; _connection = connection; _behavior = behavior; _backend = backend;
        }

        public override int Depth => _inner.Depth;
        public override int FieldCount => _inner.FieldCount;
        public override bool HasRows => _inner.HasRows;
        public override bool IsClosed => _inner.IsClosed;
        public override int RecordsAffected => _inner.RecordsAffected;
        public override int VisibleFieldCount => _inner.VisibleFieldCount;
        public override object this[int ordinal] => GetValue(ordinal);
        public override object this[string name] => GetValue(GetOrdinal(name));

        public override bool Read() => Guard(() => _inner.Read());
        public override bool NextResult() { _names = null; return Guard(() => _inner.NextResult()); }
        public override void Close()
        {
            if (_inner.IsClosed) return;
            _inner.Close();
            if ((_behavior & CommandBehavior.CloseConnection) != 0) _connection?.Close();
        }
        protected override void Dispose(bool disposing) { if (disposing) Close(); base.Dispose(disposing); }

        public override DataTable GetSchemaTable() => _inner.GetSchemaTable();
        public override string GetName(int ordinal) => _backend == null ? _inner.GetName(ordinal)
            : (_names ?? (_names = _backend.ColumnNames(Enumerable.Range(0, _inner.FieldCount).Select(_inner.GetName).ToArray())))[ordinal];
        public override int GetOrdinal(string name) => _inner.GetOrdinal(name);
        public override string GetDataTypeName(int ordinal) => _inner.GetDataTypeName(ordinal);
        // The data host's tinyint (a System.Byte) is PostgreSQL's one-byte "char" (a procedure hands one over as <value>::"char"): it reads as a byte.
        public override Type GetFieldType(int ordinal) { var t = _inner.GetFieldType(ordinal); return t == typeof(char) ? typeof(byte) : t; }
        public override object GetValue(int ordinal) => HostValue(_inner.GetValue(ordinal));
        public override int GetValues(object[] values) { int n = _inner.GetValues(values); for (int i = 0; i < n; i++) values[i] = HostValue(values[i]); return n; }
        // The data host's money (numeric(19,4)) reaches OleDb as a Currency, which .NET hands on as a Decimal without trailing
        // zeros: 145.0000 reads 145, 210.5000 reads 210.5.
        internal static object HostValue(object value) => value is char c ? (object)(byte)c : value is decimal d ? d / 1.000000000000000000000000000000000m : value;
        public override bool IsDBNull(int ordinal) => _inner.IsDBNull(ordinal);
        /// <summary>
        /// The typed getters convert with Convert, so GetInt32 on a double or on the text "12"
        /// succeeds, where OleDbDataReader throws InvalidCastException unless the column holds that
        /// exact type.
        /// </summary>
        public override bool GetBoolean(int ordinal) => Convert.ToBoolean(_inner.GetValue(ordinal));
        public override byte GetByte(int ordinal) => Convert.ToByte(_inner.GetValue(ordinal));
        public override long GetBytes(int ordinal, long dataOffset, byte[] buffer, int bufferOffset, int length) => _inner.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length);
        public override char GetChar(int ordinal) => Convert.ToChar(_inner.GetValue(ordinal));
        public override long GetChars(int ordinal, long dataOffset, char[] buffer, int bufferOffset, int length) => _inner.GetChars(ordinal, dataOffset, buffer, bufferOffset, length);
        public override DateTime GetDateTime(int ordinal) => Convert.ToDateTime(_inner.GetValue(ordinal));
        public override decimal GetDecimal(int ordinal) => Convert.ToDecimal(GetValue(ordinal));
        public override double GetDouble(int ordinal) => Convert.ToDouble(_inner.GetValue(ordinal));
        public override float GetFloat(int ordinal) => Convert.ToSingle(_inner.GetValue(ordinal));
        public override Guid GetGuid(int ordinal) => _inner.GetGuid(ordinal);
        public override short GetInt16(int ordinal) => Convert.ToInt16(_inner.GetValue(ordinal));
        public override int GetInt32(int ordinal) => Convert.ToInt32(_inner.GetValue(ordinal));
        public override long GetInt64(int ordinal) => Convert.ToInt64(_inner.GetValue(ordinal));
        public override string GetString(int ordinal) => Convert.ToString(_inner.GetValue(ordinal));
        public override IEnumerator GetEnumerator() => new DbEnumerator(this, (_behavior & CommandBehavior.CloseConnection) != 0);

        private static T Guard<T>(Func<T> f)
        {
            try { return f(); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
        }
    }

    public sealed class OleDbDataAdapter : DbDataAdapter, IDbDataAdapter, ICloneable
    {
        public OleDbDataAdapter() { }
        public OleDbDataAdapter(OleDbCommand selectCommand) { SelectCommand = selectCommand; }
        public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection) : this(new OleDbCommand(selectCommandText, selectConnection)) { }
        public OleDbDataAdapter(string selectCommandText, string selectConnectionString) : this(selectCommandText, new OleDbConnection(selectConnectionString)) { }
        private OleDbDataAdapter(OleDbDataAdapter from) : base(from) { }

        public new OleDbCommand SelectCommand { get; set; }
        public new OleDbCommand InsertCommand { get; set; }
        public new OleDbCommand UpdateCommand { get; set; }
        public new OleDbCommand DeleteCommand { get; set; }

        IDbCommand IDbDataAdapter.SelectCommand { get => SelectCommand; set => SelectCommand = (OleDbCommand)value; }
        IDbCommand IDbDataAdapter.InsertCommand { get => InsertCommand; set => InsertCommand = (OleDbCommand)value; }
        IDbCommand IDbDataAdapter.UpdateCommand { get => UpdateCommand; set => UpdateCommand = (OleDbCommand)value; }
        IDbCommand IDbDataAdapter.DeleteCommand { get => DeleteCommand; set => DeleteCommand = (OleDbCommand)value; }

        object ICloneable.Clone() => new OleDbDataAdapter(this);
    }
}
