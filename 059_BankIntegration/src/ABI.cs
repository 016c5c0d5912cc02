using System;
using System.Linq;

namespace BankIntegration
{
    /// <summary>
    /// This hopefully will be used
    /// as a wrapper to access all Bank integrations in the future
    /// </summary>
    /// <remarks>
    /// The idea here is to have a single way to call any number of bank
    /// integrations and be assured of consistent results and exception
    /// handling.
    /// Also anticipated is a need for a new HTTP Client per bank and I
    /// anticipate needing company specific methods (NOT Association
    /// specific - this will be a Calibre Mgmt object with restricted
    /// access) most likely to handle multi currencies and multi-language.
    /// </remarks>
    public class ABI
    {
        /// <summary>
        /// Each member names one bank partner. Callers pass one to the constructor to pick the
        /// integration the wrapper talks to.
        /// </summary>
        public enum Bank
        {
            PacificPremier,
            Alliance,
            Union,
            BBT,
            DalviTec
        }

        private Bank bank;

        /// <summary>
        /// The chosen bank is stored once and cannot be changed for the life of this instance.
        /// </summary>
        public ABI(Bank _bank)
        {
            bank = _bank;
        }

        /// <summary>
        /// Retrieve current balance from the Banking system
        /// </summary>
        /// <param name="AccountNumber">Account Number</param>
        /// <param name="balance">If success this contains the current balance</param>
        /// <param name="eMsg">If not success this should contain an error message</param>
        /// <returns></returns>
        public bool GetCurrentBalance(string AccountNumber, ref decimal balance, ref string eMsg)
        {
            // Any exception raised here is reported through eMsg and a false return, so callers
            // check the result instead of catching.
            try
            {
                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

    }



}
