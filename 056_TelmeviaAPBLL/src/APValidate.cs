using Telmevia.AP.BLL;
using Caliber.Exceptions;
using CaliberData;
using AlmeVo;
using System;

namespace Telmevia.AP.BLL
{
    /// <summary>
    /// Checks run before an invoice is saved or paid; each signals failure by throwing.
    /// </summary>
    public class APValidate
    {
        private Data _dt;

        public APValidate(Data dt)
        {
            _dt = dt;
        }

        /// <para>This function will validate that the invoice's last modified by equals the last modified the UI knew about.</para>
        /// <para>In the event that 
        /// the two dates aren't the same, it will throw an exception containing a message so the user knows what happened.</para>
        /// <para>We are just validating to the level of seconds because Postgres has a far amount of precision, much farther than is needed here.</para>
        public void ValidateAPInvoiceModifiedBy(int iInvoiceID, DateTime? memLastModified)
        {
            // If the invoice ID is zero that means it is a new invoice and we don't need to check for updates.
            if (iInvoiceID == 0) { return; }

            // The current values are read fresh from the database on every check.
            APLoad apLoad = new APLoad(this._dt);
            var (LastModified, ModifiedBy) = apLoad.GetInvoiceLastModified(iInvoiceID);

            // Postgres saves a null value when this (LastModified from record) is null, but SQL Server doesn't.
            //  Since these are typed, we can't assign it to a memLastMoodified with null value in it.
            //  So in the event we get a nothing back, we just return to say the update has succeeded.
            if (!LastModified.HasValue) { return; }

            // Times within one second of each other count as equal, so 10:00:00.4 and 10:00:00.9
            // pass while 10:00:00 and 10:00:02 fail. A null memLastModified counts as a mismatch.
            if (!memLastModified.HasValue || Math.Abs(((DateTime)memLastModified - (DateTime)LastModified).TotalSeconds) > 1)
            {
                // Without a known editor the exception is raised with no details.
                if (string.IsNullOrWhiteSpace(ModifiedBy))
                {
                    throw new APInvoiceLastModifiedException();
                }
                throw new APInvoiceLastModifiedException(LastModified, ModifiedBy);
            }
        }

        /// <summary>
        /// Checks to See if The Payment Type is TBD.
        /// </summary>
        /// <exception cref="APInvoicePaymentTypeException"></exception>
        public void ValidateIsPaymentTBD(Enums.PaymentTypes ePaymentType)
        {
            // Only TBD is rejected; every other payment type passes.
            if (ePaymentType == Enums.PaymentTypes.TBD)
            {
                throw new APInvoicePaymentTypeException("You must select a payment type before making a payment on this invoice.");
            }
        }
    }
}
