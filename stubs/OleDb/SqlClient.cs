// Stand-in for System.Data.SqlClient (SqlConnection, SqlCommand, SqlParameter, SqlDataAdapter,
// SqlCommandBuilder, SqlException): Mono's speaks TDS to a SQL Server, which is not here. A
// SqlConnection opens what an OleDb connection with Provider=SQLOLEDB and the same string opens
// (the local PostgreSQL of CALIBER_PGSQL, PostgresBackend.cs); a command runs there as an
// OleDbCommand with its parameters in order, and gets its output parameters back. A table input
// (SqlDbType.Structured, a DataTable) is handed over as PostgresBackend.TableInput says.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.Data.OleDb;

namespace System.Data.SqlClient
{
    public sealed class SqlConnection : DbConnection
    {
        internal readonly OleDbConnection Inner = new OleDbConnection();
        private string _connectionString = "";

        public SqlConnection() { Inner.StateChange += (s, e) => OnStateChange(e); }
        public SqlConnection(string connectionString) : this() { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get => _connectionString;
            set { Inner.ConnectionString = "Provider=SQLOLEDB;" + (value ?? ""); _connectionString = value ?? ""; }
        }
        public override string Database => Inner.Database;
        public override string DataSource => Inner.DataSource;
        public override string ServerVersion => Inner.ServerVersion;
        public override ConnectionState State => Inner.State;

        public override void Open()
        {
            try { Inner.Open(); }
            catch (OleDbException ex) { throw new SqlException(ex); }
        }
        public override void Close() => Inner.Close();
        public override void ChangeDatabase(string databaseName) => Inner.ChangeDatabase(databaseName);
        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) => Inner.BeginTransaction(isolationLevel);
        public new SqlCommand CreateCommand() => new SqlCommand("", this);
        protected override DbCommand CreateDbCommand() => CreateCommand();
        protected override void Dispose(bool disposing) { if (disposing) Inner.Dispose(); base.Dispose(disposing); }
    }

    public sealed class SqlCommand : DbCommand
    {
        public SqlCommand() { }
        public SqlCommand(string cmdText) { CommandText = cmdText; }
        public SqlCommand(string cmdText, SqlConnection connection) : this(cmdText) { Connection = connection; }

        public override string CommandText { get; set; } = "";
        public override int CommandTimeout { get; set; } = 30;
        public override CommandType CommandType { get; set; } = CommandType.Text;
        public override bool DesignTimeVisible { get; set; } = true;
        public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;
        public new SqlConnection Connection { get; set; }
        protected override DbConnection DbConnection { get => Connection; set => Connection = (SqlConnection)value; }
        public new SqlParameterCollection Parameters { get; } = new SqlParameterCollection();
        protected override DbParameterCollection DbParameterCollection => Parameters;
        protected override DbTransaction DbTransaction { get; set; }

        /// <summary>
        /// Cancel and Prepare do nothing in this stub. In SqlClient, Cancel tries to stop a running
        /// command and Prepare readies the command on the server.
        /// </summary>
        public override void Cancel() { }
        public override void Prepare() { }
        public new SqlParameter CreateParameter() => new SqlParameter();
        protected override DbParameter CreateDbParameter() => CreateParameter();

        public override int ExecuteNonQuery() => Run(c => c.ExecuteNonQuery());
        public override object ExecuteScalar() => Run(c => c.ExecuteScalar());
        protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) => Run(c => c.ExecuteReader(behavior));

        /// <summary>A procedure's result as XML: the first column of each row, joined.</summary>
        public Xml.XmlReader ExecuteXmlReader()
        {
            var sb = new Text.StringBuilder();
            using (var r = ExecuteReader()) while (r.Read()) sb.Append(Convert.ToString(r.GetValue(0)));
            return Xml.XmlReader.Create(new IO.StringReader(sb.ToString()));
        }

        private T Run<T>(Func<OleDbCommand, T> work)
        {
            var cmd = new OleDbCommand(CommandText, Connection?.Inner, DbTransaction as OleDbTransaction) { CommandType = CommandType, CommandTimeout = CommandTimeout };
            var pairs = new List<KeyValuePair<SqlParameter, OleDbParameter>>();
            foreach (SqlParameter p in Parameters)
            {
                // A null Value goes as DBNull here. SqlClient instead treats a null Value as a
                // parameter whose value was not supplied.
                var q = new OleDbParameter(p.ParameterName, p.Value is null ? DBNull.Value : p.Value) { Direction = p.Direction, Size = p.Size };
                if (p.SqlDbType != SqlDbType.Structured && p.HasType) q.DbType = p.DbType;
                cmd.Parameters.Add(q);
                pairs.Add(new KeyValuePair<SqlParameter, OleDbParameter>(p, q));
            }
            try
            {
                var result = work(cmd);
                foreach (var pq in pairs) if (pq.Key.Direction != ParameterDirection.Input) pq.Key.Value = pq.Value.Value;
                return result;
            }
            catch (OleDbException ex) { throw new SqlException(ex); }
        }
    }

    public sealed class SqlParameter : DbParameter
    {
        private SqlDbType? _type;
        private string _name = "";
        private string _sourceColumn = "";

        public SqlParameter() { }
        public SqlParameter(string parameterName, object value) { ParameterName = parameterName; Value = value; }
        public SqlParameter(string parameterName, SqlDbType dbType) { ParameterName = parameterName; SqlDbType = dbType; }
        public SqlParameter(string parameterName, SqlDbType dbType, int size) : this(parameterName, dbType) { Size = size; }

        public override string ParameterName { get => _name; set => _name = value ?? ""; }
        public override object Value { get; set; }
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override int Size { get; set; }
        public override bool IsNullable { get; set; }
        public override string SourceColumn { get => _sourceColumn; set => _sourceColumn = value ?? ""; }
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
        internal bool HasType => _type.HasValue;

        public SqlDbType SqlDbType
        {
            // With no type set, this stub reports NVarChar for any value but a DataTable.
            // SqlClient infers the type from the value, such as Int for an int.
            get => _type ?? (Value is DataTable ? SqlDbType.Structured : SqlDbType.NVarChar);
            set => _type = value;
        }

        public override DbType DbType
        {
            get => ToDbType(SqlDbType);
            set => _type = FromDbType(value);
        }

        public override void ResetDbType() => _type = null;
        public override string ToString() => ParameterName;

        private static readonly Dictionary<SqlDbType, DbType> Types = new Dictionary<SqlDbType, DbType>
        {
            [SqlDbType.BigInt] = DbType.Int64, [SqlDbType.Int] = DbType.Int32, [SqlDbType.SmallInt] = DbType.Int16,
            [SqlDbType.TinyInt] = DbType.Byte, [SqlDbType.Bit] = DbType.Boolean, [SqlDbType.Decimal] = DbType.Decimal,
            [SqlDbType.Money] = DbType.Currency, [SqlDbType.Float] = DbType.Double, [SqlDbType.Real] = DbType.Single,
            [SqlDbType.DateTime] = DbType.DateTime, [SqlDbType.Date] = DbType.Date, [SqlDbType.Time] = DbType.Time,
            [SqlDbType.UniqueIdentifier] = DbType.Guid, [SqlDbType.VarBinary] = DbType.Binary, [SqlDbType.VarChar] = DbType.AnsiString,
            [SqlDbType.NVarChar] = DbType.String, [SqlDbType.Xml] = DbType.Xml, [SqlDbType.Variant] = DbType.Object,
        };

        /// <summary>
        /// SqlDbTypes missing from the table, such as Char or NChar, give DbType.Object here.
        /// SqlClient maps each of them to its own DbType.
        /// </summary>
        private static DbType ToDbType(SqlDbType t) => Types.TryGetValue(t, out var d) ? d : DbType.Object;

        private static SqlDbType FromDbType(DbType t)
        {
            foreach (var kv in Types) if (kv.Value == t) return kv.Key;
            switch (t)
            {
                case DbType.DateTime2: case DbType.DateTimeOffset: return SqlDbType.DateTime;
                case DbType.AnsiStringFixedLength: return SqlDbType.VarChar;
                case DbType.StringFixedLength: return SqlDbType.NVarChar;
                case DbType.VarNumeric: return SqlDbType.Decimal;
                default: return SqlDbType.Variant;
            }
        }
    }

    public sealed class SqlParameterCollection : DbParameterCollection
    {
        private readonly List<SqlParameter> _items = new List<SqlParameter>();

        internal SqlParameterCollection() { }

        public new SqlParameter this[int index] { get => _items[index]; set => _items[index] = value; }
        public new SqlParameter this[string parameterName] { get => _items[Find(parameterName)]; set => _items[Find(parameterName)] = value; }

        public SqlParameter Add(SqlParameter value) { _items.Add(value ?? throw new ArgumentNullException(nameof(value))); return value; }
        public override int Add(object value) { Add((SqlParameter)value); return _items.Count - 1; }
        public void AddRange(SqlParameter[] values) { foreach (var p in values) Add(p); }
        public override void AddRange(Array values) { foreach (var p in values) Add(p); }

        public override int Count => _items.Count;
        public override object SyncRoot => ((ICollection)_items).SyncRoot;
        public override void Clear() => _items.Clear();
        public override bool Contains(object value) => value is SqlParameter p && _items.Contains(p);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public override void CopyTo(Array array, int index) => ((ICollection)_items).CopyTo(array, index);
        public override IEnumerator GetEnumerator() => _items.GetEnumerator();
        public override int IndexOf(object value) => value is SqlParameter p ? _items.IndexOf(p) : -1;
        public override int IndexOf(string parameterName) => _items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase));
        public override void Insert(int index, object value) => _items.Insert(index, (SqlParameter)value);
        public override void Remove(object value) => _items.Remove((SqlParameter)value);
        public override void RemoveAt(int index) => _items.RemoveAt(index);
        public override void RemoveAt(string parameterName) => _items.RemoveAt(Find(parameterName));
        protected override DbParameter GetParameter(int index) => _items[index];
        protected override DbParameter GetParameter(string parameterName) => _items[Find(parameterName)];
        protected override void SetParameter(int index, DbParameter value) => _items[index] = (SqlParameter)value;
        protected override void SetParameter(string parameterName, DbParameter value) => _items[Find(parameterName)] = (SqlParameter)value;

        private int Find(string name)
        {
            int i = IndexOf(name);
            if (i < 0) throw new IndexOutOfRangeException($"An SqlParameter with ParameterName '{name}' is not contained by this SqlParameterCollection.");
            return i;
        }
    }

    public sealed class SqlDataAdapter : DbDataAdapter, IDbDataAdapter
    {
        public SqlDataAdapter() { }
        public SqlDataAdapter(SqlCommand selectCommand) { SelectCommand = selectCommand; }
        public SqlDataAdapter(string selectCommandText, SqlConnection selectConnection) : this(new SqlCommand(selectCommandText, selectConnection)) { }

        public new SqlCommand SelectCommand { get; set; }
        public new SqlCommand InsertCommand { get; set; }
        public new SqlCommand UpdateCommand { get; set; }
        public new SqlCommand DeleteCommand { get; set; }

        IDbCommand IDbDataAdapter.SelectCommand { get => SelectCommand; set => SelectCommand = (SqlCommand)value; }
        IDbCommand IDbDataAdapter.InsertCommand { get => InsertCommand; set => InsertCommand = (SqlCommand)value; }
        IDbCommand IDbDataAdapter.UpdateCommand { get => UpdateCommand; set => UpdateCommand = (SqlCommand)value; }
        IDbCommand IDbDataAdapter.DeleteCommand { get => DeleteCommand; set => DeleteCommand = (SqlCommand)value; }
    }

    /// <summary>Writes an adapter's insert, update and delete commands from its select (DbCommandBuilder's work), with @name parameters.</summary>
    public sealed class SqlCommandBuilder : DbCommandBuilder
    {
        public SqlCommandBuilder(SqlDataAdapter adapter) { DataAdapter = adapter; QuotePrefix = "["; QuoteSuffix = "]"; }

        public new SqlCommand GetInsertCommand(bool useColumnsForParameterNames) => (SqlCommand)base.GetInsertCommand(useColumnsForParameterNames);
        public new SqlCommand GetUpdateCommand(bool useColumnsForParameterNames) => (SqlCommand)base.GetUpdateCommand(useColumnsForParameterNames);
        public new SqlCommand GetDeleteCommand(bool useColumnsForParameterNames) => (SqlCommand)base.GetDeleteCommand(useColumnsForParameterNames);

        /// <summary>
        /// ApplyParameterInfo and SetRowUpdatingHandler are empty here. SqlClient's builder sets
        /// each parameter's type from the schema and hooks the adapter's RowUpdating event.
        /// </summary>
        protected override void ApplyParameterInfo(DbParameter parameter, DataRow row, StatementType statementType, bool whereClause) { }
        protected override string GetParameterName(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override string GetParameterName(string parameterName) => "@" + parameterName;
        protected override string GetParameterPlaceholder(int parameterOrdinal) => "@p" + parameterOrdinal;
        protected override void SetRowUpdatingHandler(DbDataAdapter adapter) { }
    }

    /// <summary>The error a command or connection met (the database's message).</summary>
    public sealed class SqlException : DbException
    {
        internal SqlException(Exception inner) : base(inner.Message, inner) { }
    }
}
