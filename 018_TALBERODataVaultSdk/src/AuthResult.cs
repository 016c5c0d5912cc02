/*
 * XML-deserialized answer from the token endpoint; ApiTask reads its Status and Token.
 */
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk
{
    [XmlRoot("AuthResult")]
    public class AuthResult
    {
        public string Status { get; set; }
        public string Message { get; set; }
        public string Token { get; set; }
        public string AuthHeader { get; set; }
    }
}
