namespace TALBERO.DataVault.SdkCommon {
    /// <summary>
    /// A wire's IMAD or OMAD. No file reads its parts.
    /// </summary>
    public class WireMessageAccountabilityData {
    }
}
