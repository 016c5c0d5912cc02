/*
 * Holds one transaction code's descriptions as settable properties, and derives from the empty
 * ResourceType base.
 */
namespace TALBERO.DataVault.Sdk
{
    public class Trancode : ResourceType
    {
        public string TrancodeID { get; set; }

        public string AccountType { get; set; }

        public string ShortDescription { get; set; }

        public string StatementDescription { get; set; }

        public string TransactionType { get; set; }
    }
}
