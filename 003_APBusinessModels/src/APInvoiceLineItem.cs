/*
 * Invoice line item model built either empty or from a line-item data row. The empty constructor
 * gives it an expense account, a rental posting code and a rental owner; the row constructor reads
 * most columns with direct casts and adds the optional GL transaction and rental IDs only when
 * positive. Clone deep copies through BinaryFormatter and returns null on any failure.
 */
using Abstracts.AP;
using Abstracts.AR;
using GLEmtpyClasses;
using static AlmeVo.Enums;
using APBusiness.Functions;
using System;
using System.Data;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using APBusiness.Models.Rental;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoiceLineItem : APInvoiceLineItemAbs, ICloneable
    {

        public APInvoiceLineItem()
        {
            var oEmptyClass = new CreateEmptyClasses();
            base.ExpenseGLAccount = oEmptyClass.GetAccountObj();

            base.RentalPostingCode = new RentalInvoicePostingCode();
            base.RentalOwner = new RentalOwnerAP();
        }

        public APInvoiceLineItem(DataRow dr)
        {
            // These columns are read with direct casts, so a DBNull or mismatched type throws
            // InvalidCastException; only VendorCode, GLTransactionID and the rental IDs are
            // checked first.
            LineItemID = (int)dr["LineItemID"];
            InvoiceID = (int)dr["InvoiceID"];
            VendorCodeID = (int)dr["VendorCodeID"];
            if (dr["VendorCode"] != DBNull.Value) { VendorLICode = (string)dr["VendorCode"]; }
            
            ShortDesc = (string)dr["Description"];
            LongDesc = (string)dr["LongDescription"];
            CreateEmptyClasses oEmptyClass = new CreateEmptyClasses();

            ExpenseGLAccount = oEmptyClass.GetAccountObj();
            ExpenseGLAccount.AccountID = (int)dr["ExpenseGLAccountID"];

            Amount = (decimal)dr["Amount"];
            CostCenterID = (int)dr["CostCenterID"];
            // Convert.ToDecimal and Convert.ToDateTime accept other numeric or convertible types,
            // unlike the direct casts around them.
            Quantity = (Convert.ToDecimal(dr["Quantity"]));
            UnitOfMeasure = (string)dr["UnitOfMeasure"];
            UnitPrice = (decimal)dr["UnitPrice"];
            Is1099Item = (bool)dr["Is1099Item"];
            Adjustment = (decimal)dr["Adjustment"];
            WorkOrderNumber = (string)dr["WorkOrderNumber"];
            PostingDate = (Convert.ToDateTime(dr["PostingDate"]));

            // A GL transaction ID of 0 or less is left unset.
            if (dr["GLTransactionID"] != DBNull.Value && int.Parse(dr["GLTransactionID"].ToString()) > 0)
            {
                this.GLTransactionID = (int)dr["GLTransactionID"];
            }

            this.VendorCredit = (bool)dr["VendorCredit"];

            CreateEmtpyClass oObjectEmpty = new CreateEmtpyClass();

            this.CostCenter = oObjectEmpty.GetEmptyAPCostCenterDisplayObj();
            // Every row-loaded item starts with ObjectState New.
            this.ObjectState = ObjectStates.New;
            this.RecNextAmount = (decimal)dr["RecNextAmount"];
            // The rental objects are created first so the IDs below can be written into them; a
            // DBNull or non-positive ID keeps their defaults.
            this.RentalOwner = new RentalOwnerAP();
            this.RentalPostingCode = new RentalInvoicePostingCode();

            // Get and add unit account id.
            if (dr["ROUnitAccountID"] != DBNull.Value && int.Parse(dr["ROUnitAccountID"].ToString()) > 0)
                this.RentalOwner.RelevantUnitAccountID = (int)dr["ROUnitAccountID"];
            // Get and add unit id.
            if (dr["ROUnitID"] != DBNull.Value && int.Parse(dr["ROUnitID"].ToString()) > 0)
                this.RentalOwner.UnitID = (int)dr["ROUnitID"];
            // get and add posting code id
            if (dr["PostingCodeID"] != DBNull.Value && int.Parse(dr["PostingCodeID"].ToString()) > 0) 
                this.RentalPostingCode.PostingCodeID = (int)dr["PostingCodeID"];
        }

        public override object Clone()
        {
            // Any serialization failure, including a non-serializable referenced object, is caught
            // and turned into a null result.
            try
            {

                using (var ms = new MemoryStream())
                {
                    if (this.GetType().IsSerializable)
                    {
                        var formatter = new BinaryFormatter();
                        formatter.Serialize(ms, this);
                        ms.Position = 0;
                        return formatter.Deserialize(ms);
                    }
                    else
                    {
                        return null;
                    }
                }
            }
            catch { return null; }

        }

    }
}
