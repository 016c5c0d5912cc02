/*
 * Document listing request for a date range and a bank account; the document type filter is held
 * in DocTypes, which only SetDocumentTypes can set.
 */
namespace LanbeDex.Models
{
    internal class DocumentMetadataApiRequest : ApiRequest
    {
        [Newtonsoft.Json.JsonProperty("fromDate")]
        public string FromDate { get; set; }

        [Newtonsoft.Json.JsonProperty("toDate")]
        public string ToDate { get; set; }

        [Newtonsoft.Json.JsonProperty("bankAccountNumber")]
        public string BankAccountNumber { get; set; }

        /// <summary>
        /// Rebuilds DocTypes as the enum numbers joined by commas, e.g. DepositStatements and
        /// LoanBillingDocuments give "3,4". Duplicates are kept. Null, an empty array or All
        /// anywhere in the list give an empty string.
        /// </summary>
        public void SetDocumentTypes(params DocumentTypes[] documentTypes)
        {
            this.DocTypes = string.Empty;

            if (documentTypes == null)
                return;

            for (int index = 0; index < documentTypes.Length; index++)
            {
                if (documentTypes[index] == DocumentTypes.All)
                {
                    // Discards any numbers already appended, so All takes effect even when it
                    // comes after other types.
                    this.DocTypes = string.Empty;
                    return;
                }

                if (index > 0)
                    this.DocTypes += ",";
                this.DocTypes += ((int)documentTypes[index]).ToString();
            }            
        }

        [Newtonsoft.Json.JsonProperty("docTypes")]
        public string DocTypes { get; private set; }
    }
}
