/*
 * Maps one row to a knowledge-base item, keeping the default and the override required-action text
 * side by side.
 */
using System.Data;
using xNull;

namespace ComplianceMaintenance
{
    public class KBItem
    {

        public int KBItemID { get; set; }
        public int KBCatID { get; set; }
        public string ItemName { get; set; }
        public string DefaultRequiredAction { get; set; }
        public string OverrideRequiredAction { get; set; }

        public KBItem(DataRow dr)
        {
            KBItemID = dr["KBItemID"].iNull();
            KBCatID = dr["KBCatID"].iNull();
            ItemName = dr["ItemName"].sNull();
            // The default text comes from the RequiredAction column, not from a column named after
            // the property.
            DefaultRequiredAction = dr["RequiredAction"].sNull();
            OverrideRequiredAction = dr["OverrideRequiredAction"].sNull();
        }
    }
}
