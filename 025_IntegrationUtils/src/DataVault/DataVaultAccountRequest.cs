/*
 * Builds HOA new-account requests and sends them to the TALBERO DataVault service. Requests go
 * either through the CaliberData web-service wrapper or directly through the SDK's FileResource.
 * The first constructor logs in locally and loads API credentials from the Banks table. The second
 * takes the credentials directly. mbTest selects the test or production endpoint. SetupConfig
 * rebuilds apiConfig from the stored credentials before each SDK call.
 * SubmitRequest(AccountRequestSettings…) serializes the form, submits it, uploads files and then
 * records a BankAccountRequest locally. The status overloads look up file info code 5000 for the
 * returned account number.
 */
using System;
using System.Linq;

using System.Data;
using System.IO;

using CaliberData;
using SharedObjects;
using System.Xml.Serialization;

using TALBERO.DataVault.Sdk;
using TALBERO.DataVault.Form;
using TALBERO.DataVault.Form.NewHoaAccount;

namespace IntegrationUtils.DataVault
{
    public class DataVaultAccountRequest
    {
        /// <summary>
        /// Rebuilt by SetupConfig at the start of every SDK-based call.
        /// </summary>
        private ApiTaskConfig apiConfig;
        private CaliberData.Data mLocalWSDT;
        /// <summary>
        /// Local database access. It is created only by the first constructor and is also the
        /// source of the connection details used by BankAccountRequest.Save.
        /// </summary>
        private CaliberData.Data mLocalDT;
        private SharedObjects.Usr mLocalUsr;
        private int mBankID = 0;
        /// <summary>
        /// In SetupConfig it picks the test base URL over the production one, and it is passed as
        /// the test flag to every web-service call.
        /// </summary>
        private bool mbTest = false;
        /// <summary>
        /// Stored as UserID on the BankAccountRequest saved after a submission.
        /// </summary>
        private int musrid = 0;
        /// <summary>
        /// The credentials are cleared first and then filled from the Banks table. Login runs
        /// before GetPPBIAPISettings because that query uses the same mLocalDT connection.
        /// </summary>
        public DataVaultAccountRequest(string cnstring, string url, AlmeVo.Enums.ConnectionTypes ct, string username, string pass, int usrid, ref string ermsg)
        {    
            mTALBEROCompanyID = "";
            mTALBEROCompanySecret = "";
            mLocalDT = new CaliberData.Data(cnstring,url,ct);
            // Uses an empty connection string with WebServiceOnly, so all TALBERO submit, status
            // and upload calls go through url.
            mLocalWSDT = new CaliberData.Data("", url, AlmeVo.Enums.ConnectionTypes.WebServiceOnly);
            mLocalUsr = new SharedObjects.Usr();
            mLocalUsr.Username = username;
            mLocalUsr.Password = pass;
            mLocalDT.Login(ref ermsg);
            GetPPBIAPISettings(mLocalDT);
            //added so that we know who is requesting a new account
            musrid = usrid;
        }

        /// <summary>
        /// Field initializers run before either constructor body, so these start empty until a
        /// constructor sets them.
        /// </summary>
        private string mTALBEROCompanyID = "";
        private string mTALBEROCompanySecret = "";
        /// <summary>
        /// The local data objects stay null here. Only the SDK-based methods, which go through
        /// SetupConfig, can run on an instance built this way.
        /// </summary>
        public DataVaultAccountRequest(string sppbcid, string sppbcs, bool btest)
        {
            mTALBEROCompanyID = sppbcid;
            mTALBEROCompanySecret = sppbcs;
            mbTest = btest;
        }
        /// <summary>
        /// The order is fixed: build the form, serialize it, submit it, upload the signature card,
        /// upload the additional files, then save the local record. A failure in any checked step
        /// returns false with ermsg set, and nothing after that step runs.
        /// </summary>
        public bool SubmitRequest(AccountRequestSettings ars, int referenceid, ref string ermsg)
        {
            try
            {
                NewHoaAccountForm nhaf = new NewHoaAccountForm();
                nhaf.ManagementCompanyName = ars.MgmtCoName;
                // Dashes are stripped, so "12-3456789" is sent as "123456789". A null tax ID
                // throws here and is reported through the catch.
                nhaf.ManagementCompanyTaxIDNumber = ars.MgmtCoTaxID.Replace("-","");
                nhaf.ManagementCompanyAddress = ars.MgmtCoStreetAddress;
                nhaf.ManagementCompanyState = ars.MgmtCoState;
                nhaf.ManagementCompanyZipCode = ars.MgmtCoZip;
                nhaf.ManagementCompanyPhoneNumber = ars.MgmtCoPhone;
                nhaf.ManagementCompanyFax = ars.MgmtCoFax;

                nhaf.RequestedBy = ars.ContactName;
                nhaf.RequestedByPhoneNumber = ars.ContactPhone;

                nhaf.HOALegalName = ars.HOALegalName;
                nhaf.HOATaxIDNumber = ars.HOATaxID.Replace("-","");
                nhaf.ExistingCustomer = ars.HOAExistingCustomer ? "Yes" : "No";
                nhaf.BusinessEntityType = ars.HOABusinessEntityType;
                nhaf.HOAStateOfOrganization = ars.HOAStateOfOrg;
                nhaf.AlternateMailingAddress = ars.HOAAlternateMailingAddress;
                nhaf.HOALockboxIDNumber = ars.HOALockboxIDNumber;
                nhaf.LockboxLiveDate = ars.HOALockboxLiveDate.ToString("yyyyMMdd");
                nhaf.NumberOfDoorsUnits = ars.HOANumberOfDoors;
                // "$1,250.00" becomes "1250.00". Only "$" and "," are removed.
                nhaf.AverageAmountAssessed = ars.HOAAverageAmountAssessed.Replace("$", "").Replace(",", "");
                nhaf.Frequency = "M";
                // Only the first character is sent, so "Quarterly" becomes "Q". A null or empty
                // value keeps the default "M".
                if (ars.HOAAssessmentFrequency != null && ars.HOAAssessmentFrequency.Length > 0)
                {
                    nhaf.Frequency = ars.HOAAssessmentFrequency.Substring(0, 1);
                }
                nhaf.Comments = ars.Comments;

                // The ira case fills a MoneyMarketAccountForm. Types with no case leave
                // AccountsNeeded without an account form.
                switch (ars.AcctType)
                {
                    case AccountRequestSettings.AccountTypes.checking:
                        CheckingAccountForm caf = new CheckingAccountForm();
                        caf.AccountPurpose = ars.AccountPurpose;
                        caf.BankStatementLine1 = ars.AcctStatementLine1;
                        caf.BankStatementLine2 = ars.AcctStatementLine2;
                        caf.OnlineCaptureNickname = ars.AcctOnlineCaptureNickname;
                        caf.RemoteDepositCaptureNickname = ars.AcctRemoteDepositNickname;
                        caf.OtherExplanation = ars.OtherExplanation;
                        nhaf.AccountsNeeded.Add(caf);
                        break;
                    case AccountRequestSettings.AccountTypes.cd:
                        CDAccountForm cdaf = new CDAccountForm();
                        cdaf.AccountPurpose = ars.AccountPurpose;
                        cdaf.BankStatementLine1 = ars.AcctStatementLine1;
                        cdaf.BankStatementLine2 = ars.AcctStatementLine2;
                        cdaf.OnlineCaptureNickname = ars.AcctOnlineCaptureNickname;
                        cdaf.RemoteDepositCaptureNickname = ars.AcctRemoteDepositNickname;
                        decimal iActualAmount = 0;
                        //need to check amount to make sure it is over 1.
                        if (decimal.TryParse(ars.ActualAmount, out iActualAmount) && iActualAmount > 1)
                        {
                            cdaf.ActualAmount = ars.ActualAmount;
                        };
                        cdaf.TermLength = ars.TermLength;
                        nhaf.AccountsNeeded.Add(cdaf);
                        break;
                    case AccountRequestSettings.AccountTypes.ira:
                        MoneyMarketAccountForm mmaf2 = new MoneyMarketAccountForm();
                        mmaf2.AccountPurpose = ars.AccountPurpose;
                        mmaf2.BankStatementLine1 = ars.AcctStatementLine1;
                        mmaf2.BankStatementLine2 = ars.AcctStatementLine2;
                        mmaf2.OnlineCaptureNickname = ars.AcctOnlineCaptureNickname;
                        mmaf2.RemoteDepositCaptureNickname = ars.AcctRemoteDepositNickname;
                        mmaf2.OtherExplanation = ars.OtherExplanation;
                        nhaf.AccountsNeeded.Add(mmaf2);
                        break;
                }

                var xmlResult = nhaf.SerializeToXML();
                // Each error is appended on its own line after whatever ermsg already held, and
                // nothing is sent.
                if (xmlResult.HasErrors)
                {
                    foreach (var error in xmlResult.Errors)
                        ermsg += error + Environment.NewLine;

                    return false;
                }

                string sData = xmlResult.XmlB64;
                // The web service returns an object, which is cast to bool to decide success.
                if (!(bool)mLocalWSDT.SubmitNewTALBEROAccountRequest(referenceid.ToString(), sData, mTALBEROCompanyID, mTALBEROCompanySecret, mbTest, ref ermsg))
                {
                    return false;
                }
                if (ars.SigCardPath != "")
                {
                    if(!UploadSigCard(referenceid.ToString(),ars.SigCardPath, ref ermsg))
                    {
                        return false;
                    }
                }
                // These uploads go through the same path-based helper as the signature card. Their
                // results are not checked, so a failed extra file does not stop the save, though
                // its message may remain in ermsg.
                if (ars.AdditionalFiles.Count > 0)
                {
                    foreach (string s in ars.AdditionalFiles)
                    {
                        UploadSigCard(referenceid.ToString(), s, ref ermsg);
                    }
                }
                //Save the account request
                BankAccountRequest bar = new BankAccountRequest();
                // Only AccountID, Status and UserID are set. RequestID stays 0, so the stored
                // procedure assigns a new ID.
                bar.AccountID = referenceid;
                bar.Status = 0;
                bar.UserID = musrid;
                if(!bar.Save(mLocalDT.ConnectionString,mLocalDT.URL, mLocalDT.ConnectionType,ref ermsg))
                {
                    return false;
                }
            }
            catch (Exception e)
            {
                ermsg = e.Message;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Uploads form XML that is already serialized straight through the SDK, without the
        /// web-service wrapper or the local save. The stored credentials and mbTest must be set
        /// before the call.
        /// </summary>
        public bool SubmitRequest(string referenceid, string formXMLdata, ref string ermsg)
        {                                    
            try
            {
                SetupConfig();
                FileResource resource = new FileResource(apiConfig);
                TALBERO.DataVault.Sdk.NewAccountFile newAccountRequest = new TALBERO.DataVault.Sdk.NewAccountFile()
                {
                    FileName = "NewHoaAccount",
                    FileService = TALBERO.DataVault.Sdk.FileService.TALBERO,
                    ReferenceID = referenceid.ToString(),
                    FileData = formXMLdata
                };
                var fileResult = resource.UploadNewAccount(newAccountRequest);
                if (fileResult.HasError)
                {
                    ermsg = fileResult.Error.ErrorMessage;
                    return false;
                }
            }
            catch(Exception e)
            {
                ermsg = e.Message;
                return false;
            }
            return true;

        }
        /// <summary>
        /// The test or production endpoint comes from mbTest through SetupConfig, not from btest.
        /// There is no try/catch, so SDK exceptions reach the caller.
        /// </summary>
        public bool UploadSigCard(string referenceID, string filedata, string filename, bool btest, ref string ermsg)
        {
            SetupConfig();
            FileResource resource = new FileResource(apiConfig);
            StandardFile newSigCard = new StandardFile()
            {
                FileName = filename,
                FileService = FileService.TALBERO,
                ReferenceID = referenceID,
                FileData = filedata
            };
            var fileResult = resource.UploadStandard(newSigCard);
            if (fileResult.HasError)
            {
                ermsg = fileResult.Error.ErrorMessage;
                return false;
            }
            return true;
        }

        /// <summary>
        /// Returns the web service's result object, or null with ermsg set if the call throws.
        /// </summary>
        public object CheckTALBERORequestStatus(string referenceid, ref string accountnumber, ref bool completed, ref string ermsg)
        {
            try
            {
                // A match sets mbTest to true for the rest of this instance's life, so later calls
                // also use test mode.
                if (System.Environment.UserName.Trim().ToLower() == "test.user" && System.Environment.UserDomainName.Trim().ToLower() == "exampledomain")
                {
                    mbTest = true;
                }
                return mLocalWSDT.CheckTALBEROAccountRequestStatus(referenceid.ToString(), mTALBEROCompanyID, mTALBEROCompanySecret, mbTest, ref accountnumber,ref completed, ref ermsg);
            }
            catch(Exception e)
            {
                ermsg = e.Message;
                return null;
            }

        }

        /// <summary>
        /// Returns the first file info entry with code 5000 from the first file found, or null if
        /// there is none. Exceptions, including First() on an empty list, return boxed false
        /// instead.
        /// </summary>
        public object CheckTALBERORequestStatus(string referenceid, bool btest, ref string ermsg)
        {
            try
            {
                SetupConfig();
                var result = CheckFileUploads(apiConfig, referenceid.ToString());
                if (result.Data != null)
                {
                    //look for file info 5000
                    return result.Data.First().FileInfoData.Where(x => x.FileInfoCode == 5000).FirstOrDefault();
                }
            }
            catch (Exception e)
            {
                ermsg = e.Message;
                return false;
            }
            return null;
        }
        /// <summary>
        /// Fills accountnumber from the code 5000 entry and sets completed only when that number is
        /// non-empty. completed is never reset to false, so the caller's starting value persists.
        /// Returns false only on an exception.
        /// </summary>
        public bool CheckTALBERORequestStatus(string referenceid, ref string accountnumber, ref bool completed, bool btest, ref string ermsg)
        {
            try
            {
                SetupConfig();
                var result = CheckFileUploads(apiConfig, referenceid.ToString());
                if (result.Data != null)
                {
                    //look for file info 5000
                    var ret = result.Data.First().FileInfoData.Where(x => x.FileInfoCode == 5000).FirstOrDefault();
                    if (ret != null && ret.FileInfoValue != null)
                    {
                        accountnumber = ret.FileInfoValue;
                        if (accountnumber != "")
                        {
                            completed = true;
                        }
                    }
                }
            }
            catch (Exception e)
            {
                ermsg = e.Message;
                return false;
            }
            return true;
        }

        


        /// <summary>
        /// The file is read whole and Base64-encoded, and only its name without the directory is
        /// sent. A missing file throws, and the exception becomes false with ermsg set.
        /// </summary>
        private bool UploadSigCard(string referenceID, string filepath, ref string ermsg)
        {
            try
            {
                string sfilename = "";
                System.IO.FileInfo info = new System.IO.FileInfo(filepath);
                sfilename = info.Name;
                string sfiledata = Convert.ToBase64String(System.IO.File.ReadAllBytes(filepath));
                if(!(bool)mLocalWSDT.UploadTALBEROSigCard(referenceID.ToString(), sfiledata, sfilename, mTALBEROCompanyID, mTALBEROCompanySecret, mbTest, ref ermsg))
                {
                    return false;
                }
            }
            catch(Exception e)
            {
                ermsg = e.Message;
                return false;
            }
            return true;

        }// UploadSigCard
        /// <summary>
        /// Filters only by reference ID. Every other Find criterion is passed as null.
        /// </summary>
        private static ResourceListResult<TALBERO.DataVault.Sdk.File> CheckFileUploads(ApiTaskConfig apiConfig, string referenceID)
        {

            FileResource resource = new FileResource(apiConfig);
            return resource.Find(null, null, null, null, referenceID, null, null);
        }

        /// <summary>
        /// Because the config is rebuilt on each call, a change to mbTest or the credentials takes
        /// effect on the next SDK call.
        /// </summary>
        private void SetupConfig()
        {
            apiConfig = new ApiTaskConfig()
            {
                Version = "1",
                ClientID = mTALBEROCompanyID,
                ClientSecret = mTALBEROCompanySecret
            };
            if (mbTest)
            {
                apiConfig.BaseUrl = "https://testapi.ppbdata.com/";
            }
            else
            {
                apiConfig.BaseUrl = "https://api.ppbdata.com/";
            }
        }
        /// <summary>
        /// Stops at the first bank row whose decrypted code and password are both non-empty. If no
        /// row qualifies, the values from the last row read remain. Returns false only when the
        /// query fails.
        /// </summary>
        private bool GetPPBIAPISettings(CaliberData.Data ldt)
        {

            DataSet ds = new DataSet();
            string ermsg = "";

            string sql = "";
            sql = "SELECT BankID, PPBIAPICode, PPBIPWD FROM Banks WHERE UseAdvancedIntegration = 1 AND IsDeleted = 0";
            if (!ldt.SelectFill(sql, "B", ref ds, ref ermsg))
            {
                return false;
            }
            foreach (DataRow dr in ds.Tables["B"].Rows)
            {
                mBankID = (int)AlmeVo.xNullFunctions.iNull(dr["BankID"], 0, true);
                mTALBEROCompanyID = SharedObjects.Functions.DECRYPT64(AlmeVo.xNullFunctions.sNull(dr["PPBIAPICode"], 0, true));
                mTALBEROCompanySecret = SharedObjects.Functions.DECRYPT64(AlmeVo.xNullFunctions.sNull(dr["PPBIPWD"], 0, true));
                if (mTALBEROCompanyID != "" && mTALBEROCompanySecret != "")
                {
                    break;
                }
            }
            return true;
        }

        /// <summary>
        /// Builds its own local config against the test URL and leaves the apiConfig field
        /// untouched. It looks up a fixed reference, discards the result, then writes to the
        /// console and blocks in Console.Read until input arrives.
        /// </summary>
        public void SetupConfig(string clientid, string clientsecret)
        {

            ApiTaskConfig apiConfig = new ApiTaskConfig()
            {
                Version = "1",
                BaseUrl = "https://testapi.ppbdata.com/",
                ClientID = clientid,
                ClientSecret = clientsecret
            };

            string referenceID = "20171214-1";
            var result = CheckFileUploads(apiConfig, referenceID);

            Console.WriteLine("###");
            Console.Read();
        }

        /// <summary>
        /// Sends a sample form with one checking account and one money-market account under the
        /// given reference ID, and returns the SDK's upload result.
        /// </summary>
        private static ResourceItemResult<TALBERO.DataVault.Sdk.File> UploadNewAccount(ApiTaskConfig apiConfig, string referenceID)
        {

            NewHoaAccountForm nhaf = new NewHoaAccountForm()
            {
                ManagementCompanyName = "Sample HOA Company",
                ManagementCompanyTaxIDNumber = "123456789",
                ManagementCompanyAddress = "1234 Sample Address",
                ManagementCompanyState = "TX",
                ManagementCompanyZipCode = "75244",
                ManagementCompanyPhoneNumber = "8005551212",
                ManagementCompanyFax = "8005551212",
                RequestedBy = "John Doe",
                RequestedByPhoneNumber = "8005551212",

                HOALegalName = "Sample HOA Company",
                HOATaxIDNumber = "123456789",
                ExistingCustomer = "Yes",
                BusinessEntityType = "Corporation",
                HOAStateOfOrganization = "CA",
                AlternateMailingAddress = "1000 Sample Addess",
                HOALockboxIDNumber = "1234",
                LockboxLiveDate = "20170612",
                NumberOfDoorsUnits = "1000",
                AverageAmountAssessed = "135",
                Frequency = "M",
                Comments = "Thank You."
            };
            CheckingAccountForm cda = new CheckingAccountForm()
            {
                AccountPurpose = "Operating",
                BankStatementLine1 = "Sample HOA Company",
                BankStatementLine2 = "Test Checking",
                OnlineCaptureNickname = "Sample HOA Company-Test Checking",
                RemoteDepositCaptureNickname = "Sample HOA Company-Test Checking"
            };
            nhaf.AccountsNeeded.Add(cda);

            MoneyMarketAccountForm mmacd = new MoneyMarketAccountForm()
            {
                AccountPurpose = "Others",
                OtherExplanation = "This is a test account.  Please do not activate.",
                BankStatementLine1 = "Sample HOA Company",
                BankStatementLine2 = "Test Money Market",
                OnlineCaptureNickname = "Sample HOA Company-Test Money Market",
                RemoteDepositCaptureNickname = "Sample HOA Company-Test Money Market"
            };
            nhaf.AccountsNeeded.Add(mmacd);

            CDAccountForm cdacd = new CDAccountForm()
            {

            };
            // Only XmlB64 is used from the result, and HasErrors is not consulted before the
            // upload.
            var sData = nhaf.SerializeToXML();

            FileResource resource = new FileResource(apiConfig);
            TALBERO.DataVault.Sdk.NewAccountFile newAccountRequest = new TALBERO.DataVault.Sdk.NewAccountFile()
            {
                FileName = "NewHoaAccount",
                FileService = TALBERO.DataVault.Sdk.FileService.TALBERO,
                ReferenceID = referenceID,
                FileData = sData.XmlB64
            };

            return resource.UploadNewAccount(newAccountRequest);

        }

    }
}
