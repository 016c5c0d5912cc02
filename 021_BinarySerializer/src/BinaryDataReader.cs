using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Text;

namespace BinarySerializer
{
    /// <summary>
    /// Reads back one result set written by Serializer.SerializeWithHeader: the table name, the
    /// optional schema table, the field names and types, then the rows up to the end of the data.
    /// </summary>
    public class BinaryDataReader : IDataReader
    {
        private readonly string[] _names;
        private readonly string[] _typeNames;
        private readonly List<object[]> _rows = new List<object[]>();
        private readonly DataTable _schemaTable;
        private int _row = -1;
        private bool _closed;

        public BinaryDataReader(byte[] data)
        {
            var reader = new BinaryReader(new MemoryStream(data), Encoding.UTF8);
            TableName = reader.ReadString();

            int schemaColumns = reader.ReadInt32();
            if (schemaColumns > 0)
            {
                _schemaTable = new DataTable("SchemaTable");
                var schemaTypes = new string[schemaColumns];
                for (int i = 0; i < schemaColumns; i++)
                {
                    string name = reader.ReadString();
                    schemaTypes[i] = reader.ReadString();
                    _schemaTable.Columns.Add(name, Type.GetType(schemaTypes[i]) ?? typeof(object));
                }
                int schemaRows = reader.ReadInt32();
                for (int r = 0; r < schemaRows; r++)
                    _schemaTable.Rows.Add(ReadRow(reader, schemaTypes));
            }

            int fieldCount = reader.ReadInt32();
            _names = new string[fieldCount];
            _typeNames = new string[fieldCount];
            for (int i = 0; i < fieldCount; i++)
            {
                _names[i] = reader.ReadString();
                _typeNames[i] = reader.ReadString();
            }
            while (reader.BaseStream.Position < reader.BaseStream.Length)
                _rows.Add(ReadRow(reader, _typeNames));
        }

        public string TableName { get; }

        private static object[] ReadRow(BinaryReader reader, string[] typeNames)
        {
            var row = new object[typeNames.Length];
            for (int i = 0; i < row.Length; i++)
                row[i] = reader.ReadBoolean() ? ReadValue(reader, typeNames[i]) : DBNull.Value;
            return row;
        }

        // The counterpart of Serializer.WriteValue.
        private static object ReadValue(BinaryReader br, string typeName)
        {
            switch (typeName)
            {
                case "System.Int32": return br.ReadInt32();
                case "System.Int64": return br.ReadInt64();
                case "System.Int16": return br.ReadInt16();
                case "System.Byte": return br.ReadByte();
                case "System.Boolean": return br.ReadBoolean();
                case "System.Single": return br.ReadSingle();
                case "System.Double": return br.ReadDouble();
                case "System.Decimal": return br.ReadDecimal();
                case "System.String": return br.ReadString();
                case "System.DateTime": return DateTime.FromBinary(br.ReadInt64());
                case "System.Byte[]": return br.ReadBytes(br.ReadInt32());
                case "System.Guid": return new Guid(br.ReadBytes(16));
                case "System.DateTimeOffset":
                    var dt = DateTime.FromBinary(br.ReadInt64());
                    return new DateTimeOffset(DateTime.SpecifyKind(dt, DateTimeKind.Unspecified), TimeSpan.FromMinutes(br.ReadInt16()));
                case "System.TimeSpan": return new TimeSpan(br.ReadInt64());
                case "System.Type": return (object)Type.GetType(br.ReadString()) ?? DBNull.Value;
                default: throw new NotSupportedException($"Cannot deserialize {typeName}");
            }
        }

        public bool Read()
        {
            if (_row < _rows.Count) _row++;
            return _row < _rows.Count;
        }

        public bool NextResult() => false;
        public int FieldCount => _names.Length;
        public int Depth => 0;
        public bool IsClosed => _closed;
        public int RecordsAffected => -1;
        public void Close() => _closed = true;
        public void Dispose() => Close();
        public DataTable GetSchemaTable() => _schemaTable;

        public object GetValue(int i) => _rows[_row][i];
        public bool IsDBNull(int i) => GetValue(i) is DBNull;
        public string GetName(int i) => _names[i];
        public Type GetFieldType(int i) => Type.GetType(_typeNames[i]) ?? typeof(object);
        public string GetDataTypeName(int i) => _typeNames[i];

        public int GetOrdinal(string name)
        {
            for (int i = 0; i < _names.Length; i++)
                if (string.Equals(_names[i], name, StringComparison.OrdinalIgnoreCase)) return i;
            throw new IndexOutOfRangeException(name);
        }

        public int GetValues(object[] values)
        {
            int n = Math.Min(values.Length, FieldCount);
            Array.Copy(_rows[_row], values, n);
            return n;
        }

        public object this[int i] => GetValue(i);
        public object this[string name] => GetValue(GetOrdinal(name));

        public bool GetBoolean(int i) => (bool)GetValue(i);
        public byte GetByte(int i) => (byte)GetValue(i);
        public char GetChar(int i) => Convert.ToChar(GetValue(i));
        public DateTime GetDateTime(int i) => (DateTime)GetValue(i);
        public decimal GetDecimal(int i) => (decimal)GetValue(i);
        public double GetDouble(int i) => (double)GetValue(i);
        public float GetFloat(int i) => (float)GetValue(i);
        public Guid GetGuid(int i) => (Guid)GetValue(i);
        public short GetInt16(int i) => (short)GetValue(i);
        public int GetInt32(int i) => (int)GetValue(i);
        public long GetInt64(int i) => (long)GetValue(i);
        public string GetString(int i) => (string)GetValue(i);

        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length)
        {
            var data = (byte[])GetValue(i);
            if (buffer == null) return data.Length;
            int n = (int)Math.Max(0, Math.Min(length, data.Length - fieldOffset));
            Array.Copy(data, fieldOffset, buffer, bufferoffset, n);
            return n;
        }

        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length)
        {
            var data = GetString(i);
            if (buffer == null) return data.Length;
            int n = (int)Math.Max(0, Math.Min(length, data.Length - fieldoffset));
            data.CopyTo((int)fieldoffset, buffer, bufferoffset, n);
            return n;
        }

        public IDataReader GetData(int i) => throw new NotSupportedException();
    }
}
