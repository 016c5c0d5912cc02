using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// An object that represents an Account from the TALBEROAccount table in DataVault.
    /// </summary>
    public class Account : ResourceType
    {
#pragma warning disable 1591
        /// <summary>
        /// AccountNumber is a decimal, matching the decimal account numbers taken by the resource
        /// methods.
        /// </summary>
        public decimal AccountNumber { get; set; }
        public string AccountName { get; set; }
        public decimal CurrentBalance { get; set; }
        public bool AccountIsOpen { get; set; }
        public DateTime OpenDate { get; set; }
        /// <summary>
        /// ClosedDate is null while the account is open.
        /// </summary>
        public DateTime? ClosedDate { get; set; }
        public DateTime BalanceAsOfDate { get; set; }
        /// <summary>
        /// AccountType is a plain string here, not the AccountType type used in search parameters.
        /// </summary>
        public string AccountType { get; set; }
        public string AccountStatus { get; set; }
#pragma warning restore 1591
    }
}
