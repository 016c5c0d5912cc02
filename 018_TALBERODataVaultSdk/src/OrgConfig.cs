/*
 * Organisation settings: a number of data retention days and a status string for each of seven
 * modules: new account, payer, positive pay, ACH, pending transaction, stop payment and transfer.
 */
namespace TALBERO.DataVault.Sdk {
    public class OrgConfig : ResourceType {

        public int DataRetentionDays { get; set; }
        public string NewAccountModuleStatus { get; set; }
        public string PayerModuleStatus { get; set; }
        public string PositivePayModuleStatus { get; set; }
        public string ACHModuleStatus { get; set; }
        public string PendingTranModuleStatus { get; set; }
        public string StopPaymentModuleStatus { get; set; }
        public string TransferModuleStatus { get; set; }

    }
}
