/*
 * Carries a positive pay file as bytes; Newtonsoft writes a byte array as a base64 string.
 */
namespace LanbeDex.Models
{
    public class PostPositivePayRequest : ApiRequest
    {
        public byte[] PositivePayFile { get; set; }
    }
}
