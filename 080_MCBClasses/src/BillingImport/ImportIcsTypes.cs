/*
 * Declares issue codes for billing-import rows; a default ImportRowMatchIssue is NoClientFound,
 * since that enum has no None.
 */
namespace MCBClasses.BillingImport
{
    public enum ExpenseGlIssue
    {
        None,
        NoBillingMatrixItemSelected,
        BillingMatrixItemDeleted,
        NoValidExpenseGlAccount
    }
    public enum ImportRowMatchIssue
    {
        NoClientFound,
        NameDiffersFromClient,
        ClientInactive,
        ClientNotBillable
    }
}
