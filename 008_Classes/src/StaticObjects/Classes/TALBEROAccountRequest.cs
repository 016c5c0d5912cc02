/*
 * Holds the fields of an account request as plain auto-properties with no validation or defaults,
 * so strings start as null until a caller sets them.
 */
namespace StaticObjects.Classes
{
    public class TALBEROAccountRequest
    {
        public string MgmtCoName { get; set; }
        public string MgmtCoTaxID { get; set; }
        public string MgmtCoStreetAddress { get; set; }
        public string MgmtCoCity { get; set; }
        public string MgmtCoState { get; set; }
        public string MgmtCoZip { get; set; }
        public string MgmtCoPhone { get; set; }
        public string MgmtCoFax { get; set; }
        public string AssocLegalName { get; set; }
        /// <summary>
        /// ExistingCustomer is the only non-string member, so it cannot be left unset: an
        /// unsupplied value reads as false and looks the same as an explicit false.
        /// </summary>
        public bool ExistingCustomer { get; set; }
        public string BusinessEntityType { get; set; }
        public string StatOfOrganization { get; set; }
        public string HOATaxID { get; set; }
        public string HOABankingNickName { get; set; }
        public string AlternateMailingAddress { get; set; }
        public string BEBNickname { get; set; }
        public string ContactName { get; set; }
        public string ContactPhone { get; set; }
        public string ContactEmail { get; set; }
    }
}
