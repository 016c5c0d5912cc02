/*
 * Captures the outcome of sending one MailMessage: the message itself, a list of its To addresses
 * copied at construction, a success flag and an error text.
 */
using System.Collections.Generic;
using System.Linq;
using System.Net.Mail;

namespace EmailLibrary.Classes
{
    public class EmailResult
    {
        public MailMessage Message { get; set; }
        public List<MailAddress> Recipients { get; set; }
        public bool Success { get; set; }
        public string Error { get; set; }

        public EmailResult(MailMessage message, bool success, string error)
        {
            this.Message = message;
            this.Recipients = message.To.ToList();
            this.Success = success;
            this.Error = error;
        }
    }
}
