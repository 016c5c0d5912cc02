namespace UtilityClasses
{
    /// <summary>
    /// This enums denotes the types of transformations.
    /// </summary>
    public enum TransFormTypes
    {
        /// <summary>
        /// No transformation needed
        /// </summary>
        None,
        /// <summary>
        /// Parse the string to extract a specific value
        /// </summary>
        ParseRx,
        /// <summary>
        /// Transform it to a standard date using the "."/"-"/"/" symbols
        /// </summary>
        DateParse,
        /// <summary>
        /// Transform it to the specified #.#.
        /// </summary>
        NumericParse,
        /// <summary>
        /// Transform it to the specified True/False
        /// </summary>
        Boolean
    }


    /// <summary>
    /// This Enum denotes the filling entities to use to pad the field to a specified length
    /// </summary>
    public enum FillTypes
    {
        /// <summary>
        /// file length will be padded to the left
        /// </summary>
        Left,
        /// <summary>
        /// file length will be padded to the right
        /// </summary>
        Right
    }


    /// <summary>
    /// This enums corresponds to the stipulated lengths of fields in the file. 
    /// </summary>
    public enum FieldLengthTypes
    {
        /// <summary>
        /// Any Length
        /// </summary>
        Any,
        /// <summary>
        /// Fixed Length; will be padded on the left
        /// </summary>
        Fixed,
        /// <summary>
        /// Whatever is stipulated is the maximum length of the field; anything beyond it will be truncated
        /// </summary>
        Max
    }


    /// <summary>
    /// This enumeration denotes the extension of the file generated
    /// </summary>
    public enum ExtensionType
    {
        /// <summary>
        /// Text File
        /// </summary>
        txt,
        /// <summary>
        /// CSV files
        /// </summary>
        csv,
        /// <summary>
        /// Excel files in Excel 2003 and later format
        /// </summary>
        xls,
        /// <summary>
        /// Legacy Excel files in PAN format
        /// </summary>
        pan,
        /// <summary>
        /// Using a user-defined custom extension
        /// </summary>
        custom,
    }

    /// <summary>
    /// This Enum denotes the type of TIN being used
    /// </summary>
    public enum AccountNumberTypes
    {
        /// <summary>
        /// 9-digit TIN
        /// </summary>
        NineDigit,
        /// <summary>
        /// 10-digit TIN for default only
        /// </summary>
        TenDigitDefaultOnly,
        /// <summary>
        /// 10-digit TIN for all payments
        /// </summary>
        TenDigitAll,
        /// <summary>
        /// 9 digit for all payments, 10 digit for defaults
        /// </summary>
        NineAndTenDefaultOnly,
        /// <summary>
        /// 9 digit for non-defaults, 10 digits for defaults
        /// </summary>
        NineAndTenAll,
    }

    /// <summary>
    /// This enum and the ones above rely on their declaration order for their values, so inserting
    /// a member in the middle shifts the number of every member after it.
    /// </summary>
    public enum FileOutputType
    {
        /// <summary>
        /// Validation is the first member, so it has value 0 and is what an unset FileOutputType
        /// field holds.
        /// </summary>
        Validation,
        Coupon,
        Statement,
        StopFile,
        PositivePay,
        /// <summary>ACH files (the custom outputs LoadLockboxTypes lists are of this type).</summary>
        ACH
    }
}
