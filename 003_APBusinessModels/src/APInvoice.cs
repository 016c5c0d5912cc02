/*
 * Builds an invoice from one invoice data row, spreading its columns over InvoiceDetails,
 * InvoiceDates, the details' Status object and the invoice's own approval and workflow flags.
 * InvoiceID and ClientID are required; every other column is copied only when it is not DBNull,
 * some only when also non-zero. Each child object is created through CreateEmtpyClass before its
 * fields are set, so that order must be kept. Clone deep copies the whole graph with
 * BinaryFormatter.
 */
using Abstracts;
using Abstracts.AP;
using Abstracts.AP.Payments;
using APUtilities;
using APBusiness.Functions;
using APStatic.Enums;
using static AlmeVo.Enums;
using System;
using System.Data;
using System.Runtime.Serialization.Formatters.Binary;
using System.IO;

namespace APBusiness.Models
{
    [Serializable()]
    public class APInvoice : APInvoiceAbs, ICloneable
    {
        public APInvoice() {}

        public APInvoice(DataRow dr)
        {
            // Throws before any field is assigned when either key column is DBNull.
            if (dr["InvoiceID"] == DBNull.Value || dr["ClientID"] == DBNull.Value)
            {
                throw new Exception("Required column in the database is null when it shouldn't be.");
            }

            InvoiceID = (int)dr["InvoiceID"];
            ClientID = (int)dr["ClientID"];

            CreateEmtpyClass oEmptyClass = new CreateEmtpyClass();

            // The details object is created for this invoice ID, then the ID is set again from the
            // row.
            InvoiceDetails = oEmptyClass.GetEmptyInvoiceDetailsWithInvoiceID(InvoiceID);

            InvoiceDetails.InvoiceID = (int)dr["InvoiceID"];

            if (dr["InvoiceNumber"] != DBNull.Value) { InvoiceDetails.InvoiceNumber = (string)dr["InvoiceNumber"]; }
            if (dr["RefNum"] != DBNull.Value) { InvoiceDetails.RefNum = (string)dr["RefNum"]; }

            // Parses the value's text, so a PayeeType of 0 or less leaves the default and a
            // non-numeric value makes int.Parse throw.
            if (dr["PayeeType"] != DBNull.Value && int.Parse(dr["PayeeType"].ToString()) > 0)
            {
                InvoiceDetails.PayeeType = (ObjectTypes)dr["PayeeType"];
            }

            if (dr["PayeeID"] != DBNull.Value)
            {
                InvoiceDetails.PayeeID = (int)dr["PayeeID"];
            }

            if (dr["PONumber"] != DBNull.Value) { InvoiceDetails.PONumber = (string)dr["PONumber"]; }

            // A PaymentTypeID of 0 is treated as no payment type.
            if (dr["PaymentTypeID"] != DBNull.Value && int.Parse(dr["PaymentTypeID"].ToString()) != 0)
                InvoiceDetails.PaymentType = (PaymentTypes)dr["PaymentTypeID"];

            if (dr["AcctTermID"] != DBNull.Value)
                InvoiceDetails.AcctTermID = (int)dr["AcctTermID"];

            if (dr["ManualPaymentDate"] != DBNull.Value)
                InvoiceDetails.ManualPaymentDate = (DateTime)dr["ManualPaymentDate"];

            if (dr["ManualCheckNumber"] != DBNull.Value)
                InvoiceDetails.ManualCheckNumber = (int)(Int64)dr["ManualCheckNumber"];

            if (dr["PaymentCCID"] != DBNull.Value)
                InvoiceDetails.PaymentCCID = (int)dr["PaymentCCID"];

            // Besides the plain ID, a cost-center object carrying the same ID is attached.
            if (dr["PaymentCCID"] != DBNull.Value)
            {
                InvoiceDetails.PaymentCostCenter = oEmptyClass.GetEmptyAPCostCenterDisplayObj();
                InvoiceDetails.PaymentCostCenter.CostCenterID = (int)dr["PaymentCCID"];
            }

            if (dr["PaymentGLAccountID"] != DBNull.Value)
                InvoiceDetails.PaymentGLAccount.AccountID = (int)dr["PaymentGLAccountID"];

            if (dr["Amount"] != DBNull.Value)
                InvoiceDetails.Amount = (decimal)dr["Amount"];

            if (dr["AmountPaid"] != DBNull.Value)
                InvoiceDetails.AmountPaid = (decimal)dr["AmountPaid"];

            // The RemainingAmount column feeds RemainingBalance.
            if (dr["RemainingAmount"] != DBNull.Value)
                InvoiceDetails.RemainingBalance = (decimal)dr["RemainingAmount"];

            if (dr["CombinePayments"] != DBNull.Value)
                InvoiceDetails.CombineWithOtherPayments = (bool)dr["CombinePayments"];

            InvoiceDates = oEmptyClass.GetEmptyInvoiceDates();

            if (dr["InvoiceDate"] != DBNull.Value)
                InvoiceDates.InvoiceDate = (DateTime)dr["InvoiceDate"];

            if (dr["DueDate"] != DBNull.Value)
                InvoiceDates.DueDate = (DateTime)dr["DueDate"];

            if (dr["PostingDate"] != DBNull.Value)
                InvoiceDates.PostingDate = (DateTime)dr["PostingDate"];

            // Enum.TryParse accepts the name or the number as text, so "2" gives the member with
            // value 2; a DBNull or unparsable value leaves the basis at 0.
            AccountingBasis eBasis = 0;
            if (dr["APBasis"] != DBNull.Value)
            {
                Enum.TryParse(dr["APBasis"].ToString(), out eBasis);
            }
            this.APBasis = eBasis;

            // The status object must exist before any of the status columns below are written into
            // it.
            InvoiceDetails.Status = oEmptyClass.GetEmptyInvoiceStatus();

            if (dr["APPosted"] != DBNull.Value)
                InvoiceDetails.Status.APPosted = (bool)dr["APPosted"];

            if (dr["OnHold"] != DBNull.Value)
                InvoiceDetails.Status.OnHold = (bool)dr["OnHold"];

            if (dr["OnHoldDate"] != DBNull.Value)
                InvoiceDetails.Status.OnHoldDate = (DateTime)dr["OnHoldDate"];

            if (dr["Rejected"] != DBNull.Value)
                InvoiceDetails.Status.Rejected = (bool)dr["Rejected"];

            if (dr["RejectedDate"] != DBNull.Value)
                InvoiceDetails.Status.RejectedDate = (DateTime)dr["RejectedDate"];

            if (dr["RejectedBy"] != DBNull.Value)
                InvoiceDetails.Status.RejectedByID = (int)dr["RejectedBy"];

            if (dr["RejectedReason"] != DBNull.Value)
                InvoiceDetails.Status.RejectedReason = (string)dr["RejectedReason"];

            if (dr["RejectedByName"] != DBNull.Value)
                InvoiceDetails.Status.RejectedBy = (string)dr["RejectedByName"];

            // A stored Unknown is read as Administrator, so Unknown remains only when the column
            // is DBNull.
            if (dr["RejectedByRefType"] != DBNull.Value)
            {
                int iRejectedByType = (int)dr["RejectedByRefType"];
                if (iRejectedByType == (int)APEnums.RejectedBy.Unknown)
                {
                    iRejectedByType = (int)APEnums.RejectedBy.Administrator;
                }
                InvoiceDetails.Status.RejectedByType = (APEnums.RejectedBy)iRejectedByType;
            }
            else
            {
                InvoiceDetails.Status.RejectedByType = APEnums.RejectedBy.Unknown;
            }

            if (dr["Voided"] != DBNull.Value)
                InvoiceDetails.Status.Voided = (bool)dr["Voided"];

            if (dr["VoidDate"] != DBNull.Value)
                InvoiceDetails.Status.VoidDate = (DateTime)dr["VoidDate"];

            if (dr["VoidGLTransactionID"] != DBNull.Value)
                InvoiceDetails.Status.VoidGLTransactionID = (int)dr["VoidGLTransactionID"];

            if (dr["APPosted"] != DBNull.Value)
                InvoiceDetails.Status.APPosted = (bool)dr["APPosted"];

            // PostingDate fills both InvoiceDates.PostingDate and the status posting date.
            if (dr["PostingDate"] != DBNull.Value)
                InvoiceDetails.Status.APPostingDate = (DateTime)dr["PostingDate"];

            // The approval, refund, validation, receipt and ready-to-pay flags sit on the invoice
            // itself, not on its details.
            if (dr["APApproved"] != DBNull.Value)
                this.APApproved = (bool)dr["APApproved"];

            if (dr["APApprovedDate"] != DBNull.Value)
                this.APApprovedDate = (DateTime)dr["APApprovedDate"];

            if (dr["MgrApproved"] != DBNull.Value)
                this.MgrApproved = (bool)dr["MgrApproved"];

            if (dr["MgrApprovedDate"] != DBNull.Value)
                this.MgrApprovedDate = (DateTime)dr["MgrApprovedDate"];

            if (dr["BoardApproved"] != DBNull.Value)
                this.BoardApproved = (bool)dr["BoardApproved"];

            if (dr["BoardApprovedDate"] != DBNull.Value)
                this.BoardApprovedDate = (DateTime)dr["BoardApprovedDate"];

            if (dr["Refund"] != DBNull.Value)
                Refund = (bool)dr["Refund"];

            if (dr["Validated"] != DBNull.Value)
                Validated = (bool)dr["Validated"];

            if (dr["ValidatedDate"] != DBNull.Value)
                ValidatedDate = (System.DateTime)dr["ValidatedDate"];

            if (dr["Received"] != DBNull.Value)
                Received = (bool)dr["Received"];

            if (dr["ReceivedDate"] != DBNull.Value)
                this.ReceivedDate = (System.DateTime)dr["ReceivedDate"];

            if (dr["ReadyToPay"] != DBNull.Value)
                ReadyToPay = (bool)dr["ReadyToPay"];

            if (dr["ReadyToPayDate"] != DBNull.Value)
                this.ReadyToPayDate = (System.DateTime)dr["ReadyToPayDate"];
        }

        /// <summary>
        /// Deep copies the invoice and every object it references; exceptions propagate here, and
        /// null comes back only when the type is not serializable.
        /// </summary>
        public override object Clone()
        {
            using (var ms = new MemoryStream())
            {
                if (this.GetType().IsSerializable)
                {
                    var formatter = new BinaryFormatter();
                    formatter.Serialize(ms, this);
                    // Rewinds the stream before reading the copy back.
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
