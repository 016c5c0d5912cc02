/*
 * Builds a knowledge-base category from one row and gathers its items from a second table,
 * wrapping each row whose KBCatID matches as a KBItem.
 */
using System.Data;
using System.Collections.Generic;
using System.Linq;
using xNull;
using System.Data.SqlClient;

namespace ComplianceMaintenance
{
    public class KBCategory
    {
        public int KBCatID { get; set; }
        public string CategoryName { get; set; }
        public List<KBItem> KBItems { get; set; }
        public KBCategory(DataRow dr, DataTable dt)
        {
            KBCatID = dr["KBCatID"].iNull();
            CategoryName = dr["CategoryName"].sNull();
            KBItems = new List<KBItem>();

            // The filter text is built from the integer id, e.g. "KBCatID = 7"; when no row
            // matches, KBItems stays an empty list.
            List<DataRow> drlist = dt.Select("KBCatID = " + KBCatID.iNull().ToString()).ToList<DataRow>();
            foreach (DataRow d in drlist)
            {
                KBItems.Add(new KBItem(d));
            }
        }

    }
}
