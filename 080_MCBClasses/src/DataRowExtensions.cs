/*
 * Provides FieldOrDefault, the null-tolerant column reader that the record classes use when they
 * fill properties from a DataRow.
 */
#region Imports
using System;
using System.Data;
#endregion

namespace MCBClasses
{
    public static class DataRowExtensions
    {
        /// <summary>
        /// A null string column gives an empty string, and a null column of any other type gives
        /// default(T), such as 0.
        /// </summary>
        public static T FieldOrDefault<T>(this DataRow row, string columnName) =>
            typeof(T) == typeof(string) ?
            (row.IsNull(columnName) ? GetValue<T>("") :
                row.Field<T>(columnName)) :
            (row.IsNull(columnName) ? default(T) :
                row.Field<T>(columnName));

        private static T GetValue<T>(string value)
        {
            return (T)Convert.ChangeType(value, typeof(T));
        }
    }
}
