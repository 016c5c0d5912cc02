namespace TALBERO.DataVault.Sdk {
    /// <summary>
    /// Payer as the payer actions return it: the fields upsert stores, the hold indicator as its code.
    /// </summary>
    public class Payer : ResourceType {
        public string CompanyID { get; set; }
        public string AssociationID { get; set; }
        public string AccountNumber { get; set; }
        public string LastName { get; set; }
        public string FirstName { get; set; }
        public string FullName { get; set; }
        public decimal? AmountDue { get; set; }
        public string UnitAddress { get; set; }
        public string UnitCity { get; set; }
        public string UnitState { get; set; }
        public string UnitZip { get; set; }
        public string UnitCountry { get; set; }
        public string MailingAddress { get; set; }
        public string MailingCity { get; set; }
        public string MailingState { get; set; }
        public string MailingZip { get; set; }
        public string MailingCountry { get; set; }
        public string Email { get; set; }
        public string LockboxName { get; set; }
        public string HoldIndicator { get; set; }
    }
}
