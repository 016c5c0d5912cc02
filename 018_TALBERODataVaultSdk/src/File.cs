/*
 * Describes one File record as a ResourceType with no logic: identifiers, name, hash, type,
 * service, reference, status and submit date, plus CompleteDate and ErrorCode, which are nullable
 * and so can be absent. FileInfoData has no initializer, so it stays null until something assigns
 * a list.
 */
using System;
using System.Collections.Generic;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// An object that represents a File from the TALBEROFile table in DataVault.
    /// </summary>
    public class File : ResourceType
    {
#pragma warning disable 1591
        public long FileID { get; set; }
        public Guid FileUID { get; set; }
        public string FileName { get; set; }
        public string FileHash { get; set; }
        public string FileType { get; set; }
        public string FileService { get; set; }
        public string ReferenceID { get; set; }
        public string ReferenceType { get; set; }
        public DateTime SubmitDate { get; set; }
        public string FileStatus { get; set; }
        public DateTime? CompleteDate { get; set; }
        public int? ErrorCode { get; set; }
        public string ErrorMessage { get; set; }
        public List<FileInfo> FileInfoData { get; set; }
#pragma warning restore 1591
    }
}
