namespace MCBClasses.BillingImport
{
    /// <summary>
    /// A file row whose community code or name could not be resolved to a client in the system.
    /// The reason is built from the client the row did match - if any - so that a wording
    /// change in one place cannot leave this report telling a different story.
    /// </summary>
    public class UnmatchedImportRow
    {
        public int FileRow { get; set; }
        public string Community { get; set; }
        public string ClientCode { get; set; }
        public ImportRowMatchIssue Issue { get; set; }
        public string MatchedClientName { get; set; }

        /// <summary>
        /// What the user needs to do to resolve the row - the same wording whichever way the row is reported.
        /// </summary>
        public string Resolution
        {
            get
            {
                // Reason and Resolution switch on the same Issue, so each explanation stays paired
                // with its fix.
                switch (Issue)
                {
                    case ImportRowMatchIssue.NameDiffersFromClient:
                        return $"Make the community in the file match the client name '{MatchedClientName}' exactly, or add a client code column to the file and map it in the definition, then re-run.";

                    case ImportRowMatchIssue.ClientInactive:
                        return "Reactivate the client in Caliber, or remove the row from the file.";

                    case ImportRowMatchIssue.ClientNotBillable:
                        return "Set up the client's Billing Matrix Items in Caliber, select them under the import definitions, then re-run.";

                    // Any unlisted issue falls to the generic wording, matching the generic Reason
                    // below.
                    default:
                        return "Check the community name or client code in the file.";
                }
            }
        }

        /// <summary>
        /// A client name with leading or trailing blanks differs from the same name without them
        /// only by spacing - but the match itself is exact, so the note points at the real difference.
        /// </summary>
        private string LeadingOrTrailingSpaceNote => MatchedClientName != null && MatchedClientName != MatchedClientName.Trim()
            ? " (the Caliber client name has a leading or trailing space)"
            : string.Empty;

        public string Reason
        {
            get
            {
                switch (Issue)
                {
                    case ImportRowMatchIssue.NameDiffersFromClient:
                        // The space note is added only when the matched name has outer blanks. For
                        // example, " Oak Ridge" gets the note but "Oak Ridge" does not.
                        return $"Differs from client '{MatchedClientName}' only in spelling, case or spacing; the match must be exact{LeadingOrTrailingSpaceNote}";

                    case ImportRowMatchIssue.ClientInactive:
                        return $"Client '{MatchedClientName}' is inactive";

                    case ImportRowMatchIssue.ClientNotBillable:
                        return $"Client '{MatchedClientName}' is not set up for corporate billing: it has no valid Billing Matrix Item";

                    default:
                        return "No client with this name or code was found";
                }
            }
        }
    }
}
