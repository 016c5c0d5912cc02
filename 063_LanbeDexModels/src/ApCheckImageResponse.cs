/*
 * Wraps one Check together with the status fields inherited from ApiResponse.
 */
namespace LanbeDex.Models
{
    public class ApCheckImageResponse : ApiResponse
    {
        public Check CheckImage { get; set; }
    }
}
