/*
 * Presents a list of BinaryDataReader objects as one IDataReader with several result sets. The
 * _current index picks the active reader, and nearly every member forwards to it. NextResult
 * advances the index, and IsClosed turns true once the index passes the last reader. After that,
 * or if the list is empty, the forwarding members throw from the list indexer.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;

namespace BinarySerializer
{
    public class MultiResultBinaryDataReader : IDataReader
    {
        /// <summary>
        /// The list is kept as given, so this reader and the caller share the same list instance.
        /// </summary>
        private readonly List<BinaryDataReader> _readers;
        private int _current;

        public MultiResultBinaryDataReader(List<BinaryDataReader> readers)
        {
            this._readers = readers;
        }

        public bool Read()
        {
            // False marks the end of the current result only; moving to the next result needs
            // NextResult.
            return _readers[_current].Read();
        }

        public bool NextResult()
        {
            // The index grows on every call, even past the end. With two readers, the first call
            // gives 1 and returns true, the second gives 2 and returns false, and IsClosed then
            // reports true.
            _current++;
            if (_current >= _readers.Count)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// TableName is not part of IDataReader; it lets callers name the table built from each
        /// result.
        /// </summary>
        public string TableName { get { return _readers[_current].TableName; } }

        public int FieldCount { get { return _readers[_current].FieldCount; } }

        public object GetValue(int i)
        {
            return _readers[_current].GetValue(i);
        }

        public bool IsDBNull(int i)
        {
            return _readers[_current].IsDBNull(i);
        }

        public string GetName(int i)
        {
            return _readers[_current].GetName(i);
        }

        public Type GetFieldType(int i)
        {
            return _readers[_current].GetFieldType(i);
        }

        public int GetOrdinal(string name)
        {
            return _readers[_current].GetOrdinal(name);
        }

        public void Close()
        {
            // Dispose has an empty body, so closing leaves the position and IsClosed unchanged.
            Dispose();
        }

        public DataTable GetSchemaTable()
        {
            return _readers[_current].GetSchemaTable();
        }

        public int Depth { get { return 0; } }
        public bool IsClosed { get { return _current >= _readers.Count; } }
        /// <summary>
        /// -1 reports the affected row count as unknown, which is the ADO.NET convention for reads.
        /// </summary>
        public int RecordsAffected { get { return -1; } }


        public void Dispose()
        {
            
        }

        public bool GetBoolean(int i)
        {
            return _readers[_current].GetBoolean(i);
        }

        public byte GetByte(int i)
        {
            return _readers[_current].GetByte(i);
        }

        public long GetBytes(int i, long fieldOffset, byte[] buffer, int bufferoffset, int length)
        {
            // Chunked reads are not offered; a binary value comes back whole through GetValue or
            // the indexers.
            throw new NotSupportedException();
        }
        public char GetChar(int i)
        {
            return _readers[_current].GetChar(i);
        }

        public long GetChars(int i, long fieldoffset, char[] buffer, int bufferoffset, int length)
        {
            throw new NotSupportedException();
        }

        public IDataReader GetData(int i)
        {
            throw new NotSupportedException();
        }
        public string GetDataTypeName(int i)
        {
            return _readers[_current].GetDataTypeName(i);
        }

        public DateTime GetDateTime(int i)
        {
            return _readers[_current].GetDateTime(i);
        }

        public decimal GetDecimal(int i)
        {
            return _readers[_current].GetDecimal(i);
        }

        public double GetDouble(int i)
        {
            return _readers[_current].GetDouble(i);
        }

        public float GetFloat(int i)
        {
            return _readers[_current].GetFloat(i);
        }

        public Guid GetGuid(int i)
        {
            return _readers[_current].GetGuid(i);
        }

        public short GetInt16(int i)
        {
            return _readers[_current].GetInt16(i);
        }

        public int GetInt32(int i)
        {
            return _readers[_current].GetInt32(i);
        }

        public long GetInt64(int i)
        {
            return _readers[_current].GetInt64(i);
        }

        public string GetString(int i)
        {
            return _readers[_current].GetString(i);
        }

        public int GetValues(object[] values)
        {
            // Copies the smaller of the array length and FieldCount: a 3-slot array over 5 fields
            // fills 3 slots and returns 3.
            int num = Math.Min(values.Length, FieldCount);
            for (int i = 0; i < num; i++)
            {
                values[i] = GetValue(i);
            }
            return num;
        }
        public object this[int i] => _readers[_current][i];

        public object this[string name] => _readers[_current][name];


    }
}
