/*
 * Loads one applied-payment record from a database row, linking a payment to an invoice line item
 * and filling in its GL account and cost center. The caller supplies account and cost center
 * objects, which are used only if the base type has not already created them.
 */
using Abstracts.AP.Payments;
using Abstracts.General;
using Caliber.Models;
using System;
using System.Data;
using System.IO;

namespace APBusiness.Models.Payments
{
    [Serializable]
    public class AppliedPaymentAPRecord : AppliedPaymentAPRecordABS
    {
        #region --constructors--
        public AppliedPaymentAPRecord()
            : base()
        {
        }

        public AppliedPaymentAPRecord(DataRow dr, AccountDisplayObjABS accountObj, CostCenterDisplayObjABS costCenterObj)
        {
            ID = (int)dr["ID"];
            PaymentID = (int)dr["PaymentID"];
            InvoiceID = (int)dr["InvoiceID"];
            LineItemID = (int)dr["LineItemID"];

            // If the base left PaymentGLAccount null, accountObj is assigned and its fields are
            // overwritten from the row. If accountObj is also null, the three account columns are
            // not read.
            if (PaymentGLAccount == null)
            {
                PaymentGLAccount = accountObj;
            }
            if (PaymentGLAccount != null)
            {
                PaymentGLAccount.AccountID = (int)dr["AccountID"];
                PaymentGLAccount.AccountName = (string)dr["AccountName"];
                PaymentGLAccount.AccountNumber = (string)dr["AccountNumber"];
            }

            // The cost center follows the same rule. The row column holding its name is Name, and
            // all five reads are unguarded, so DBNull there throws InvalidCastException.
            if (CostCenter == null)
            {
                CostCenter = costCenterObj;
            }
            if (CostCenter != null)
            {
                CostCenter.CostCenterID = (int)dr["CostCenterID"];
                CostCenter.Name = (string)dr["Name"];
                CostCenter.CostCenterNumber = (int)dr["CostCenterNumber"];
                CostCenter.ClientID = (int)dr["ClientID"];
                CostCenter.IsExpense = (bool)dr["IsExpense"];
            }

            Amount = (decimal)dr["Amount"];
            GLTransactionID = (int)dr["GLTransactionID"];
        }

        #endregion
        public override Object Clone()
        {
            using (MemoryStream memStream = new MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    System.Runtime.Serialization.Formatters.Binary.BinaryFormatter binaryFormatter = new System.Runtime.Serialization.Formatters.Binary.BinaryFormatter();
                    binaryFormatter.Serialize(memStream, this);
                    memStream.Position = 0;
                    return binaryFormatter.Deserialize(memStream);
                }
                return null;
            }
        }
    }
}
