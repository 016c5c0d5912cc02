/*
 * Pairs a DailyRecon payload with the inherited HTTP status fields.
 */
namespace LanbeDex.Models
{
    public class DailyreconGetResponse:ApiResponse
    {
        public DailyRecon DailyRecon { get; set; }
    }
}
