using Newtonsoft.Json;

namespace Telmevia.BankingIntegration.Models
{
    /// <summary>
    /// Adds nothing to AccountResponse beyond BankKey.
    /// </summary>
    public class StopPaymentResponse : AccountResponse
    {

    }
}
