// Stand-in for System.Data.OleDb.OleDbParameter and OleDbParameterCollection (Mono's throw
// NotImplementedException). A parameter carries name, type, direction, size, precision, scale and
// value; the command hands them to the database in order (OLE DB binds by position).
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.Common;
using System.Globalization;

namespace System.Data.OleDb
{
    public sealed class OleDbParameter : DbParameter, ICloneable
    {
        private OleDbType? _type;
        private string _name = "";
        private string _sourceColumn = "";
        private object _value;

        public OleDbParameter() { }
        public OleDbParameter(string name, object value) { ParameterName = name; Value = value; }
        public OleDbParameter(string name, OleDbType dataType) { ParameterName = name; OleDbType = dataType; }
        public OleDbParameter(string name, OleDbType dataType, int size) : this(name, dataType) { Size = size; }
        public OleDbParameter(string name, OleDbType dataType, int size, string srcColumn) : this(name, dataType, size) { SourceColumn = srcColumn; }
        public OleDbParameter(string parameterName, OleDbType dbType, int size, ParameterDirection direction, bool isNullable,
            byte precision, byte scale, string srcColumn, DataRowVersion srcVersion, object value) : this(parameterName, dbType, size, srcColumn)
        {
            Direction = direction; IsNullable = isNullable; Precision = precision; Scale = scale; SourceVersion = srcVersion; Value = value;
        }

        public override string ParameterName { get => _name; set => _name = value ?? ""; }
        public override object Value { get => _value; set => _value = value; }
        public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
        public override int Size { get; set; }
        public override bool IsNullable { get; set; }
        public override byte Precision { get; set; }
        public override byte Scale { get; set; }
        public override string SourceColumn { get => _sourceColumn; set => _sourceColumn = value ?? ""; }
        public override bool SourceColumnNullMapping { get; set; }
        public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;

        /// <summary>The type set, else the one that the value's type calls for (as OLE DB infers it).</summary>
        public OleDbType OleDbType
        {
            get => _type ?? Infer(_value);
            set => _type = value;
        }

        public override DbType DbType
        {
            get => ToDbType(OleDbType);
            set => _type = FromDbType(value);
        }

        public override void ResetDbType() => _type = null;
        public override string ToString() => ParameterName;
        object ICloneable.Clone() => MemberwiseClone();

        /// <summary>The value as the parameter's type holds it (a string "5" for an Integer is 5), as OLE DB converts it on binding.</summary>
        internal object BoundValue()
        {
            if (_value == null || _value is DBNull) return DBNull.Value;
            var clr = ClrType(OleDbType);
            if (clr == null || clr.IsInstanceOfType(_value)) return _value;
            if (clr == typeof(string)) return Convert.ToString(_value, CultureInfo.InvariantCulture);
            if (clr == typeof(Guid)) return _value is string g ? new Guid(g) : _value;
            if (clr == typeof(bool) && _value is string b && int.TryParse(b, out var n)) return n != 0;
            return _value is IConvertible ? Convert.ChangeType(_value, clr, CultureInfo.InvariantCulture) : _value;
        }

        internal static Type ClrType(OleDbType t)
        {
            switch (t)
            {
                case OleDbType.SmallInt: return typeof(short);
                case OleDbType.Integer: return typeof(int);
                case OleDbType.BigInt: return typeof(long);
                case OleDbType.TinyInt: return typeof(sbyte);
                case OleDbType.UnsignedTinyInt: return typeof(byte);
                case OleDbType.UnsignedSmallInt: return typeof(ushort);
                case OleDbType.UnsignedInt: return typeof(uint);
                case OleDbType.UnsignedBigInt: return typeof(ulong);
                case OleDbType.Single: return typeof(float);
                case OleDbType.Double: return typeof(double);
                case OleDbType.Currency: case OleDbType.Decimal: case OleDbType.Numeric: case OleDbType.VarNumeric: return typeof(decimal);
                case OleDbType.Date: case OleDbType.DBDate: case OleDbType.DBTimeStamp: case OleDbType.Filetime: return typeof(DateTime);
                case OleDbType.DBTime: return typeof(TimeSpan);
                case OleDbType.Boolean: return typeof(bool);
                case OleDbType.Guid: return typeof(Guid);
                case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: return typeof(byte[]);
                case OleDbType.BSTR: case OleDbType.Char: case OleDbType.WChar: case OleDbType.VarChar:
                case OleDbType.LongVarChar: case OleDbType.VarWChar: case OleDbType.LongVarWChar: return typeof(string);
                default: return null;
            }
        }

        private static OleDbType Infer(object v)
        {
            switch (v)
            {
                case null: case DBNull _: case string _: return OleDbType.VarWChar;
                case int _: return OleDbType.Integer;
                case long _: return OleDbType.BigInt;
                case short _: return OleDbType.SmallInt;
                case byte _: return OleDbType.UnsignedTinyInt;
                case sbyte _: return OleDbType.TinyInt;
                case bool _: return OleDbType.Boolean;
                case decimal _: return OleDbType.Decimal;
                case double _: return OleDbType.Double;
                case float _: return OleDbType.Single;
                case DateTime _: return OleDbType.DBTimeStamp;
                case TimeSpan _: return OleDbType.DBTime;
                case Guid _: return OleDbType.Guid;
                case byte[] _: return OleDbType.VarBinary;
                case char _: return OleDbType.WChar;
                default: return OleDbType.Variant;
            }
        }

        /// <summary>
        /// UnsignedSmallInt, UnsignedInt and UnsignedBigInt fall to DbType.Object here, while the
        /// real OleDbParameter reports UInt16, UInt32 and UInt64 for them.
        /// </summary>
        private static DbType ToDbType(OleDbType t)
        {
            switch (t)
            {
                case OleDbType.SmallInt: return DbType.Int16;
                case OleDbType.Integer: return DbType.Int32;
                case OleDbType.BigInt: return DbType.Int64;
                case OleDbType.TinyInt: return DbType.SByte;
                case OleDbType.UnsignedTinyInt: return DbType.Byte;
                case OleDbType.Single: return DbType.Single;
                case OleDbType.Double: return DbType.Double;
                case OleDbType.Currency: return DbType.Currency;
                case OleDbType.Decimal: case OleDbType.Numeric: case OleDbType.VarNumeric: return DbType.Decimal;
                case OleDbType.Date: case OleDbType.DBTimeStamp: case OleDbType.Filetime: return DbType.DateTime;
                case OleDbType.DBDate: return DbType.Date;
                case OleDbType.DBTime: return DbType.Time;
                case OleDbType.Boolean: return DbType.Boolean;
                case OleDbType.Guid: return DbType.Guid;
                case OleDbType.Binary: case OleDbType.VarBinary: case OleDbType.LongVarBinary: return DbType.Binary;
                case OleDbType.Char: case OleDbType.VarChar: case OleDbType.LongVarChar: return DbType.AnsiString;
                case OleDbType.WChar: case OleDbType.BSTR: case OleDbType.VarWChar: case OleDbType.LongVarWChar: return DbType.String;
                default: return DbType.Object;
            }
        }

        /// <summary>
        /// DbType.UInt16, UInt32 and UInt64 become Variant here, while the real OleDbParameter maps
        /// them to UnsignedSmallInt, UnsignedInt and UnsignedBigInt.
        /// </summary>
        private static OleDbType FromDbType(DbType t)
        {
            switch (t)
            {
                case DbType.Int16: return OleDbType.SmallInt;
                case DbType.Int32: return OleDbType.Integer;
                case DbType.Int64: return OleDbType.BigInt;
                case DbType.SByte: return OleDbType.TinyInt;
                case DbType.Byte: return OleDbType.UnsignedTinyInt;
                case DbType.Single: return OleDbType.Single;
                case DbType.Double: return OleDbType.Double;
                case DbType.Currency: return OleDbType.Currency;
                case DbType.Decimal: case DbType.VarNumeric: return OleDbType.Decimal;
                case DbType.Date: return OleDbType.DBDate;
                case DbType.Time: return OleDbType.DBTime;
                case DbType.DateTime: case DbType.DateTime2: case DbType.DateTimeOffset: return OleDbType.DBTimeStamp;
                case DbType.Boolean: return OleDbType.Boolean;
                case DbType.Guid: return OleDbType.Guid;
                case DbType.Binary: return OleDbType.VarBinary;
                case DbType.AnsiString: case DbType.AnsiStringFixedLength: return OleDbType.VarChar;
                case DbType.String: case DbType.StringFixedLength: case DbType.Xml: return OleDbType.VarWChar;
                default: return OleDbType.Variant;
            }
        }
    }

    public sealed class OleDbParameterCollection : DbParameterCollection
    {
        private readonly List<OleDbParameter> _items = new List<OleDbParameter>();

        internal OleDbParameterCollection() { }

        public new OleDbParameter this[int index] { get => _items[index]; set => _items[index] = value; }
        public new OleDbParameter this[string parameterName] { get => _items[Find(parameterName)]; set => _items[Find(parameterName)] = value; }

        /// <summary>
        /// A parameter that is already in this or another collection is added again without
        /// complaint here, while the real collection throws ArgumentException for a parameter
        /// another collection already holds.
        /// </summary>
        public OleDbParameter Add(OleDbParameter value) { _items.Add(value ?? throw new ArgumentNullException(nameof(value))); return value; }
        public override int Add(object value) { Add((OleDbParameter)value); return _items.Count - 1; }
        public OleDbParameter Add(string parameterName, object value) => Add(new OleDbParameter(parameterName, value));
        public OleDbParameter Add(string parameterName, OleDbType oleDbType) => Add(new OleDbParameter(parameterName, oleDbType));
        public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size) => Add(new OleDbParameter(parameterName, oleDbType, size));
        public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size, string sourceColumn) => Add(new OleDbParameter(parameterName, oleDbType, size, sourceColumn));
        public OleDbParameter AddWithValue(string parameterName, object value) => Add(new OleDbParameter(parameterName, value));
        public void AddRange(OleDbParameter[] values) { foreach (var p in values) Add(p); }
        public override void AddRange(Array values) { foreach (var p in values) Add(p); }

        public override int Count => _items.Count;
        public override object SyncRoot => ((ICollection)_items).SyncRoot;
        public override bool IsFixedSize => false;
        public override bool IsReadOnly => false;
        public override bool IsSynchronized => false;

        public override void Clear() => _items.Clear();
        public override bool Contains(object value) => value is OleDbParameter p && _items.Contains(p);
        public override bool Contains(string value) => IndexOf(value) >= 0;
        public bool Contains(OleDbParameter value) => _items.Contains(value);
        public override void CopyTo(Array array, int index) => ((ICollection)_items).CopyTo(array, index);
        public void CopyTo(OleDbParameter[] array, int index) => _items.CopyTo(array, index);
        public override IEnumerator GetEnumerator() => _items.GetEnumerator();
        public override int IndexOf(object value) => value is OleDbParameter p ? _items.IndexOf(p) : -1;
        public int IndexOf(OleDbParameter value) => _items.IndexOf(value);
        public override int IndexOf(string parameterName) => _items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase));
        public override void Insert(int index, object value) => _items.Insert(index, (OleDbParameter)value);
        public void Insert(int index, OleDbParameter value) => _items.Insert(index, value);
        public override void Remove(object value) => _items.Remove((OleDbParameter)value);
        public void Remove(OleDbParameter value) => _items.Remove(value);
        public override void RemoveAt(int index) => _items.RemoveAt(index);
        public override void RemoveAt(string parameterName) => _items.RemoveAt(Find(parameterName));

        protected override DbParameter GetParameter(int index) => _items[index];
        protected override DbParameter GetParameter(string parameterName) => _items[Find(parameterName)];
        protected override void SetParameter(int index, DbParameter value) => _items[index] = (OleDbParameter)value;
        protected override void SetParameter(string parameterName, DbParameter value) => _items[Find(parameterName)] = (OleDbParameter)value;

        private int Find(string name)
        {
            int i = IndexOf(name);
            if (i < 0) throw new IndexOutOfRangeException($"An OleDbParameter with ParameterName '{name}' is not contained by this OleDbParameterCollection.");
            return i;
        }
    }
}
