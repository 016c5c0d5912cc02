/*
 * Carries JSON request data, and converts DataTable and DataSet values for Json.NET by embedding
 * them as XML with schema inside a small object. Before writing, rows are copied into a schema
 * clone whose DateTime columns are set to Unspecified mode and whose values lose their
 * DateTimeKind, so clock times are written without zone conversion. ReadJson reverses the
 * wrapping, choosing the path from the "__type" tag.
 */
using System;
using System.Collections.Generic;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.Data;
using System.Linq;
using System.IO;
using Microsoft.VisualBasic;

namespace BinarySerializer
{
    public class JsonRequest
    {
        /// <summary>
        /// New requests use ExecuteSQL when no operation is set.
        /// </summary>
        public ServerOperation Operation { get; set; } = ServerOperation.ExecuteSQL;
        public Dictionary<string, object> Parameters { get; set; } = new Dictionary<string, object>();
        public string UserJSON { get; set; } = string.Empty;
        public bool compress { get; set; }
    }

    public class DataSetOrTableConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            // Assignability is checked, so subclasses of DataTable or DataSet are handled too.
            return typeof(DataTable).IsAssignableFrom(objectType) || typeof(DataSet).IsAssignableFrom(objectType);
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            // Serialize DataTable/DataSet as JSON object: { "__type":"DataTable", "xml": "<xml...>" }
            writer.WriteStartObject();
            if (value is DataTable dt)
            {
                // Clone copies only the schema, so the caller's table is left unchanged and the
                // DateTime mode can be switched before any rows are loaded.
                var copy = dt.Clone();
                FillWithUnspecifiedDateTimeMode(dt, copy);
                writer.WritePropertyName("__type");
                writer.WriteValue("DataTable");
                writer.WritePropertyName("xml");
                using (var sw = new StringWriter())
                {
                    // WriteSchema embeds the column definitions so that the reading side can
                    // rebuild the column types.
                    copy.WriteXml(sw, XmlWriteMode.WriteSchema);
                    writer.WriteValue(sw.ToString());
                }
            }
            else if (value is DataSet ds)
            {
                writer.WritePropertyName("__type");
                writer.WriteValue("DataSet");
                writer.WritePropertyName("xml");
                using (var sw = new StringWriter())
                {
                    var copy = ds.Clone();
                    // With constraints off, rows can be imported table by table without keys or
                    // relations failing while related tables are still empty.
                    copy.EnforceConstraints = false;
                    foreach (DataTable t in ds.Tables)
                    {
                        // The lookup uses both name and namespace because a DataSet may hold
                        // tables with the same name in different namespaces.
                        FillWithUnspecifiedDateTimeMode(t, copy.Tables[t.TableName, t.Namespace]);
                    }

                    copy.WriteXml(sw, XmlWriteMode.WriteSchema);
                    writer.WriteValue(sw.ToString());
                }
            }
            writer.WriteEndObject();
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            var obj = JObject.Load(reader);
            string type = obj["__type"]?.ToString();
            string xml = obj["xml"]?.ToString();
            // A missing or empty "__type" or "xml" yields null instead of an exception.
            if (string.IsNullOrEmpty(type) || string.IsNullOrEmpty(xml)) return null;
            if (type == "DataTable")
            {
                var sr = new StringReader(xml);
                // Try to read as DataTable; if that fails, fall back to DataSet and return the first table
                var dt = new DataTable();
                try
                {
                    dt.ReadXml(sr);
                    return dt;
                }
                catch
                {
                    // Use new StringReader for DataSet parsing
                    var ds = new DataSet();
                    ds.ReadXml(new StringReader(xml));
                    // When the XML holds several tables only the first is returned, and no tables
                    // yields null.
                    if (ds.Tables.Count > 0)
                        return ds.Tables[0];
                    return null;
                }
            }
            if (type == "DataSet")
            {
                var ds = new DataSet();
                using (var sr = new StringReader(xml))
                {
                    // ReadSchema builds the tables from the inline schema that WriteJson wrote.
                    ds.ReadXml(sr, XmlReadMode.ReadSchema);
                }
                return ds;
            }
            return null;
        }

        /// <summary>
        /// Imports every source row into the empty copy, which must share the source's columns,
        /// then clears the DateTimeKind of each copied value.
        /// </summary>
        private static void FillWithUnspecifiedDateTimeMode(DataTable source, DataTable copy)
        {
            foreach (DataColumn column in copy.Columns)
            {
                if (column.DataType == typeof(DateTime))
                {
                    column.DateTimeMode = DataSetDateTime.Unspecified;
                }
            }

            // BeginLoadData suspends notifications, index upkeep and constraint checks during the
            // bulk import.
            copy.BeginLoadData();
            foreach (DataRow row in source.Rows)
            {
                copy.ImportRow(row);
            }

            copy.EndLoadData();
            NormalizeDateTimeKinds(copy);
        }

        private static void NormalizeDateTimeKinds(DataTable dt)
        {
            var dateColumns = dt.Columns.Cast<DataColumn>()
                .Where(c => c.DataType == typeof(DateTime))
                .ToList();

            // Tables without DateTime columns return early and skip the load-mode round trip.
            if (dateColumns.Count == 0)
            {
                return;
            }

            dt.BeginLoadData();
            foreach (DataRow row in dt.Rows)
            {
                foreach (DataColumn column in dateColumns)
                {
                    if (row.IsNull(column))
                    {
                        continue;
                    }

                    column.DateTimeMode = DataSetDateTime.Unspecified;
                    DateTime dateValue = (DateTime)row[column];
                    // SpecifyKind keeps the clock reading: a Utc value at 10:00 stays 10:00, and
                    // only its Kind becomes Unspecified.
                    if (dateValue.Kind != DateTimeKind.Unspecified)
                    {
                        row[column] = DateTime.SpecifyKind(dateValue, DateTimeKind.Unspecified);
                    }
                }
            }

            dt.EndLoadData();
        }
    }
}
