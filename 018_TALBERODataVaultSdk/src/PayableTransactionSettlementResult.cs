/*
 * Outcome of settling one payable transaction: Succeeded, a message, the ID and the transaction
 * itself; XmlType and XmlRoot make XmlSerializer name it PayableSettlement.
 */
using System.Xml.Serialization;

namespace TALBERO.DataVault.Sdk {
    [XmlType(TypeName = "PayableSettlement")]
    [XmlRoot(ElementName = "PayableSettlement")]
    public class PayableTransactionSettlementResult: ResourceType {
        public bool Succeeded { get; set; }
        public string Message { get; set; }

        public long PayableTransactionID { get; set; }
        public PayableTransaction PayableTransaction { get; set; }
    }
}
