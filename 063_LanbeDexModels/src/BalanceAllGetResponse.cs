/*
 * Pairs a BalanceAll payload with the inherited HTTP status fields.
 */
namespace LanbeDex.Models
{
    public class BalanceAllGetResponse : ApiResponse
    {
        public BalanceAll BalanceAll { get; set; }
    }
}
