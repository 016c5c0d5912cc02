namespace TALBERO.DataVault.Sdk {
    /// <summary>
    /// Payer sent to the payer upsert action; each field is posted under its own name.
    /// </summary>
    public class NewPayer : ResourceType {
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
        public HoldIndicator HoldIndicator { get; set; }
    }
}
