namespace ErrorReporting
{
    /// <summary>
    /// Holds enums only; the instance constructor adds nothing to them.
    /// </summary>
    public class Enums
    {
        public Enums() { }

        /// <summary>
        /// The numeric values are fixed explicitly, so reordering members does not change their
        /// values; keep them stable when stored values depend on them.
        /// </summary>
        public enum ErrorTypes
        {
            Compliance = 0,
            Maintenance = 1,
            Printing = 2,
        }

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
            AddExtraDocument = 27
        }
    }
}
