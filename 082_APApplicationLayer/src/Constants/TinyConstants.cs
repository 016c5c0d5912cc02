namespace Calibre.Constants.Numbers
{
    /// <summary>
    /// Small whole numbers under names. APInvoiceEntry.ValidationErrors compares a severity read as
    /// an int against One (Critical) and Two (Warning), and IDs against Zero.
    /// </summary>
    public static class TinyConstants
    {
        public const int Zero = 0;
        public const int One = 1;
        public const int Two = 2;
    }
}
