/*
 * Describes a bank by id and display name, with SFTP and FTP addresses and a sequence of
 * ProviderJob entries, each pairing a job type with a data exchange type.
 */
using System.Collections.Generic;

namespace Caliber.TaskAgent.Models
{
    public class BankService
    {
        public int BankId { get; set; }
        public string DisplayName { get; set; }
        public string SftpUri { get; set; }
        public string FtpUri { get; set; }
        public IEnumerable<ProviderJob> ProviderJobs { get; set; }
    }
}
