/*
 * Ways of exchanging data, each with a display description; members start at 1, so the default
 * zero matches none of them.
 */
using System.ComponentModel;

namespace Caliber.TaskAgent.Models
{
    public enum DataExchangeTypes
    {
        [Description("File Transfer Protocol")]
        SFTP = 1,
        [Description("API")]
        API = 2
    }
}
