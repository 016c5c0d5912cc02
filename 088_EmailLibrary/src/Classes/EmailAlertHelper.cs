/*
 * Holds one recipient's send details and the result of sending to them: a name, a manager, a
 * client name, a raw email string and the recipient object it came from. Emails splits the raw
 * string on semicolons into trimmed, non-empty addresses each time it is read. Successful,
 * ErrorMessage and Attempted record what happened when a send was tried.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using static AlmeVo.Enums;

namespace EmailLibrary.Classes
{
    public class EmailAlertHelper
    {
        public string Name { get; set; }
        public string Manager { get; set; }
        public string Email { get; set; }
        /// <summary>
        /// Rebuilt on every get, so changes to Email show up at once. For example, " a; ;b " gives
        /// [a, b], and a string with no semicolon is kept as one trimmed entry.
        /// </summary>
        public List<string> Emails
        {
            get
            {
                List<string> emails = new List<string>();
                if (!String.IsNullOrEmpty(Email))
                {
                    if (Email.Contains(";"))
                    {
                        string[] aEmails = Email.Split(';');
                        for (int i = 0; i < aEmails.Length; i++)
                        {
                            if (!String.IsNullOrEmpty(aEmails[i].Trim()))
                            {
                                emails.Add(aEmails[i].Trim());
                            }
                        }
                    }
                    else
                    {
                        emails.Add(Email.Trim());
                    }
                }
                return emails;
            }
        }
        public bool Successful { get; set; }
        public string ErrorMessage { get; set; }
        public bool Attempted { get; set; }
        public string ClientName { get; set; }
        /// <summary>
        /// Falls back to a non-breaking space entity when the name is null or empty, so an HTML
        /// cell never ends up blank.
        /// </summary>
        public string ClientNameHTMLSafe
        {
            get
            {
                if (!String.IsNullOrEmpty(ClientName))
                {
                    return ClientName;
                }
                else
                {
                    return "&nbsp;";
                }
            }
        }
        public int ContactID { get; set; }
        public EmailAlertRecipient Recipient { get; set; }
        public int Indexer { get; set; }

        public EmailAlertHelper()
        {
        }
        public EmailAlertHelper(string _name, string _email, EmailAlertRecipient _recipient = null, string _clientname = "", string _manager = "")
        {
            Name = _name;
            ClientName = _clientname;
            Manager = _manager;
            this.Email = _email;
            Recipient = _recipient;
        }
    }
}
