// Stand-in for System.Data.OleDb (OleDbType, OleDbSchemaGuid, OleDbException): Mono's OleDb types
// throw NotImplementedException. Same names and values as the framework's.
using System;
using System.Runtime.InteropServices;

namespace System.Data.OleDb
{
    public enum OleDbType
    {
        Empty = 0, SmallInt = 2, Integer = 3, Single = 4, Double = 5, Currency = 6, Date = 7, BSTR = 8,
        IDispatch = 9, Error = 10, Boolean = 11, Variant = 12, IUnknown = 13, Decimal = 14, TinyInt = 16,
        UnsignedTinyInt = 17, UnsignedSmallInt = 18, UnsignedInt = 19, BigInt = 20, UnsignedBigInt = 21,
        Filetime = 64, Guid = 72, Binary = 128, Char = 129, WChar = 130, Numeric = 131, DBDate = 133,
        DBTime = 134, DBTimeStamp = 135, PropVariant = 138, VarNumeric = 139, VarChar = 200,
        LongVarChar = 201, VarWChar = 202, LongVarWChar = 203, VarBinary = 204, LongVarBinary = 205,
    }

    public sealed class OleDbSchemaGuid
    {
        public static readonly Guid Tables = new Guid("c8b52229-5cf3-11ce-ade5-00aa0044773d");
    }

    /// <summary>A fault reported by the database or the workbook behind an OleDbConnection.</summary>
    [Serializable]
    public sealed class OleDbException : ExternalException
    {
        internal OleDbException(string message, Exception inner = null) : base(message, inner)
        {
            HResult = unchecked((int)0x80040E14);
        }

        internal static OleDbException Wrap(Exception ex) => ex as OleDbException ?? new OleDbException(ex.Message, ex);
    }
}
