/*
 * Describes one step of a scheduled job, ordered by Sequence, with optional file transfer, lockbox
 * and validation file settings and an optional credential id.
 */
using System.Collections.Generic;

namespace Caliber.TaskAgent.Models
{
    public class JobConfig
    {
        public int JobConfigId { get; set; }
        public string JobName { get; set; }
        public int Sequence { get; set; }
        public int? ThirdPartyCredentialId { get; set; }
        public FileTransferConfig FileTransfer { get; set; }
        public LockboxConfig Lockbox { get; set; }
        public ValidationFileConfig ValidationFile { get;set; }
        /// <summary>
        /// Defaults to true, so an object built without setting this property, including one
        /// deserialized from JSON that lacks the field, keeps true.
        /// </summary>
        public bool IncludeAllClients { get; set; } = true;
        public ICollection<JobClient> Clients { get; set; }
    }
}
