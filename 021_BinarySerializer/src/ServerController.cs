/*
 * Declares the shared enums: content types for binary replies, numbered server operations, user
 * kinds and number formats.
 */
namespace BinarySerializer
{
    public enum BinaryContentType
    {
        /// <summary>
        /// Because Error is -1, the rest count up from 0: MultiResultDataReader is 0 and
        /// ParametersMultiResultDataReader is 4.
        /// </summary>
        Error = -1,
        MultiResultDataReader,
        SingleScalar,
        MultipleScalar,
        Parameters,
        ParametersMultiResultDataReader,
        // The names the client reads, each joined to its value above.
        MultipleResult = MultiResultDataReader,
        /// <summary>
        /// Each alias has the same number as its partner, for example DataSet == Parameters == 3,
        /// so ToString on such a value may give either name.
        /// </summary>
        Object = SingleScalar,
        ArrayOfInt = MultipleScalar,
        DataSet = Parameters,
        JsonAndDatasetWithData = ParametersMultiResultDataReader
    }

    public enum ServerOperation
    {       
        /// <summary>
        /// Values are implicit from 0 in order, so adding a member changes the number of every
        /// later member up to the next explicit assignment.
        /// </summary>
        Ping,
        SSOLoginDesktop,
        LoginDesktop,
        Login,
        LoginReturn,
        ExecuteSQL,        
        Navi_ExecuteSPFillPRMS,
        Navi_ExecuteSPFill,
        Navi_ExecuteSQL,
        Navi_FillDataset,
        Navi_TestEmail,        
        ExecuteMultipleSQLs,
        Insert,
        Update,
        UpdateRA,
        UpdateWithParameters,
        Delete,
        ExecuteScalar,
        ExecuteScalarSPInteger,
        SelectFill,
        SelectScalar,
        SelectScalarInteger,
        SelectScalarIntegerMultiple,
        SelectFillTable,
        ExecuteSP,
        ExecuteSPFill,
        ExecuteSPXMLScalarObject,
        ExecuteXMLScalarObject,
        ExecuteQueryWithTableInput,
        ExecuteSPWithTableInputs,
        ExecuteSPFillWithTableInput,
        MigrateLogin,        
        UploadPlatImageSubMap,
        GetPlatImageSubMap,
        UploadObject,
        UploadPlatImage,
        GetPlatImage,
        GetSignature,
        DownloadTemplateFile,
        DownloadPicRecFile,
        UploadTemplateFile,
        UploadPicRecFile,
        UploadCCRDocument,
        UploadPrintedDocument,
        DownloadPrintedDocument,
        UploadSignature,        
        DownloadObject,        
        /// <summary>
        /// Pinned to 49. DownloadObject is 46, so 47 and 48 have no member.
        /// </summary>
        DownloadCCRDocument=49,
        PostGLEntries,
        CheckDesktopVersion,
        DownloadFile,
        /// <summary>
        /// Pinned to 54. DownloadFile is 52, so 53 has no member, and the members after this one
        /// run up to TestException at 59.
        /// </summary>
        GetStats=54,
        GetAPIARTransactions,
        RequestNewTALBEROAccount,
        UploadSigCard,
        CheckTALBEROAccountRequestStatus,
        TestException
    }
    public enum UserTypes
    {
        /// <summary>
        /// Employee 0 through ClientContact 3.
        /// </summary>
        Employee,
        Contact,
        Vendor,
        ClientContact,        
    }
    public enum FormatType
    {
        Number,
        Percent,
        Currency
    }
}
