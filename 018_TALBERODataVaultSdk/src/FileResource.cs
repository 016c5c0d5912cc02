using System;
using System.Web;
using System.Collections.Generic;
using System.Threading.Tasks;

namespace TALBERO.DataVault.Sdk
{
    /// <summary>
    /// Client for the "file" endpoints, used to look up, override and upload payment files.
    /// </summary>
    public class FileResource : Resource
    {
        public const string API_BASE_ACTION = "file";

        public FileResource(ApiTaskConfig apiTaskConfig) : base(apiTaskConfig, API_BASE_ACTION) { }

        /// <summary>
        /// Get a list of files.
        /// </summary>
        public ResourceListResult<File> List()
        {
            // Lists files without any filter.
            string apiActionPath = "/list";
            return GetListResult<File>(apiActionPath);
        }

        /// <summary>
        /// Get a list of files (asynchronously).
        /// </summary>
        public async Task<ResourceListResult<File>> ListAsync()
        {
            string apiActionPath = "/list";
            return await GetListResultAsync<File>(apiActionPath);
        }

        /// <summary>
        /// Get a file by ID.
        /// </summary>
        /// <param name="id">The file's ID</param>
        public ResourceItemResult<File> Get(long id)
        {
            // For ID 7 the path is "/id/7".
            string apiActionPath = "/id/" + Utils.AsString(id);
            return GetItemResult<File>(apiActionPath);
        }

        /// <summary>
        /// Get a file by ID (asynchronously).
        /// </summary>
        /// <param name="id">The file's ID</param>
        public async Task<ResourceItemResult<File>> GetAsync(long id)
        {
            string apiActionPath = "/id/" + Utils.AsString(id);
            return await GetItemResultAsync<File>(apiActionPath);
        }

        /// <summary>
        /// Override the contents of a Pending file.
        /// </summary>
        /// <param name="id">The file's ID</param>
        public ResourceItemResult<File> Override(long id)
        {
            // Although this changes a Pending file, it is sent through the same GET helper that
            // Get uses, with the ID in the path.
            string apiActionPath = "/override/" + Utils.AsString(id);
            return GetItemResult<File>(apiActionPath);
        }

        /// <summary>
        /// Override the contents of a Pending file (asynchronously).
        /// </summary>
        /// <param name="id">The file's ID</param>
        public async Task<ResourceItemResult<File>> OverrideAsync(long id)
        {
            string apiActionPath = "/override/" + Utils.AsString(id);
            return await GetItemResultAsync<File>(apiActionPath);
        }

        /// <summary>
        /// Find files using various filters.
        /// </summary>
        /// <param name="submitDate">The lower-bound date to consider for search.</param>
        /// <param name="submitEndDate">The upper-bound date to consider for search.</param>
        /// <param name="fileType">The type of file to consider for search.</param>
        /// <param name="status">The status to consider for search.</param>
        /// <param name="referenceID">The reference ID to consider for search.</param>
        /// <param name="referenceType">The reference type to consider for search.</param>
        /// <param name="fileUID">The file ID to consider for search.</param>
        public ResourceListResult<File> Find(
            DateTime? submitDate = null,
            DateTime? submitEndDate = null,
            FileType fileType = null,
            FileStatus status = null,
            string referenceID = null,
            string referenceType = null,
            Guid? fileUID = null)
        {
            // Every filter is optional. The date pair bounds the submit date, and fileType and
            // status take the fixed values from FileType and FileStatus.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("submitDate", Utils.AsStringNull(submitDate));
            postParams.Add("submitEndDate", Utils.AsStringNull(submitEndDate));
            postParams.Add("fileType", Utils.AsStringNull(fileType));
            postParams.Add("status", Utils.AsStringNull(status));
            postParams.Add("referenceID", Utils.AsStringNull(referenceID));
            postParams.Add("referenceType", Utils.AsStringNull(referenceType));
            // fileUID is a Guid, formatted as text before it is sent.
            postParams.Add("fileUID", Utils.AsStringNull(fileUID));
            return PostListResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Find files using various filters (asynchronously).
        /// </summary>
        /// <param name="submitDate">The lower-bound date to consider for search.</param>
        /// <param name="submitEndDate">The upper-bound date to consider for search.</param>
        /// <param name="fileType">The type of file to consider for search.</param>
        /// <param name="status">The status to consider for search.</param>
        /// <param name="referenceID">The reference ID to consider for search.</param>
        /// <param name="referenceType">The reference type to consider for search.</param>
        /// <param name="fileUID">The file ID to consider for search.</param>
        public async Task<ResourceListResult<File>> FindAsync(
            DateTime? submitDate = null,
            DateTime? submitEndDate = null,
            FileType fileType = null,
            FileStatus status = null,
            string referenceID = null,
            string referenceType = null,
            Guid? fileUID = null)
        {
            // Must stay in step with Find so that both versions send the same request.
            string apiActionPath = "/find";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("submitDate", Utils.AsStringNull(submitDate));
            postParams.Add("submitEndDate", Utils.AsStringNull(submitEndDate));
            postParams.Add("fileType", Utils.AsStringNull(fileType));
            postParams.Add("status", Utils.AsStringNull(status));
            postParams.Add("referenceID", Utils.AsStringNull(referenceID));
            postParams.Add("referenceType", Utils.AsStringNull(referenceType));
            postParams.Add("fileUID", Utils.AsStringNull(fileUID));
            return await PostListResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new standard file (Payer, Klik, TransCentra, or RevoPay).
        /// </summary>
        /// <param name="newFile">The file to upload.</param>
        public ResourceItemResult<File> UploadStandard(StandardFile newFile)
        {
            // Standard uploads send FileService as well, which picks how the server reads the
            // data; newFile must not be null.
            string apiActionPath = "/upload";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            // FileData is sent as a form field, so the content has to be something the string
            // conversion can carry.
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            postParams.Add("ReferenceType", Utils.AsStringNull(newFile.ReferenceType));
            return PostItemResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new standard file (Payer, Klik, TransCentra, or RevoPay) (asynchronously).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public async Task<ResourceItemResult<File>> UploadStandardAsync(StandardFile newFile)
        {
            string apiActionPath = "/upload";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            postParams.Add("ReferenceType", Utils.AsStringNull(newFile.ReferenceType));
            return await PostItemResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new positive pay file (BEB).
        ///
        /// This method is DEPRECATED.  Please see Add under PositivePay.
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        [Obsolete("This method is deprecated.  Please see Add under PositivePay.")]
        public ResourceItemResult<File> UploadPositivePay(PositivePayFile newFile)
        {
            // Unlike the standard upload, this one sends no FileService or ReferenceType, because
            // the endpoint itself fixes the service.
            string apiActionPath = "/uploadpositivepay";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return PostItemResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new positive pay file (BEB) (asynchronously).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public async Task<ResourceItemResult<File>> UploadPositivePayAsync(PositivePayFile newFile)
        {
            // The async version is not marked Obsolete, but it calls the same deprecated endpoint.
            string apiActionPath = "/uploadpositivepay";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return await PostItemResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new ACH file (BEB, TALBERO).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public ResourceItemResult<File> UploadAch(AchFile newFile)
        {
            // ACH uploads add CompanyID and FileService, which chooses between the ACH formats.
            string apiActionPath = "/uploadach";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("CompanyID", Utils.AsStringNull(newFile.CompanyID));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return PostItemResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new ACH file (BEB, TALBERO) (asynchronously).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public async Task<ResourceItemResult<File>> UploadAchAsync(AchFile newFile)
        {
            string apiActionPath = "/uploadach";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("CompanyID", Utils.AsStringNull(newFile.CompanyID));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return await PostItemResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new payer file.
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public ResourceItemResult<File> UploadPayer(PayerFile newFile)
        {
            // Payer uploads send CompanyID but no FileService, since the endpoint fixes the
            // format.
            string apiActionPath = "/uploadpayer";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("CompanyID", Utils.AsStringNull(newFile.CompanyID));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return PostItemResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new payer file (asynchronously).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public async Task<ResourceItemResult<File>> UploadPayerAsync(PayerFile newFile)
        {
            string apiActionPath = "/uploadpayer";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("CompanyID", Utils.AsStringNull(newFile.CompanyID));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return await PostItemResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new new account file (BEB).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public ResourceItemResult<File> UploadNewAccount(NewAccountFile newFile)
        {
            // New account uploads send FileService but no CompanyID.
            string apiActionPath = "/uploadnewaccount";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return PostItemResult<File>(apiActionPath, postParams.ListUrlEncoded());
        }

        /// <summary>
        /// Upload a new new account file (BEB) (asynchronously).
        /// </summary>
        /// <param name="newFile">The file data to upload.</param>
        public async Task<ResourceItemResult<File>> UploadNewAccountAsync(NewAccountFile newFile)
        {
            // Same fields as UploadNewAccount, sent without blocking.
            string apiActionPath = "/uploadnewaccount";
            HttpParamCollection postParams = new HttpParamCollection();
            postParams.Add("FileName", Utils.AsStringNull(newFile.FileName));
            postParams.Add("FileData", Utils.AsStringNull(newFile.FileData));
            postParams.Add("FileService", Utils.AsStringNull(newFile.FileService));
            postParams.Add("ReferenceID", Utils.AsStringNull(newFile.ReferenceID));
            return await PostItemResultAsync<File>(apiActionPath, postParams.ListUrlEncoded());
        }
    }

}
