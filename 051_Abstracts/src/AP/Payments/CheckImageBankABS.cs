/*
 * Bank identifiers plus name, branch, fractional and routing strings, each starting empty rather
 * than null.
 */
namespace Abstracts.AP.Payments
{
    public abstract class CheckImageBankABS
    {
        public int BankID { get; set; }
        public int BankFormatID { get; set; }
        public string Name { get; set; } = "";
        public string CheckBranchIdentifier { get; set; } = "";             
        public string CheckFractional { get; set; } = "";
        public string CheckRoutingNumber { get; set; } = "";
                
    }
}
