using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading.Tasks;

namespace BinarySerializer
{
    public static class MemoryStreamExtensions
    {
        public static async Task AddDataReaderAsync(this MemoryStream stream, IDataReader reader, string tableName, int offset)
        {
            byte[] countBytes = null;

            byte[] buffer = new byte[4];   // Buffer to read the next 4 bytes from the stream
            

            // Check if this is the first response
            if (stream.Length == 0 || stream.Length == offset)
            {
                // Set the count bytes to 1
                countBytes = BitConverter.GetBytes(1);

                // Write the count bytes into the stream
                await stream.WriteAsync(countBytes, 0, countBytes.Length);
            }
            else
            {
                // Move Position from begin to offset
                stream.Seek(offset, SeekOrigin.Begin);

                // Read 4 bytes from the stream
                await stream.ReadAsync(buffer, 0, 4);

                // Conver the 4 bytes to an INT and incremment by 1
                countBytes = BitConverter.GetBytes(BitConverter.ToInt32(buffer, 0) + 1);

                // Move back to offset
                stream.Seek(offset, SeekOrigin.Begin);

                // Write the 4 byte count value to the stream
                await stream.WriteAsync(countBytes, 0, countBytes.Length);

                // Move to the end of the file
                stream.Seek(0, SeekOrigin.End);

            }


            // Serialize the SQLResponse
            byte[] bytes = Serializer.SerializeWithHeader(reader, tableName);

            // Write the data into the stream
            countBytes = BitConverter.GetBytes(bytes.Length);

            stream.Write(countBytes, 0, countBytes.Length);
            stream.Write(bytes, 0, bytes.Length);
        }
    }
}
