/*
 * Client ID and CheckName; CheckName has no default and stays null until set.
 */
namespace Abstracts.AP.Payments
{
    public abstract class CheckImageClientABS
    {        
        public int ClientID { get; set; }
        public string CheckName { get; set; }

    }
}
