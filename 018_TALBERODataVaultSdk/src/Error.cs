/*
 * XML-deserialized error body, filled whenever a response's result type is "Error".
 */
using System;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk
{
    [XmlRoot("Error")]
    public class Error
    {
        public Nullable<Int64> ErrorCode { get; set; }
        public string ErrorMessage { get; set; }
        public string ErrorDetails { get; set; }
    }
}
