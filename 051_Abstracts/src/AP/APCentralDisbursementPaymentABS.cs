/*
 * Describes one central disbursement payment: payee, client, paying and AP accounts, transfer
 * date, paid flag, accounting basis and the invoices it covers, with no behavior of its own.
 */
using System;
using System.Collections.Generic;
using Abstracts.General;
using static AlmeVo.Enums;

namespace Abstracts.AP
{
    public abstract class APCentralDisbursementPaymentABS
    {
        public int ID { get; private set; }
        public int PayeeID { get; set; }
        public ObjectTypes PayeeType { get; set; }
        public int GLTransactionID { get; set; }
        public int AccountID { get; set; }
        public DateTime TransferDate { get; set; }
        public bool IsPaid { get; set; }
        /// <summary>
        /// Has no initializer, so it is null until a caller assigns a list.
        /// </summary>
        public List<APCentralDisbursementInvoiceABS> Invoices { get; set; }
        public int ClientID { get; set; }
        public AccountDisplayObjABS PaymentAccount { get; set; }
        public APPayeeAbs Payee { get; set; }
        public APClientDisplayAbs Client { get; set; }
        public decimal Amount { get; set; }
        public AccountingBasis APBasis { get; set; }
        public AccountDisplayObjABS APAccount { get; set; }
    }
}
