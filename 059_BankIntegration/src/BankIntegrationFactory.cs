using MibeNo;
using Integrations;
using Integrations.Banking;
using LanbeDex;
using System;

namespace BankIntegration
{
    /// <summary>
    /// Provides methods for creating an instance of an 
    /// <see cref="Integrations.Banking.IIntegratedBank"/>
    /// </summary>
    public class BankIntegrationFactory
    {
        /// <summary>
        /// Returns an instance of <see cref="Integrations.Banking.IIntegratedBank"/>
        /// </summary>
        /// <param name="bankIntegrationPartner"></param>
        /// The <see cref="BankIntegrationPartner"/> for which you'd like to 
        /// create an <see cref="Integrations.Banking.IIntegratedBank"/>
        /// <returns></returns>
        /// The created <see cref="Integrations.Banking.IIntegratedBank"/>
        public static Integrations.Banking.IIntegratedBank GetIntegratedBank(BankIntegrationPartner bankIntegrationPartner)
        {
            // A null partner is rejected before its ID is read, so the switch never dereferences
            // null.
            if (bankIntegrationPartner == null)
            {
                throw new ArgumentNullException();
            }

            // IntegrationPartnerID selects the connector: 1 builds one that needs only the base
            // URL, and 2 also needs the client id and secret.
            switch (bankIntegrationPartner.IntegrationPartnerID)
            {
                case 1:
                    return new MelriBexIntegratedBank(bankIntegrationPartner.BaseUrl);
                case 2:
                    return new MutualPay(bankIntegrationPartner.BaseUrl,
                        bankIntegrationPartner.ClientId,
                        bankIntegrationPartner.ClientSecret);
                // Any other ID throws NotImplementedException naming that ID, so a new partner
                // fails loudly until a case is added here.
                default:
                    throw new NotImplementedException(
                        $"The specified bank integration partner (ID: {bankIntegrationPartner.IntegrationPartnerID}) is not supported.");
            }
        }
    }
}
