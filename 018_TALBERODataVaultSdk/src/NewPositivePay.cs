/*
 * Input for a new positive pay check: account, check number, amount, issue date and payee, with an
 * optional ABA number and IsVoid flag, plus company ID and service name.
 */
namespace TALBERO.DataVault.Sdk {
    public class NewPositivePay : ResourceType {

        public decimal? ABANumber { get; set; }
        public decimal AccountNumber { get; set; }
        public decimal CheckNumber { get; set; }
        public decimal CheckAmount { get; set; }
        public System.DateTime IssueDate { get; set; }
        public string PayeeDescription { get; set; }
        public string CompanyID { get; set; }
        public string PositivePayService { get; set; }
        public bool? IsVoid { get; set; }

    }
}
