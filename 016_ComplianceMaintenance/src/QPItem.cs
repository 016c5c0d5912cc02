/*
 * Wraps one row as a category id, an item id and display text taken from the kbitemname column.
 */
using System.Data;
using xNull;
using System.Data.SqlClient;

namespace ComplianceMaintenance
{
    public class QPItem
    {
        
        public int kbcatid { get; set; }
        public int kbitemid { get; set; }
        public string display { get; set; }
        
        public QPItem(DataRow dr)
        {
            kbcatid = dr["kbcatid"].iNull();
            kbitemid = dr["kbitemid"].iNull();
            display = dr["kbitemname"].sNull();
        }
    
    }

}
