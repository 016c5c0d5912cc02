/*
 * Builds DataTables from a MultiResultBinaryDataReader and names each table after the active
 * result. DataTable.Load consumes the current result and then advances the reader to the next one.
 * That advance is what moves the loop in ToDataSet forward until IsClosed reports true.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;

namespace BinarySerializer
{
    public static class MultipleDataReaderExtensions
    {
        public static DataTable ToDataTable(this MultiResultBinaryDataReader result)
        {
            DataTable dt = new DataTable()
            {
                TableName = result.TableName
            };
            dt.Load(result);
            return dt;
        }

        public static void ToDataSet(this MultiResultBinaryDataReader result, DataSet ds)
        {
            do
            {
                DataTable dt = new DataTable();
                dt.TableName = result.TableName;
                dt.Load(result);

                // An existing table with the same name is replaced, not merged.
                if (ds.Tables.Contains(dt.TableName))
                    ds.Tables.Remove(dt.TableName);
                
                ds.Tables.Add(dt);

            } while (!result.IsClosed);
        }

    }
}
