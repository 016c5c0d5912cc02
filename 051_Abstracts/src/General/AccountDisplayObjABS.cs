/*
 * Display and identity data for a GL account: ID, number, name, description, client, bank and
 * flags. DisplayName derives the "number - name" text shown for the account. Value equality plus a
 * matching hash code let GLRecordABS and other owners compare accounts that were loaded
 * separately. Subclasses supply cloning.
 */
using System;
using System.Collections.Generic;

namespace Abstracts.General
{
    [Serializable]
    public abstract class AccountDisplayObjABS : ICloneable
    {
        public abstract Object Clone();

        public int AccountID { get; set; }
        public string AccountNumber { get; set; } = "";
        public string AccountName { get; set; } = "";
        public string Description { get; set; } = "";
        public bool IsExpense { get; set; }
        public int ClientID { get; set; }
        public int BankID { get; set; }
        public bool UseAdvancedIntegration { get; set; }
        public bool IsBudgeted { get; set; }
        /// <summary>The payment type a payment account pays by (0: not given).</summary>
        public int PaymentTypeID { get; set; }
        /// <summary>
        /// Example: AccountID 12 with number "1000" and name "Cash" gives "1000 - Cash"; an
        /// AccountID of 0 or below gives an empty string, whatever the number and name.
        /// </summary>
        public string DisplayName
        {
            get
            {
                if (AccountID > 0)
                {
                    return AccountNumber + " - " + AccountName;
                }
                return "";
            }
        }

        public override string ToString()
        {
            return DisplayName;
        }

        public override bool Equals(object obj)
        {
            // Subclass instances go to the typed overload; anything else compares by reference.
            if (obj != null && obj.GetType().IsSubclassOf(typeof(AccountDisplayObjABS)))
            {
                return this.Equals((AccountDisplayObjABS)obj);
            }
            return base.Equals(obj);
        }

        public bool Equals(AccountDisplayObjABS oAccount)
        {
            // A null argument is unequal; GLRecordABS relies on this when the other line has no
            // account.
            if(oAccount == null)
            {
                return false;
            }

            // PaymentTypeID takes no part here or in GetHashCode, so accounts that differ only in
            // payment type compare equal; DisplayName is compared too, though it follows from the
            // ID, number and name.
            return (AccountID == oAccount.AccountID &&
                    AccountNumber == oAccount.AccountNumber &&
                    AccountName == oAccount.AccountName &&
                    IsExpense == oAccount.IsExpense &&
                    ClientID == oAccount.ClientID &&
                    BankID == oAccount.BankID &&
                    UseAdvancedIntegration == oAccount.UseAdvancedIntegration &&
                    Description == oAccount.Description &&
                    IsBudgeted == oAccount.IsBudgeted &&
                    DisplayName == oAccount.DisplayName);
        }

        /// <summary>
        /// Combines the same ten values that Equals compares, in the same order; null strings add
        /// 0.
        /// </summary>
        public override int GetHashCode()
        {
            int iHashCode = 879321553;

            iHashCode = iHashCode * -1521134295 + this.AccountID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.AccountNumber);
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.AccountName);
            iHashCode = iHashCode * -1521134295 + this.IsExpense.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.ClientID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.BankID.GetHashCode();
            iHashCode = iHashCode * -1521134295 + this.UseAdvancedIntegration.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.Description);
            iHashCode = iHashCode * -1521134295 + this.IsBudgeted.GetHashCode();
            iHashCode = iHashCode * -1521134295 + EqualityComparer<string>.Default.GetHashCode(this.DisplayName);
            return iHashCode;
        }
    }
}
