/*
 * Builds a budget record for one account from a data row, formats its amounts as currency text,
 * and deep copies itself. The constructor always reads RemainingAmount, while BudgetAmount and
 * CurrentAmount are optional columns; BudgetSet records whether a budget value was present. Clone
 * writes the object to a memory stream with BinaryFormatter and reads it back as a new instance.
 */
using Abstracts.AP;
using Abstracts.General;
using System.Data;

namespace APBusiness.Models
{
    /// <summary>
    /// Marked serializable so Clone can deep copy it through BinaryFormatter.
    /// </summary>
    [System.Serializable]
    public class APAccountBudgetInfo : APAccountBudgetInfoABS
    {
        public APAccountBudgetInfo() { }

        public APAccountBudgetInfo(AccountDisplayObjABS oAccount, DataRow dr)
        {
            this.Account = oAccount;
            // A direct cast, so a DBNull or non-decimal RemainingAmount throws instead of
            // defaulting.
            this.RemainingAmount = (decimal)dr["RemainingAmount"];
            // Null and DBNull both mean no budget; BudgetAmount then keeps its default and
            // BudgetSet is false.
            if (dr["BudgetAmount"] == null || dr["BudgetAmount"].GetType() == typeof(System.DBNull))
            {
                this.BudgetSet = false;
            }
            else
            {
                this.BudgetSet = true;
                this.BudgetAmount = (decimal)dr["BudgetAmount"];
            }

            if (dr["CurrentAmount"] != null && dr["CurrentAmount"].GetType() != typeof(System.DBNull))
            {
                this.CurrentAmount = (decimal)dr["CurrentAmount"];
            }
        }

        public override string CurrentAmountDisplayString()
        {
            // "{0:C}" follows the current culture, so 1234.5 becomes "$1,234.50" under en-US.
            return string.Format("{0:C}", this.CurrentAmount);
        }

        public override string RemainingAmountDisplayString()
        {
            return string.Format("{0:C}", this.RemainingAmount);
        }

        public override string BudgetAmountDisplayString()
        {
            return string.Format("{0:C}", this.BudgetAmount);
        }

        public override object Clone()
        {
            using (var ms = new System.IO.MemoryStream())
            {
                if (this.GetType().IsSerializable)
                {
                    var formatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                    formatter.Serialize(ms, this);
                    // Rewinds the stream so Deserialize reads from the first byte just written.
                    ms.Position = 0;
                    return formatter.Deserialize(ms);
                }
                else
                {
                    return null;
                }
            }
        }
    }
}
