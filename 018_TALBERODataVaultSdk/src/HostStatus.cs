/*
 * Reports a status code, message and UTC time; XmlRoot fixes the XML element name to HostStatus
 * for XmlSerializer.
 */
using System;
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk {
    [XmlRoot("HostStatus")]
    public class HostStatus: ResourceType {
        public DateTime UtcDateTime { get; set; }
        public long StatusCode { get; set; }
        public string Message { get; set; }
    }
}
