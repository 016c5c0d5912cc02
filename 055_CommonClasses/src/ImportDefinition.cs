/*
 * Holds one import definition: name, type number, raw definition bytes, lockbox account and
 * posting-code IDs, a deleted flag, and creation and modification stamps, with no behavior.
 */
using System;
namespace CommonClasses
{
    public class ImportDefinition
    {
        public int ImportDefinitionId { get; set; }
        public string DefinitionName { get; set; }
        public byte[] DefinitionBlob { get; set; }
        public int ImportTypeEnum { get; set; }
        public int LockBoxTAccountId { get; set; }
        public int LockBoxPostingCodeId { get; set; }
        public bool IsDeleted { get; set; }
        public DateTime DateCreated { get; set; }
        public int CreatedBy { get; set; }
        public DateTime LastModifed { get; set; }
        public int ModifiedBy { get; set; }
    }
}
