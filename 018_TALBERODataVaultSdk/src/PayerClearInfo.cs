/*
 * Carries a single integer, PayerCount.
 */
namespace TALBERO.DataVault.Sdk {
    public class PayerClearInfo : ResourceType {
        public int PayerCount { get; set; }
    }
}
