/*
 * Abstract base for per-account check image settings: identifiers, account and bank number text,
 * display names, and flags choosing which details appear. Every string starts empty rather than
 * null, while the ints and flags start at zero and false.
 */
#region Using Directives


#endregion

namespace Abstracts.AP.Payments;

public abstract class CheckImageAccountABS
{
    public int AccountID
    { get; set; }

    public int ClientID
    { get; set; }

    public string AccountNumber
    { get; set; } = "";

    public string AccountName
    { get; set; } = "";

    public string OtherName
    { get; set; } = "";

    public bool UseName
    { get; set; }

    public bool ShowAccountName
    { get; set; }

    public bool ShowBankAddress
    { get; set; }

    public string Description
    { get; set; } = "";

    public bool ShowLocation
    { get; set; }

    public string BankAccountNumber
    { get; set; } = "";

    public bool ShowFractional
    { get; set; }
}
