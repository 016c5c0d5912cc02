/*
 * Links an import definition to a bank and reports which provider handles it.
 */
using System;
namespace CommonClasses
{
    public class LinkImportToBank
    {
        public int LinkId { get; set; }
        public int ImportDefId { get; set; }
        public int BankId { get; set; }
        public DateTime DateCreated { get; set; }
        public int TaskAgentFileTemplateId { get; set; }

        public string GetProvider()
        {
            // Any positive template ID gives "TaskAgent"; zero, including the unset default, or a
            // negative value gives "Legacy".
            if (TaskAgentFileTemplateId > 0)
            {
                return "TaskAgent";
            }

            return "Legacy";
        }
    }
}
