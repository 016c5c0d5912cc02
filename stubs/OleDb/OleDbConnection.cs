// Stand-in for System.Data.OleDb.OleDbConnection, OleDbTransaction and OleDbEnumerator (Mono's
// throw NotImplementedException). What the connection string names decides what opens:
// - a SQL Server provider (SQLOLEDB, SQLNCLI*, MSOLEDBSQL*) opens the local PostgreSQL database
//   that the setting CALIBER_PGSQL names (PostgresBackend.cs);
// - Jet/ACE with Excel extended properties, or a workbook file, reads the workbook (ExcelBackend.cs).
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.IO;

namespace System.Data.OleDb
{
    /// <summary>What an open connection talks to.</summary>
    internal abstract class OleDbBackend : IDisposable
    {
        public abstract string Database { get; }
        public abstract string ServerVersion { get; }
        public virtual bool IsOpen => true;
        public abstract DbDataReader ExecuteReader(OleDbCommand command, CommandBehavior behavior);
        public abstract int ExecuteNonQuery(OleDbCommand command);

        /// <summary>The first column of the first row, or null when no row comes back.</summary>
        public virtual object ExecuteScalar(OleDbCommand command)
        {
            using (var r = ExecuteReader(command, CommandBehavior.Default))
                return r.FieldCount > 0 && r.Read() ? r.GetValue(0) : null;
        }
        public abstract DbTransaction BeginTransaction(IsolationLevel level);
        public abstract DataTable GetTables(object[] restrictions);
        /// <summary>The names a reader gives for the columns that came back under these names.</summary>
        public virtual string[] ColumnNames(string[] names) => names;
        public virtual void ChangeDatabase(string database) => throw new NotSupportedException("ChangeDatabase");
        public abstract void Dispose();

        /// <summary>The schema rowset of OLE DB's TABLES: one row per table, filtered by catalog, schema, name and type.</summary>
        protected static DataTable TablesRowset(IEnumerable<(string Catalog, string Schema, string Name, string Type)> tables, object[] restrictions)
        {
            var dt = new DataTable("Tables");
            foreach (var c in new[] { "TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE", "DESCRIPTION" }) dt.Columns.Add(c, typeof(string));
            dt.Columns.Add("TABLE_GUID", typeof(Guid));
            dt.Columns.Add("TABLE_PROPID", typeof(long));
            dt.Columns.Add("DATE_CREATED", typeof(DateTime));
            dt.Columns.Add("DATE_MODIFIED", typeof(DateTime));
            foreach (var t in tables)
            {
                var values = new[] { t.Catalog, t.Schema, t.Name, t.Type };
                bool keep = true;
                for (int i = 0; restrictions != null && i < restrictions.Length && i < 4; i++)
                    if (restrictions[i] != null && !(restrictions[i] is DBNull) && !string.Equals(Convert.ToString(restrictions[i]), values[i], StringComparison.OrdinalIgnoreCase)) keep = false;
                if (keep) dt.Rows.Add(t.Catalog, t.Schema, t.Name, t.Type);
            }
            return dt;
        }
    }

    /// <summary>
    /// GetSchema is not overridden here, so the DbConnection base throws NotSupportedException,
    /// unlike the real OleDbConnection, which returns schema collections.
    /// </summary>
    public sealed class OleDbConnection : DbConnection, ICloneable
    {
        private string _connectionString = "";
        private OleDbBackend _backend;
        private ConnectionState _state = ConnectionState.Closed;

        public OleDbConnection() { }
        public OleDbConnection(string connectionString) { ConnectionString = connectionString; }

        public override string ConnectionString
        {
            get => _connectionString;
            set
            {
                if (_state != ConnectionState.Closed) throw new InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.");
                _connectionString = value ?? "";
            }
        }

        private DbConnectionStringBuilder Parts => new DbConnectionStringBuilder { ConnectionString = _connectionString };

        private string Part(params string[] keys)
        {
            var b = Parts;
            foreach (var k in keys) if (b.TryGetValue(k, out var v)) return Convert.ToString(v);
            return "";
        }

        public string Provider => Part("Provider");
        public override string DataSource => Part("Data Source", "Server", "Address", "Addr");
        public override string Database => _backend != null && State == ConnectionState.Open ? _backend.Database : Part("Initial Catalog", "Database");
        public override int ConnectionTimeout => int.TryParse(Part("Connect Timeout", "Connection Timeout"), out var t) ? t : 15;
        public override string ServerVersion => _backend != null && State == ConnectionState.Open ? _backend.ServerVersion : throw new InvalidOperationException("Invalid operation. The connection is closed.");
        public override ConnectionState State => _state == ConnectionState.Open && _backend != null && !_backend.IsOpen ? ConnectionState.Broken : _state;

        internal OleDbBackend Backend => State == ConnectionState.Open ? _backend : null;

        public override void Open()
        {
            if (_state == ConnectionState.Open) throw new InvalidOperationException("The connection was not closed. The connection's current state is open.");
            var provider = Provider;
            if (provider == "") throw new ArgumentException("An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'.");
            var extended = Part("Extended Properties");
            var file = DataSource;
            var p = provider.ToLowerInvariant();
            // An Access database opened through Jet or ACE without Excel extended properties or a
            // workbook file fails here with OleDbException, where the real class would open it
            // through the installed engine; any other provider fails with
            // InvalidOperationException even when it is registered on the machine.
            Func<OleDbBackend> open;
            if ((p.Contains("jet.oledb") || p.Contains("ace.oledb")) && (extended.IndexOf("excel", StringComparison.OrdinalIgnoreCase) >= 0 || ExcelBackend.IsWorkbook(file)))
                open = () => new ExcelBackend(file, extended);
            else if (p.Contains("jet.oledb") || p.Contains("ace.oledb"))
                throw new OleDbException($"The Access database '{file}' cannot be opened: this machine has no Access database engine.");
            else if (p.StartsWith("sqloledb") || p.StartsWith("sqlncli") || p.StartsWith("msoledbsql"))
                open = () => new PostgresBackend(Part("Initial Catalog", "Database"), ConnectionTimeout);
            else
                throw new InvalidOperationException($"The '{provider}' provider is not registered on the local machine.");
            try { _backend = open(); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
            _state = ConnectionState.Open;
            OnStateChange(new StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open));
        }

        public override void Close()
        {
            if (_state == ConnectionState.Closed) return;
            _backend?.Dispose();
            _backend = null;
            _state = ConnectionState.Closed;
            OnStateChange(new StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed));
        }

        public new OleDbTransaction BeginTransaction() => BeginTransaction(IsolationLevel.Unspecified);
        public new OleDbTransaction BeginTransaction(IsolationLevel isolationLevel) => (OleDbTransaction)BeginDbTransaction(isolationLevel);

        protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel)
        {
            var b = Backend ?? throw new InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.");
            try { return new OleDbTransaction(this, b.BeginTransaction(isolationLevel), isolationLevel); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
        }

        public override void ChangeDatabase(string value) => (Backend ?? throw new InvalidOperationException("The connection is closed.")).ChangeDatabase(value);

        public new OleDbCommand CreateCommand() => new OleDbCommand("", this);
        protected override DbCommand CreateDbCommand() => CreateCommand();

        /// <summary>A schema rowset; this stand-in serves OleDbSchemaGuid.Tables.</summary>
        public DataTable GetOleDbSchemaTable(Guid schema, object[] restrictions)
        {
            var b = Backend ?? throw new InvalidOperationException("GetOleDbSchemaTable requires an open and available Connection. The connection's current state is closed.");
            // Every schema GUID other than Tables throws ArgumentException here, while the real
            // class also serves rowsets such as Columns, Indexes and Procedures.
            if (schema != OleDbSchemaGuid.Tables) throw new ArgumentException($"The schema rowset {schema} is not served here.");
            try { return b.GetTables(restrictions); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
        }

        object ICloneable.Clone() => new OleDbConnection(_connectionString);

        protected override void Dispose(bool disposing)
        {
            if (disposing) Close();
            else if (_backend != null)
            {
                // Collected while open (a caller that returned without Close): the database
                // connection goes back to the pool from a worker thread, not from the finalizer.
                var b = _backend;
                _backend = null;
                System.Threading.ThreadPool.QueueUserWorkItem(_ => { try { b.Dispose(); } catch { } });
            }
            base.Dispose(disposing);
        }
    }

    /// <summary>
    /// Unlike the real OleDbTransaction, this class has no Begin method, so nested transactions
    /// cannot be started.
    /// </summary>
    public sealed class OleDbTransaction : DbTransaction
    {
        private readonly IsolationLevel _level;
        internal DbTransaction Inner { get; private set; }
        private OleDbConnection _connection;

        internal OleDbTransaction(OleDbConnection connection, DbTransaction inner, IsolationLevel level)
        {
            _connection = connection; Inner = inner; _level = level == IsolationLevel.Unspecified ? IsolationLevel.ReadCommitted : level;
        }

        public new OleDbConnection Connection => _connection;
        protected override DbConnection DbConnection => _connection;
        public override IsolationLevel IsolationLevel => _level;

        public override void Commit() => Finish(true);
        public override void Rollback() => Finish(false);

        private void Finish(bool commit)
        {
            if (Inner == null) throw new InvalidOperationException("This OleDbTransaction has completed; it is no longer usable.");
            try { if (commit) Inner.Commit(); else Inner.Rollback(); }
            catch (Exception ex) { throw OleDbException.Wrap(ex); }
            finally { Inner.Dispose(); Inner = null; _connection = null; }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && Inner != null) { try { Inner.Rollback(); } catch { } Inner.Dispose(); Inner = null; }
            base.Dispose(disposing);
        }
    }

    /// <summary>Lists the providers that this stand-in opens (SOURCES_NAME holds each name).</summary>
    public sealed class OleDbEnumerator
    {
        public static OleDbDataReader GetRootEnumerator()
        {
            var dt = new DataTable("SOURCES");
            foreach (var c in new[] { "SOURCES_NAME", "SOURCES_PARSENAME", "SOURCES_DESCRIPTION" }) dt.Columns.Add(c, typeof(string));
            dt.Columns.Add("SOURCES_TYPE", typeof(ushort));
            dt.Columns.Add("SOURCES_ISPARENT", typeof(bool));
            dt.Columns.Add("SOURCES_CLSID", typeof(string));
            // This list is fixed at these five names whatever is installed, unlike the real
            // enumerator, which reports the OLE DB providers registered on the machine.
            foreach (var name in new[] { "SQLOLEDB", "SQLNCLI11", "MSOLEDBSQL", "Microsoft.Jet.OLEDB.4.0", "Microsoft.ACE.OLEDB.12.0" })
                dt.Rows.Add(name, name, name, (ushort)1, false, "");
            return new OleDbDataReader(dt.CreateDataReader(), null, CommandBehavior.Default);
        }
    }
}
