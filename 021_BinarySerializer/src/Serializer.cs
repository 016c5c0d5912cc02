/*
 * Compresses and decompresses byte arrays with GZip, and defines the binary layout for data reader
 * results. SerializeWithHeader turns one reader into a self-contained blob.
 * DeserializeMultipleResults splits a content buffer of count-prefixed and length-prefixed blobs
 * into BinaryDataReader objects wrapped in one MultiResultBinaryDataReader. WriteValue encodes
 * each non-null value without a type tag, so decoding depends on the column types written beside
 * the data.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Data;
using System.IO;
using System.Threading.Tasks;
using System.IO.Compression;

namespace BinarySerializer
{
    public class Serializer
    {
        public static async Task<byte[]> CompressAsync(byte[] data)
        {
            var output = new MemoryStream();
            // The GZip stream must close before ToArray so that its final block and footer are
            // written. ToArray still works after the MemoryStream has been closed along with it.
            using (var gzip = new GZipStream(output, CompressionLevel.Optimal))
            {
                await gzip.WriteAsync(data, 0, data.Length);
            }
            return output.ToArray();
        }

        public static async Task<byte[]> DecompressAsync(byte[] data)
        {
            var input = new GZipStream(new MemoryStream(data), CompressionMode.Decompress);
            var output = new MemoryStream();
            // Reads until the end of the compressed stream; input that is not GZip data throws.
            await input.CopyToAsync(output);
            return output.ToArray();
        }

        public static byte[] Compress(byte[] data)
        {
            var output = new MemoryStream();
            using (var gzip = new GZipStream(output, CompressionLevel.Optimal))
            {
                gzip.Write(data, 0, data.Length);
            }
            return output.ToArray();
        }

        public static byte[] Decompress(byte[] data)
        {
            var input = new GZipStream(new MemoryStream(data), CompressionMode.Decompress);
            var output = new MemoryStream();
            input.CopyTo(output);
            return output.ToArray();
        }
        // Serializa un DataReader a un formato con encabezado detallado
        public static byte[] SerializeWithHeader(IDataReader reader, string tableName)
        {
            // The layout is: table name, schema-table column names and types, schema row count and
            // rows, then the reader's field names and types, then the data rows. Strings are
            // written as BinaryWriter length-prefixed UTF-8.
            MemoryStream stream = new MemoryStream();

            BinaryWriter writer = new BinaryWriter(stream, Encoding.UTF8, true);

  
            // The schema table describes each result column as one of its rows, so its own columns
            // are properties such as ColumnName.
            DataTable schemaTable = reader.GetSchemaTable();

            // Escribir el nombre de la tabla al inicio
            writer.Write(tableName);

            if (schemaTable != null)
            {
                // Escribir metadatos
                writer.Write(schemaTable.Columns.Count);

                foreach (DataColumn col in schemaTable.Columns)
                {
                    writer.Write(col.ColumnName);
                    // BinaryWriter cannot write a null string, so a missing full name becomes an
                    // empty one.
                    writer.Write(col.DataType.FullName ?? "");
                }

                // Obtener el número de filas
                writer.Write(schemaTable.Rows.Count);

                // Escribir datos
                foreach (DataRow row in schemaTable.Rows)
                {
                    foreach (DataColumn column in schemaTable.Columns)
                    {
                        object value = row[column];
                        // Each value is preceded by a bool, and a null writes only the false flag
                        // with no payload.
                        bool isNotNull = value != DBNull.Value;
                        writer.Write(isNotNull);
                        if (isNotNull)
                            WriteValue(writer, value);
                    }
                }
            }
            else
            {
                // Without a schema table, only a zero column count is written, with no row count
                // after it.
                writer.Write(0);
            }

            // Escribir metadatos
            int fieldCount = reader.FieldCount;
            writer.Write(fieldCount);
            for (int i = 0; i < fieldCount; i++)
            {
                string fieldName = reader.GetName(i);
                string fieldType = reader.GetFieldType(i).FullName;
                writer.Write(fieldName);
                writer.Write(fieldType);
            }

            // The data row count is not written, and the rows run to the end of the array. Each
            // blob therefore needs an outer length prefix, such as the one
            // DeserializeMultipleResults reads.
            while (reader.Read())
            {
           

                // Escribir datos
                for (int i = 0; i < fieldCount; i++)
                {
                    if (reader.IsDBNull(i))
                    {
                        writer.Write(false);
                    }
                    else
                    {
                        writer.Write(true);
                        object value = reader.GetValue(i);
                        WriteValue(writer, value);
                    }
                }

            }


            return stream.ToArray();
        }

        /// <summary>
        /// The content at offset holds an int result count, then for each result an int length and
        /// that many bytes. Two results of 100 and 50 bytes take 4 + 104 + 54 = 162 bytes.
        /// </summary>
        public static MultiResultBinaryDataReader DeserializeMultipleResults(BinaryServerResponse response, int offset = 0)
        {
            // Only the two multi-result content types are accepted; any other content type throws.
            if (response.ContentType != BinaryContentType.MultiResultDataReader && response.ContentType != BinaryContentType.ParametersMultiResultDataReader)
                throw new Exception("Invalid content type for multiple datareader");

            List<BinaryDataReader> sqlData = new List<BinaryDataReader>();
            MemoryStream stream = new MemoryStream(response.Content);
            BinaryReader reader = new BinaryReader(stream, Encoding.UTF8);
            // A positive offset skips that many leading bytes before the count is read.
            if (offset > 0)
                stream.Seek(offset, SeekOrigin.Begin);

            // read number of queries
            int queryCount = reader.ReadInt32();
            for (int i = 0; i < queryCount; i++)
            {
                int count = reader.ReadInt32();
                byte[] rawData = reader.ReadBytes(count);
                // Each blob is handed whole to its own BinaryDataReader.
                sqlData.Add(DeserializeSingleResult(rawData));
            }

            return new MultiResultBinaryDataReader(sqlData);
        }

        private static BinaryDataReader DeserializeSingleResult(byte[] data)
        {
            return new BinaryDataReader(data);
        }

        /// <summary>
        /// Writes only the payload, with no type tag. The cases match ToBinaryContent, except that
        /// a Type is written as its FullName string.
        /// </summary>
        private static void WriteValue(BinaryWriter bw, object value)
        {
            switch (value)
            {
                case int tnt:
                    bw.Write(tnt);
                    break;
                case long tnt64:
                    bw.Write(tnt64);
                    break;
                case short tnt16:
                    bw.Write(tnt16);
                    break;
                case byte tnt8:
                    bw.Write(tnt8);
                    break;
                case bool bln:
                    bw.Write(bln);
                    break;
                case float flt:
                    bw.Write(flt);
                    break;
                case double dbl:
                    bw.Write(dbl);
                    break;
                case decimal dec:
                    bw.Write(dec);
                    break;
                case string str:
                    bw.Write(str);
                    break;
                case DateTime dt:
                    bw.Write(dt.ToBinary());
                    break;
                case byte[] dat:
                    bw.Write(dat.Length);
                    bw.Write(dat);
                    break;
                case Guid g:
                    bw.Write(g.ToByteArray());
                    break;
                case DateTimeOffset dto:
                    bw.Write(dto.DateTime.ToBinary());
                    bw.Write((short)dto.Offset.TotalMinutes);
                    break;
                case TimeSpan ts:
                    bw.Write(ts.Ticks);
                    break;
                case Type t:
                    bw.Write(t.FullName);
                    break;
                default:
                    // Types outside the list, such as char or sbyte, throw.
                    throw new NotSupportedException($"Cannot serialize {value.GetType().FullName}");
            }
        }
    }
}
