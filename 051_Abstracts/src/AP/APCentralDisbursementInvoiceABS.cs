/*
 * Plain data holder for one invoice inside a central disbursement payment, carrying its client,
 * amount, payment link, and AP and expense accounts.
 */
using Abstracts.General;
using static AlmeVo.Enums;

namespace Abstracts.AP
{
    public class APCentralDisbursementInvoiceABS
    {
        /// <summary>
        /// The setter is private, so code outside this class cannot assign the ID.
        /// </summary>
        public int ID { get; private set; }
        public int CDInvoiceID { get; set; }
        public int ClientID { get; set; }
        public decimal Amount { get; set; }
        public int PaymentID { get; set; }
        public string ClientName { get; set; }
        public string ClientCode { get; set; }
        public string AccountNumber { get; set; }
        public string ExpenseGLAccountID { get; set; }
        public AccountDisplayObjABS APAccount { get; set; }
        public AccountDisplayObjABS ExpenseAccount { get; set; }
        public string InvoiceNumber { get; set; }
    }
}
