/*
 * Defines the numeric codes used to classify logged errors: a broad category enum and a detailed
 * enum of printing failures. PrintErrors.LogPrintError takes a PrintingErrors value and sends it
 * to the database as its int value, so only the number leaves this code, not the name. Every
 * member has an explicit value. Changing an existing number would change what the callers' codes
 * mean. A new member should take the next unused number.
 */
namespace ErrorReporting
{
    public class Enums
    {
        public Enums() { }

        /// <summary>
        /// The explicit values keep each category's number fixed even if the members are reordered.
        /// </summary>
        public enum ErrorTypes
        {
            Compliance = 0,
            Maintenance = 1,
            Printing = 2,
        }

        /// <summary>
        /// Values 0 to 27 name steps of a print job, and later members name kinds of failure. The
        /// values run without gaps from 0 to 53, except for the aliases, which reuse an earlier
        /// value instead of taking a new one.
        /// </summary>
        public enum PrintingErrors
        {
            GenerateDocuments = 0,
            GenerateViolationDocuments = 1,
            GenerateMaintenanceDocuments = 2,
            GenerateMaintenanceCompanyDocuments = 3,
            GenerateArchitecturalLetters = 4,
            GenerateDelinquencyLetters = 5,
            GenerateLetterCoupon = 6,
            GenerateEscrowDocument = 7,
            GenerateCoverSheet = 8,
            PreparePrintJobMisc = 9,
            GenerateMiscellaneousDocuments = 10,
            EditAndSaveDocuments = 11,
            PrintAndTransmitDocuments = 12,
            TransmitDocuments = 13,
            MarkAllSuccessful = 14,
            AttachDocumentsToRecipientRecords = 15,
            GenerateAddressLabels = 16,
            GetFolderSettings = 17,
            SaveFolderSettings = 18,
            MergeViolationBatchDocuments = 19,
            MergeMaintenanceBatchDocuments = 20,
            MergeDocuments = 21,
            ShowResults = 22,
            AllResultsAreFailure = 23,
            GetDocumentFromClientFile = 24,
            SaveDocToArchive = 25,
            MergeMiscBatchDocuments = 26,
            AddExtraDocument = 27,
            // The kinds of failure the printing files (074) log; those that name a step above are joined to it.
            Query_Issue = 28,
            PrintingRuntimeError = 29,
            NoDataFied = 30,
            FailureToFillTemplate = 31,
            Print_Labels_Failure = 32,
            DatasourceFailure = 33,
            SQL_ERROR = 34,
            RetrieveTemplateError = 35,
            PrepareErrorGeneral = 36,
            REG_VIOLATION_SAVE_SELECTED_FILE_ERROR = 37,
            REG_MAINTENANCE_SAVE_SELECTED_FILE_ERROR = 38,
            REG_VIOLATION_PRINTER_ERROR = 39,
            Other_Error = 40,
            writeFailure = 41,
            printFailure = 42,
            ImageNotLoaded = 43,
            GeneratingStatementBlockedOut = 44,
            General = 45,
            misc_batch_error = 46,
            file_save_error = 47,
            doc_cf_comparison_error = 48,
            /// <summary>
            /// These four names are aliases: Mark_Successful is 14, Attach_Document is 15, and
            /// MergeErrors and merge_error are both 21. Once cast to int they cannot be told apart
            /// from the step they share a value with. Enum.ToString on such a value may return
            /// either name.
            /// </summary>
            Mark_Successful = MarkAllSuccessful,
            Attach_Document = AttachDocumentsToRecipientRecords,
            MergeErrors = MergeDocuments,
            merge_error = MergeDocuments,
            // Names the 005 (Caliber) files use.
            CouldNotCombineAccountStatement = 49,
            ThirdPartyFailedOnPrintJobSubmission = 50,
            ThirdPartyPrintingIssue = 51,
            UnableToCreateRecipient = 52,
            // The returned item letter of the returned-item wizard (005 frmNFSWizard).
            ReturnedItemLetter = 53,
        }
    }
}
