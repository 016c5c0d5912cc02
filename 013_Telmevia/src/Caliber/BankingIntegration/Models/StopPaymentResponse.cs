/*
 * Adds nothing to AccountResponse, so it carries only the inherited BankKey.
 */
using Newtonsoft.Json;

namespace Caliber.BankingIntegration.Models
{
    public class StopPaymentResponse : AccountResponse
    {

    }
}
