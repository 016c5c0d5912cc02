/*
 * Pairs a DataTable of parameters with a table name and carries data only.
 */
using System.Data;

namespace BinarySerializer
{
    public class PostGLEntryResult
    {
        public DataTable Params { get; set; }
        public string TableName { get; set; }
    }

}
