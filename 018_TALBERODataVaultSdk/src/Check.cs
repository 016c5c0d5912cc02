using System;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    ///  An object that represents a Check from the TALBEROCheck table in DataVault.
    /// </summary>
    public class Check : ResourceType
    {
#pragma warning disable 1591
        /// <summary>
        /// CheckID is the id passed to NsfResource.File to fetch the images. The file-type fields
        /// describe the front and back images.
        /// </summary>
        public long CheckID { get; set; }
        public string CheckFrontFileType { get; set; }
        public string CheckBackFileType { get; set; }
        public decimal AccountNumber { get; set; }
        public decimal CheckNumber { get; set; }
        public decimal CheckAmount { get; set; }
        public DateTime CheckProcessedDate { get; set; }
        public DateTime CheckEffectiveDate { get; set; }
#pragma warning restore 1591
    }
}
