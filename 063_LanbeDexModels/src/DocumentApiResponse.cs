/*
 * Carries the raw bytes of a document alongside the inherited HTTP status fields.
 */
namespace LanbeDex.Models
{
    internal class DocumentApiResponse : ApiResponse
    {
        public byte[] Document { get; set; }
    }
}
