/*
 * Holds the file transfer settings for one job config: server address, port, directory,
 * credentials, encryption and output ids, an SSH file path and a naming convention. FileTemplateId
 * and CustomerBankId are nullable, so an absent value stays null instead of becoming zero.
 */
using Newtonsoft.Json;

namespace Caliber.TaskAgent.Models
{
    public class FileTransferConfig
    {
        public int FileTransferId { get; set; }
        public int JobConfigId { get; set; }
        public string Url { get; set; }
        public int Port { get; set; }
        public string ServerDirectory { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public int BankId { get; set; }
        public int FileOutputTypeId { get; set; }
        public int EncryptionId { get; set; }
        public string SshFilePath { get; set; }
        public int? FileTemplateId { get; set; }
        /// <summary>
        /// Fixes the JSON name to CustomerBankId whatever naming rules the serializer applies;
        /// LockboxConfig binds the same name to TelmeviaBankId.
        /// </summary>
        [JsonProperty(PropertyName = "CustomerBankId")]
        public int? CustomerBankId { get; set; }
        public string NamingConvention { get; set; }
    }
}
