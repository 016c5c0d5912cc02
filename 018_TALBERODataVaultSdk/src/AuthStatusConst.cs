/*
 * Fixed text values for an authentication outcome, successful or failed.
 */
namespace TALBERO.DataVault.Sdk
{
    public struct AuthStatusConst
    {
        public const string Failed = "Failed";
        public const string Success = "Success";
    }
}
