// Part of the OleDb stand-in: a SQL Server connection (Provider=SQLOLEDB, SQLNCLI*, MSOLEDBSQL*)
// opens the local PostgreSQL database that the setting CALIBER_PGSQL names (an environment
// variable, else an appSettings key of that name): an Npgsql connection string such as
// "Host=127.0.0.1;Port=55432;Username=postgres;Database=caliber" (stubs/OleDb/start-db.sh starts
// such a server and prints the line). Without Database there, the program's own database name is
// used, in lower case. Server, user and password of the program's string are not used.
// The T-SQL text is rewritten on the way (TSqlToPostgres.cs); the data host's tables and stored
// procedures (PostgreSQL functions) are the main code's db/ files, loaded by db/setup.sh.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data.Common;
using System.Linq;
using System.Text;
using Npgsql;
using NpgsqlTypes;

namespace System.Data.OleDb
{
    internal sealed class PostgresBackend : OleDbBackend
    {
        public const string Setting = "CALIBER_PGSQL";
        private readonly NpgsqlConnection _cn;

        public PostgresBackend(string programDatabase, int connectTimeout)
        {
            var setting = Environment.GetEnvironmentVariable(Setting);
            if (string.IsNullOrWhiteSpace(setting)) setting = ConfigurationManager.AppSettings[Setting];
            if (string.IsNullOrWhiteSpace(setting))
                throw new OleDbException($"No local database is set: {Setting} (environment variable or appSettings key) must hold an Npgsql connection string, e.g. the one stubs/OleDb/start-db.sh prints.");
            var b = new NpgsqlConnectionStringBuilder(setting);
            if (string.IsNullOrEmpty(b.Database) && !string.IsNullOrEmpty(programDatabase)) b.Database = programDatabase.ToLowerInvariant();
            if (connectTimeout > 0) b.Timeout = Math.Min(connectTimeout, 1024);
            _cn = new NpgsqlConnection(b.ConnectionString);
            _cn.Open();
            _declared = Declared.GetOrAdd(b.ConnectionString, _ => LoadDeclared());
        }

        private static readonly System.Collections.Concurrent.ConcurrentDictionary<string, (Dictionary<string, string[]> Lists, Dictionary<string, string> Names)> Declared =
            new System.Collections.Concurrent.ConcurrentDictionary<string, (Dictionary<string, string[]>, Dictionary<string, string>)>();
        private readonly (Dictionary<string, string[]> Lists, Dictionary<string, string> Names) _declared;

        /// <summary>PostgreSQL gives the column names that a table or procedure declares unquoted (AlertID) in lower case,
        /// SQL Server as declared: a result whose names are one of the declared lists (DeclaredColumnNames, written by
        /// db/setup.sh) takes that list's names, else each name the spelling that most lists give it.</summary>
        public override string[] ColumnNames(string[] names) =>
            _declared.Lists.TryGetValue(string.Join(",", names).ToLowerInvariant(), out var list) ? list
            : names.Select(n => _declared.Names.TryGetValue(n, out var s) ? s : n).ToArray();

        private (Dictionary<string, string[]>, Dictionary<string, string>) LoadDeclared()
        {
            var lists = new Dictionary<string, string[]>();
            var counts = new Dictionary<string, int>();
            // A database not made by db/setup.sh (one a test makes for itself) has no such lists: its names stay as they come.
            using (var check = new NpgsqlCommand("SELECT to_regclass('declaredcolumnnames') IS NOT NULL", _cn))
                if (!(bool)check.ExecuteScalar()) return (lists, new Dictionary<string, string>());
            using (var cmd = new NpgsqlCommand("SELECT Names FROM DeclaredColumnNames", _cn))
            using (var r = cmd.ExecuteReader())
                while (r.Read())
                {
                    var list = r.GetFieldValue<string[]>(0);
                    var key = string.Join(",", list).ToLowerInvariant();
                    if (!lists.ContainsKey(key)) lists[key] = list;
                    foreach (var n in list) counts[n] = counts.TryGetValue(n, out var c) ? c + 1 : 1;
                }
            var spelled = new Dictionary<string, string>();
            foreach (var n in counts.OrderByDescending(kv => kv.Value).Select(kv => kv.Key))
                if (!spelled.ContainsKey(n.ToLowerInvariant())) spelled[n.ToLowerInvariant()] = n;
            return (lists, spelled);
        }

        public override string Database => _cn.Database;
        public override string ServerVersion => _cn.ServerVersion;
        public override bool IsOpen => _cn.State == ConnectionState.Open;

        public override DbTransaction BeginTransaction(IsolationLevel level) =>
            _cn.BeginTransaction(level == IsolationLevel.Unspecified ? IsolationLevel.ReadCommitted : level);

        public override void ChangeDatabase(string database) => _cn.ChangeDatabase(database);

        /// <summary>A procedure that fills several tables (a stored procedure with several result
        /// sets) hands back one row per table: the name of a cursor (declared WITH HOLD) over its
        /// rows; the reader then gives those cursors' rows as its result sets, in that order.
        /// A command with output parameters (a stored procedure filling a DataSet) has its
        /// rows read ahead, so that the outputs are set from the first row as the fill begins.</summary>
        public override DbDataReader ExecuteReader(OleDbCommand command, CommandBehavior behavior)
        {
            var cmd = Build(command, out var outputs);
            behavior &= ~(CommandBehavior.CloseConnection | CommandBehavior.SequentialAccess);
            var r = cmd.ExecuteReader(behavior);
            if (r.FieldCount == 1 && r.GetDataTypeName(0) == "refcursor")
            {
                var cursors = new List<string>();
                using (r) while (r.Read()) cursors.Add("FETCH ALL FROM \"" + r.GetString(0).Replace("\"", "\"\"") + "\"");
                if (cursors.Count == 0) cursors.Add("SELECT NULL WHERE false");
                r = new NpgsqlCommand(string.Join("; ", cursors), _cn) { Transaction = cmd.Transaction }.ExecuteReader(behavior);
            }
            if (outputs.Count == 0) return r;
            var tables = new List<DataTable>();
            using (r)
                while (!r.IsClosed) { var t = new DataTable(); t.Load(r); tables.Add(t); }
            using (var first = new DataTableReader(tables[0]))
                if (first.Read()) AssignOutputs(first, outputs);
            return new DataTableReader(tables.ToArray());
        }

        public override int ExecuteNonQuery(OleDbCommand command)
        {
            var cmd = Build(command, out var outputs);
            if (outputs.Count == 0) return cmd.ExecuteNonQuery();
            using (var r = cmd.ExecuteReader())
            {
                if (r.Read()) AssignOutputs(r, outputs);
                while (r.NextResult()) { }
                return r.RecordsAffected;
            }
        }

        public override object ExecuteScalar(OleDbCommand command)
        {
            var cmd = Build(command, out var outputs);
            using (var r = cmd.ExecuteReader())
            {
                if (r.FieldCount == 0 || !r.Read()) return null;
                var value = r.GetValue(0);
                AssignOutputs(r, outputs);
                return value;
            }
        }

        public override DataTable GetTables(object[] restrictions)
        {
            var tables = new List<(string, string, string, string)>();
            using (var cmd = new NpgsqlCommand("SELECT table_catalog, table_schema, table_name, table_type FROM information_schema.tables " +
                                               "WHERE table_schema NOT IN ('pg_catalog', 'information_schema') ORDER BY table_name", _cn))
            using (var r = cmd.ExecuteReader())
                while (r.Read()) tables.Add((r.GetString(0), r.GetString(1), r.GetString(2), r.GetString(3) == "VIEW" ? "VIEW" : "TABLE"));
            return TablesRowset(tables, restrictions);
        }

        public override void Dispose() => _cn.Dispose();

        /// <summary>The command as Npgsql runs it. OLE DB binds by position: the i-th '?' of a text
        /// gets the i-th parameter; a text without '?' binds its parameters by name; a stored
        /// procedure gets its input parameters in order, and its output parameters are read back from
        /// the first row (the column of the same name, else the next column not taken).</summary>
        private NpgsqlCommand Build(OleDbCommand c, out List<OleDbParameter> outputs)
        {
            var cmd = new NpgsqlCommand { Connection = _cn, CommandTimeout = c.CommandTimeout, Transaction = c.Transaction?.Inner as NpgsqlTransaction };
            var all = c.Parameters.Cast<OleDbParameter>().ToList();
            outputs = all.Where(p => p.Direction != ParameterDirection.Input).ToList();
            var inputs = all.Where(p => p.Direction == ParameterDirection.Input || p.Direction == ParameterDirection.InputOutput).ToList();
            if (c.CommandType == CommandType.StoredProcedure)
            {
                cmd.CommandText = TSqlToPostgres.ProcedureCall(c.CommandText.Trim(), inputs.Select((p, i) => "@p" + i).ToArray(), ProcedureOverloads);
                for (int i = 0; i < inputs.Count; i++) cmd.Parameters.Add(ToNpgsql("p" + i, inputs[i]));
                return cmd;
            }
            int marks = 0;
            cmd.CommandText = ReplaceMarks(TSqlToPostgres.Rewrite(c.CommandText, ProcedureOverloads), ref marks);
            if (marks > 0)
            {
                if (marks > inputs.Count) throw new OleDbException("No value given for one or more required parameters.");
                for (int i = 0; i < marks; i++) cmd.Parameters.Add(ToNpgsql("p" + i, inputs[i]));
            }
            else
                foreach (var p in inputs) cmd.Parameters.Add(ToNpgsql(p.ParameterName.TrimStart('@', ':', '?'), p));
            return cmd;
        }

        private static readonly System.Collections.Concurrent.ConcurrentDictionary<string, IList<TSqlToPostgres.Overload>> KnownProcedures = new System.Collections.Concurrent.ConcurrentDictionary<string, IList<TSqlToPostgres.Overload>>();

        /// <summary>The overloads of the function of that name that the database holds (the data host's
        /// stored procedures are PostgreSQL functions); none when it holds none. Only found names are remembered.</summary>
        private IList<TSqlToPostgres.Overload> ProcedureOverloads(string name)
        {
            var key = _cn.ConnectionString + "|" + name;
            if (KnownProcedures.TryGetValue(key, out var known)) return known;
            var dot = name.LastIndexOf('.');
            var overloads = new List<TSqlToPostgres.Overload>();
            using (var cmd = new NpgsqlCommand("SELECT (p.pronargs - p.pronargdefaults)::int, p.pronargs::int, COALESCE(ARRAY(SELECT lower(a) FROM unnest(p.proargnames, p.proargmodes) " +
                                               "WITH ORDINALITY u(a, m, k) WHERE m IS NULL OR m IN ('i', 'b', 'v') ORDER BY k), '{}'), " +
                                               "ARRAY(SELECT t = 'boolean'::regtype FROM unnest(p.proargtypes::oid[]) WITH ORDINALITY u(t, k) ORDER BY k) " +
                                               "FROM pg_proc p JOIN pg_namespace n ON n.oid = p.pronamespace " +
                                               "WHERE p.proname = @n AND (@s = '' AND n.nspname = ANY (current_schemas(false)) OR n.nspname = @s)", _cn))
            {
                cmd.Parameters.AddWithValue("n", name.Substring(dot + 1));
                cmd.Parameters.AddWithValue("s", dot < 0 ? "" : name.Substring(0, dot));
                using (var r = cmd.ExecuteReader())
                    while (r.Read())
                        overloads.Add(new TSqlToPostgres.Overload { Least = r.GetInt32(0), Most = r.GetInt32(1), Names = r.GetFieldValue<string[]>(2), Bits = r.GetFieldValue<bool[]>(3) });
            }
            if (overloads.Count > 0) KnownProcedures[key] = overloads;
            return overloads;
        }

        private static void AssignOutputs(DbDataReader r, List<OleDbParameter> outputs)
        {
            var taken = new HashSet<int>();
            var rest = new List<OleDbParameter>();
            foreach (var p in outputs)
            {
                var name = p.ParameterName.TrimStart('@');
                int i = r.FieldCount - 1;
                while (i >= 0 && (taken.Contains(i) || !string.Equals(r.GetName(i), name, StringComparison.OrdinalIgnoreCase))) i--;
                if (i < 0) { rest.Add(p); continue; }
                taken.Add(i); p.Value = r.GetValue(i);
            }
            int next = 0;
            foreach (var p in rest)
            {
                while (taken.Contains(next)) next++;
                if (next >= r.FieldCount) break;
                taken.Add(next); p.Value = r.GetValue(next);
            }
        }

        /// <summary>Each '?' outside quotes, brackets and comments becomes @p0, @p1, ...</summary>
        private static string ReplaceMarks(string sql, ref int count)
        {
            var sb = new StringBuilder(sql.Length + 16);
            for (int i = 0; i < sql.Length; i++)
            {
                char ch = sql[i];
                char close = ch == '\'' ? '\'' : ch == '"' ? '"' : ch == '[' ? ']' : '\0';
                if (close != '\0')
                {
                    int end = sql.IndexOf(close, i + 1);
                    if (end < 0) end = sql.Length - 1;
                    sb.Append(sql, i, end - i + 1); i = end;
                }
                else if (ch == '-' && i + 1 < sql.Length && sql[i + 1] == '-')
                {
                    int end = sql.IndexOf('\n', i); if (end < 0) end = sql.Length - 1;
                    sb.Append(sql, i, end - i + 1); i = end;
                }
                else if (ch == '/' && i + 1 < sql.Length && sql[i + 1] == '*')
                {
                    int end = sql.IndexOf("*/", i + 2, StringComparison.Ordinal); end = end < 0 ? sql.Length - 1 : end + 1;
                    sb.Append(sql, i, end - i + 1); i = end;
                }
                else if (ch == '?') sb.Append("@p").Append(count++);
                else sb.Append(ch);
            }
            return sb.ToString();
        }

        private static NpgsqlParameter ToNpgsql(string name, OleDbParameter p)
        {
            var value = p.BoundValue();
            if (value is DataTable table) return TableInput(name, table);
            var t = PgType(p.OleDbType);
            if (!(value is DBNull))
            {
                // The unsigned and one-byte types travel in the next wider signed type.
                if (t == NpgsqlDbType.Smallint) value = Convert.ToInt16(value);
                else if (t == NpgsqlDbType.Integer) value = Convert.ToInt32(value);
                else if (t == NpgsqlDbType.Bigint) value = Convert.ToInt64(value);
                else if (t == NpgsqlDbType.Numeric) value = Convert.ToDecimal(value);
            }
            var np = new NpgsqlParameter { ParameterName = name, Value = value };
            if (t.HasValue) np.NpgsqlDbType = t.Value;
            return np;
        }

        /// <summary>A table input (SQL Server's table-valued parameter, SqlDbType.Structured): a table
        /// of one column goes as an array of its values (an integer[] of IDs, a text[] ...); a table
        /// of several columns as jsonb, an array of one object per row whose keys are the column
        /// names in lower case (so that json_to_recordset(p) AS x(invoiceid integer, ...) reads it).</summary>
        private static NpgsqlParameter TableInput(string name, DataTable table)
        {
            if (table.Columns.Count == 1)
            {
                var type = table.Columns[0].DataType;
                var values = Array.CreateInstance(type, table.Rows.Count);
                for (int i = 0; i < values.Length; i++)
                    if (!(table.Rows[i][0] is DBNull)) values.SetValue(table.Rows[i][0], i);
                return new NpgsqlParameter { ParameterName = name, Value = values };
            }
            var sb = new StringBuilder("[");
            foreach (DataRow row in table.Rows)
            {
                sb.Append(sb.Length > 1 ? ",{" : "{");
                for (int i = 0; i < table.Columns.Count; i++)
                {
                    if (i > 0) sb.Append(',');
                    JsonString(sb, table.Columns[i].ColumnName.ToLowerInvariant());
                    sb.Append(':');
                    var v = row[i];
                    if (v is DBNull) sb.Append("null");
                    else if (v is bool b) sb.Append(b ? "true" : "false");
                    else if (v is DateTime d) JsonString(sb, d.ToString("yyyy-MM-ddTHH:mm:ss.FFFFFFF", Globalization.CultureInfo.InvariantCulture));
                    else if (v is IConvertible && !(v is string) && !(v is char) && !(v is Enum)) sb.Append(Convert.ToString(v, Globalization.CultureInfo.InvariantCulture));
                    else JsonString(sb, Convert.ToString(v, Globalization.CultureInfo.InvariantCulture));
                }
                sb.Append('}');
            }
            return new NpgsqlParameter { ParameterName = name, Value = sb.Append(']').ToString(), NpgsqlDbType = NpgsqlDbType.Jsonb };
        }

        private static void JsonString(StringBuilder sb, string s)
        {
            sb.Append('"');
            foreach (var ch in s)
            {
                if (ch == '"' || ch == '\\') sb.Append('\\').Append(ch);
                else if (ch < ' ') sb.Append("\\u").Append(((int)ch).ToString("x4"));
                else sb.Append(ch);
            }
            sb.Append('"');
        }

        private static NpgsqlDbType? PgType(OleDbType t)
        {
            switch (t)
            {
                case OleDbType.SmallInt: case OleDbType.TinyInt: case OleDbType.UnsignedTinyInt: return NpgsqlDbType.Smallint;
                case OleDbType.Integer: case OleDbType.UnsignedSmallInt: return NpgsqlDbType.Integer;
                case OleDbType.BigInt: case OleDbType.UnsignedInt: return NpgsqlDbType.Bigint;
                case OleDbType.UnsignedBigInt: case OleDbType.Currency: case OleDbType.Decimal: case OleDbType.Numeric: case OleDbType.VarNumeric: return NpgsqlDbType.Numeric;
                case OleDbType.Single: return NpgsqlDbType.Real;
                case OleDbType.Double: return NpgsqlDbType.Double;
                case OleDbType.Boolean: return NpgsqlDbType.Boolean;
                case OleDbType.Date: case OleDbType.DBTimeStamp: case OleDbType.Filetime: return NpgsqlDbType.Timestamp;
                case OleDbType.DBDate: return NpgsqlDbType.Date;
                case OleDbType.DBTime: return NpgsqlDbType.Time;
                case OleDbType.Guid: return NpgsqlDbType.Uuid;
                case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: return NpgsqlDbType.Bytea;
                case OleDbType.BSTR: case OleDbType.Char: case OleDbType.WChar: case OleDbType.VarChar:
                case OleDbType.LongVarChar: case OleDbType.VarWChar: case OleDbType.LongVarWChar: return NpgsqlDbType.Text;
                default: return null;
            }
        }
    }
}
