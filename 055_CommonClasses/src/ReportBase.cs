/*
 * Base class for reports that build HTML, write it to a timestamped file in the user settings
 * Reports folder, add a client header logo, save it to the database and convert it to an Excel
 * workbook. Subclasses stream HTML through AddHTML or set ReportHTML, and AddHTML must be followed
 * by CloseStream to release the file. Reading URL, LocalFilePath or ReportHTML can run the logo
 * insertion. FormatHTML and FormatHTMLFile share bPlacedLogo, so the logo is placed at most once
 * per instance, whichever runs first. SaveReport stores mHTML, reading the streamed file's text
 * first when mHTML is empty. RunExcelReport opens the HTML in Excel, saves a workbook with a
 * readable name and launches it.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using AlmeVo;
using CaliberData;
using System.Data;
using System.Data.OleDb;
using Microsoft.Office.Interop.Excel;
using System.Net.Mail;
using Serilog;
using System.Diagnostics.CodeAnalysis;
using System.Text.RegularExpressions;
using UtilityClasses;

namespace CommonClasses
{
    public abstract class ReportBase
    {
        /// <summary>
        /// GetClientLogoSettings sets this once a logo is downloaded. Together with
        /// _reportLogoCustomClient it selects the spacer-cell layout in FormatHTML. When _noLogo is
        /// true, FormatHTML skips the logo entirely.
        /// </summary>
        protected bool _hasLogoReport = false;
        protected bool _reportLogoCustomClient = false;
        protected bool _noLogo = false;
        /// <summary>
        /// Backs ReportHTML. Reading ReportHTML writes the formatted text back here, so a direct
        /// read of this field may see the text before or after the logo was applied.
        /// </summary>
        public string mHTML = "";
        private string mReportTitle = "";
        /// <summary>
        /// RunExcelReport overwrites this with .xlsx or .xls, depending on the Excel version it
        /// finds.
        /// </summary>
        private string mExcelExtension = ".xls";
        private int UserRefID;
        private Uri mURL;
        /// <summary>
        /// The first AddHTML assignment opens this writer pair and CloseStream releases it; null
        /// means no file is open.
        /// </summary>
        private System.IO.FileStream fs;
        private System.IO.StreamWriter sw;
        /// <summary>
        /// Path of the streamed .htm file. Once set it is reused, so reopening after CloseStream
        /// truncates the same file.
        /// </summary>
        private string mFilePath;
        private AlmeVo.Enums.ReportTypes mReportType;
        private int mClientID;
        private ConnectionParameters cp;
        /// <summary>
        /// Shared by FormatHTML and FormatHTMLFile so the logo goes into either the string or the
        /// file only once per instance.
        /// </summary>
        private bool bPlacedLogo = false;
        /// <summary>
        /// GetClientLogoSettings replaces the [Filepath] placeholder in this field itself. After
        /// the first successful lookup the placeholder is gone, so later lookups keep the first
        /// logo path.
        /// </summary>
        private string mImageTags = "<img class=\"reportLogo\"  src=\"[Filepath]\" alt=\"Header Logo\"/>";
        /// <summary>
        /// CSS inserted before each &lt;/style&gt;, together with mImageTags, whenever a logo is
        /// placed.
        /// </summary>
        private string mScriptTags = ".reportLogo{\r\n display:block;\r\n position:absolute;\r\n left:10;\r\n top:10px;\r\n max-width:150px;\r\n max-height:50px;\r\n width:auto;\r\n height:auto;}\r\n";
        private string mScriptTagsWithLogo = ".reportLogo{\r\n display:block;\r\n position:absolute;\r\n left:10;\r\n top:10px;\r\n width:auto;\r\n height:auto;}\r\n";
        /// <summary>
        /// Limits the 48-hour cleanup in AddHTML to the first write of each instance.
        /// </summary>
        private bool _AlreadyCheckedOldFiles = false;
        private string _UserSettingsPath = "";
        private Serilog.ILogger _logger;

        public abstract string ReportName { get; }

        /// <summary>
        /// Each report implements these; a failure is reported through eMsg.
        /// </summary>
        public abstract bool RunReport(ref string eMsg);
        public abstract bool RunHTMLReport(ref string eMsg);

        public bool Landscape { get; set; }

        /// <summary>
        /// Reading URL has a side effect: when a URL is set, the getter runs FormatHTMLFile, which
        /// may rewrite the file on disk to add the logo. Null checks such as the ones in
        /// RunExcelReport trigger it too.
        /// </summary>
        public Uri URL
        {
            get
            {
                if (mURL is object)
                {
                    FormatHTMLFile(mURL?.OriginalString);
                }

                return mURL;
            }

            set
            {
                mURL = value;
            }
        }

        /// <summary>
        /// Returns the same path as URL without running the logo side effect, and an empty string
        /// when no URL is set.
        /// </summary>
        public string HtmlFileName
        {
            get
            {
                if (mURL is object)
                    return mURL?.OriginalString;
                return string.Empty;
            }
        }

        /// <summary>
        /// An empty title, or one equal to "custom report" in any letter case, is replaced by
        /// ReportName and stored, so later reads return the stored value.
        /// </summary>
        public string ReportTitle
        {
            get
            {
                if (string.IsNullOrEmpty(mReportTitle) || mReportTitle.ToLower() == "custom report")
                {
                    mReportTitle = ReportName;
                }

                return mReportTitle;
            }

            set
            {
                mReportTitle = value;
            }
        }

        public string ReportSubTitle { get; set; }

        public int MinimumColumnSpacing { get; set; }

        public int RefID { get; set; }

        /// <summary>
        /// Like URL, reading this runs FormatHTMLFile on the file whenever a path is set.
        /// </summary>
        public string LocalFilePath
        {
            get
            {
                if (!string.IsNullOrEmpty(mFilePath))
                {
                    FormatHTMLFile(mFilePath);
                }

                return mFilePath;
            }
        }

        public int ClientID
        {
            get
            {
                return mClientID;
            }

            set
            {
                mClientID = value;
            }
        }

        public string ClientName { get; set; }

        public int ReportID { get; set; }

        public DateTime ReportDate { get; set; }

        /// <summary>
        /// By default a report has no attachments; a subclass that attaches files overrides both
        /// members.
        /// </summary>
        public virtual ArrayList Attachments
        {
            get
            {
                return null;
            }
        }

        public virtual bool HasAttachments
        {
            get
            {
                return false;
            }
        }

        /// <summary>
        /// Each read passes mHTML through FormatHTML and stores the result. The first successful
        /// read inserts the logo, and later reads only strip the [space-cell-logo-header]
        /// placeholder.
        /// </summary>
        public string ReportHTML
        {
            get
            {
                mHTML = FormatHTML(mHTML);
                return mHTML;
            }

            set
            {
                mHTML = value;
            }
        }

        /// <summary>
        /// Write-only sink: each assignment appends the value as one line to the report's .htm
        /// file, opening the file on first use. Errors are swallowed, so a failed open or write
        /// drops the line silently. Call CloseStream after the last write.
        /// </summary>
        public string AddHTML
        {
            set
            {
                try
                {
                    // The settings path is looked up once and cached for the instance.
                    if (this._UserSettingsPath == "")
                        this._UserSettingsPath = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath;

                    if (fs is null)
                    {
                        var sReportName = "GLReport";
                        // Example: a ReportTitle of "P&L - Q1" keeps only letters, digits and
                        // hyphens and becomes "PL-Q1". A title with none of these leaves
                        // "GLReport". Reading ReportTitle here may fall back to ReportName.
                        if (!string.IsNullOrEmpty(ReportTitle))
                        {
                            var sTemp = "";
                            sTemp = Regex.Replace(ReportTitle, "[^0-9a-zA-Z\\-]+", "");
                            if (!string.IsNullOrEmpty(sTemp))
                            {
                                sReportName = sTemp;
                            }
                        }

                        // Timestamp parts are joined without padding, so hour 9 and minute 5 give
                        // "95". Setting URL here lets callers find the file afterwards.
                        if (string.IsNullOrEmpty(mFilePath))
                        {
                            mFilePath = _UserSettingsPath + @"Reports\" + sReportName + DateTime.Now.Year.ToString() + DateTime.Now.Month.ToString() + DateTime.Now.Day.ToString() + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString() + DateTime.Now.Second.ToString() + DateTime.Now.Millisecond.ToString() + ".htm";
                            URL = new Uri(mFilePath);
                        }

                        System.IO.Directory.CreateDirectory(_UserSettingsPath + "Reports");
                        // FileMode.Create truncates any existing file at mFilePath, including one
                        // written before a CloseStream.
                        fs = new System.IO.FileStream(mFilePath, System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                        sw = new System.IO.StreamWriter(fs);
                        // Each line reaches the file right away, so the file is readable before
                        // CloseStream runs.
                        sw.AutoFlush = true;
                    }
                    // The folder is created before the FileStream is opened, so this check
                    // normally finds it present.
                    if (!System.IO.Directory.Exists(_UserSettingsPath + "Reports"))
                    {
                        System.IO.Directory.CreateDirectory(_UserSettingsPath + "Reports");
                    }
                    else
                    {
                        try
                        {
                            // Runs once per instance. It deletes every file in Reports created
                            // more than 48 hours ago and ignores any file it cannot delete.
                            if (!_AlreadyCheckedOldFiles)
                            {
                                var dir = new System.IO.DirectoryInfo(_UserSettingsPath + "Reports");
                                foreach (var f in dir.GetFiles())
                                {
                                    if (f.CreationTime < DateTime.Now.AddHours(-48))
                                    {
                                        try
                                        {
                                            f.Delete();
                                        }
                                        catch (Exception ex)
                                        {
                                        }
                                    }
                                }

                                _AlreadyCheckedOldFiles = true;
                            }
                        }
                        catch (Exception ex)
                        {
                        }
                    }

                    sw.WriteLine(value);
                }
                catch (Exception ex)
                {
                }
            }
        }

        public virtual bool ContainsNonApprovedBudget { get; set; }

        /// <summary>
        /// Logs the request, sets ReportDate to today at midnight and loads the saved HTML for
        /// reportID into mHTML. The logging block is guarded but the later cp.User access is not,
        /// so _cp and its User must be non-null.
        /// </summary>
        public ReportBase(ConnectionParameters _cp, int reportID, AlmeVo.Enums.ReportTypes rt, int iClientID)
        {
            _logger = LoggingService.LogService.GetLogger(GetType(), null);

            try
            {
                // The name comes from the report type looked up in the ReportTypes enum.
                var sReportName = Enum.GetName(typeof(AlmeVo.Enums.ReportTypes), rt);
                var sUserName = _cp.User.Username;
                _logger
                    .ForContext("event", "report_generated", destructureObjects: false)
                    .ForContext("report_name", sReportName, destructureObjects: false)
                    .Information($"Generating Report: {sReportName} for user: {sUserName}");
            }
            catch (Exception ex)
            {
                _logger.Error($"Failed to Generate report log for report id {reportID}", ex);
            }

            // The time is cut to midnight so ReportDate, later sent as @ReportDate, carries only
            // the date.
            var currentDate = DateTime.Now;
            ReportDate = new DateTime(currentDate.Year, currentDate.Month, currentDate.Day, 0, 0, 0);

            cp = _cp;
            var d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;
            var eMsg = "";
            try
            {
                mReportType = rt;
                mClientID = iClientID;

                var ds = new DataSet();
                // Loads a saved report's HTML; if several rows come back, the last one wins, and
                // any failure leaves mHTML empty.
                d.SelectFill("EXEC LoadReportByID " + reportID.ToString(), "Report", ref ds, ref eMsg);
                foreach (DataRow r in ds.Tables["Report"].Rows)
                {
                    mHTML = AlmeVo.xNullFunctions.sNull(r["HTML"]);
                }
            }
            catch (Exception ex)
            {
                _logger.Error(ex, "Failed to load report id {ReportID}: {ErrorMessage}", reportID, eMsg);
            }
        }

        /// <summary>
        /// For a new report: no HTML is loaded, and mClientID stays 0 unless ClientID is set.
        /// GetClientLogoSettings sends that value.
        /// </summary>
        public ReportBase(ConnectionParameters _cp, AlmeVo.Enums.ReportTypes rt)
        {
            _logger = LoggingService.LogService.GetLogger(GetType(), null);

            try
            {
                var sReportName = Enum.GetName(typeof(AlmeVo.Enums.ReportTypes), rt);
                var sUserName = _cp.User.Username;
                _logger
                    .ForContext("event", "report_generated", destructureObjects: false)
                    .ForContext("report_name", sReportName, destructureObjects: false)
                    .Information("Generating Report: " + sReportName + " for user: " + sUserName);
            }
            catch (Exception ex)
            {
                _logger.Error("Failed to Generate report log for report id " + rt, ex);
            }

            var currentDate = DateTime.Now;
            ReportDate = new DateTime(currentDate.Year, currentDate.Month, currentDate.Day, 0, 0, 0);

            cp = _cp;
            UserRefID = cp.User.RefID;
            mReportType = rt;
        }

        /// <summary>
        /// Releases the file opened by AddHTML. Nulling the fields makes the next AddHTML reopen
        /// mFilePath with FileMode.Create, which replaces its contents. An exception before the
        /// nulling is swallowed and leaves the fields set.
        /// </summary>
        public void CloseStream()
        {
            try
            {
                if (!(sw is null))
                {
                    sw.Flush();
                    sw.Close();
                }

                if (!(fs is null))
                {
                    fs.Flush();
                    fs.Close();
                }

                sw = null;
                fs = null;
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Picks a file name in sReportDir for extension sFileExt and returns it through sFileName
        /// without the extension. An existing file with the candidate name is deleted so the name
        /// can be reused. If that delete fails, it recurses with a counter suffix, up to iCount 9.
        /// Example: base "Budget" with ".xlsx" and a locked Budget.xlsx tries Budget(1).xlsx, and
        /// on success sFileName becomes "Budget(1)". At iCount 10 it clears sFileName and returns
        /// false.
        /// </summary>
        private bool GenerateUserFriendlyReportName(string sReportDir, ref string sFileName, string sFileExt, int iCount, ref string eMsg)
        {
            try
            {
                if (iCount < 10)
                {
                    var bDeleted = true;
                    var sFullFileName = "";

                    if (string.IsNullOrEmpty(sFileName))
                    {
                        // The default base is ReportName with slashes and colons made file-safe,
                        // followed by month - day - year and then the unpadded hour and minute.
                        sFileName = ReportName.Replace("/", "-").Replace(@"\", " - ").Replace(":", "") + " " + System.DateTime.Today.Month.ToString() + " - " + DateTime.Today.Day.ToString() + " - " + DateTime.Today.Year.ToString() + " " + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString();
                    }

                    if (iCount > 0)
                    {
                        sFullFileName = sFileName + "(" + iCount.ToString() + ")" + sFileExt;
                    }
                    else
                    {
                        sFullFileName = sFileName + sFileExt;
                    }

                    if (System.IO.File.Exists(sReportDir + sFullFileName))
                    {
                        try
                        {
                            System.IO.File.Delete(sReportDir + sFullFileName);
                        }
                        catch (Exception ex)
                        {
                            // The recursive call gets the same base sFileName, so suffixes do not
                            // pile up. On success it sets sFileName itself, which is why bDeleted
                            // is cleared below.
                            iCount = iCount + 1;
                            if (!GenerateUserFriendlyReportName(sReportDir, ref sFileName, sFileExt, iCount, ref eMsg))
                            {
                                return false;
                            }
                            // The recursive call will take care of generating a new file name
                            // from here.
                            bDeleted = false;
                        }
                    }

                    if(bDeleted)
                    {
                        // When we come to this point in code, we either found a unique file name
                        // with no file with such a name being created in the Reports folder
                        // or we have deleted the file with the same name.
                        sFileName = System.IO.Path.GetFileNameWithoutExtension(sFullFileName);
                    }

                    return true;
                }
                else
                {
                    sFileName = "";
                    return false;
                }
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Converts the report HTML into an Excel workbook and launches it. When only mHTML is
        /// available, the HTML is first written to a .htm file. Excel then opens either URL's local
        /// path or that file, autofits the first sheet, saves under a readable name and quits. On
        /// any uncaught failure it quits and releases Excel, sets eMsg and returns false.
        /// </summary>
        public virtual bool RunExcelReport(ref string eMsg)
        {
            Microsoft.Office.Interop.Excel.Application xlApp = null;
            try
            {
                var ReportDir = StaticObjects.Classes.UnifiedUserSettingsPath.gUnifiedUserSettingsPath + @"Reports\";
                if (!System.IO.Directory.Exists(ReportDir))
                {
                    System.IO.Directory.CreateDirectory(ReportDir);
                }

                var sFilename = "";
                // Reading URL here can run FormatHTMLFile. If name generation fails, the name
                // falls back to "report" followed by the unpadded day, month, year, hour, minute,
                // second and the user id.
                if (!string.IsNullOrEmpty(mHTML) && URL is null)
                {
                    if (!GenerateUserFriendlyReportName(ReportDir, ref sFilename, ".htm", 0, ref eMsg))
                    {
                        sFilename = "report" + DateTime.Today.Day.ToString() + DateTime.Today.Month.ToString() + DateTime.Today.Year.ToString() + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString() + DateTime.Now.Second.ToString() + UserRefID.ToString();
                    }

                    var fs = new System.IO.FileStream(ReportDir + sFilename + ".htm", System.IO.FileMode.Create, System.IO.FileAccess.ReadWrite);
                    var sw = new System.IO.StreamWriter(fs);
                    sw.Write(mHTML);
                    sw.Flush();
                    sw.Close();
                    sw.Dispose();
                }

                // Creates the COM server from a CLSID and casts it to the Excel Application
                // interface. Alerts are turned off so the automated open and save show no prompts.
                xlApp = (Microsoft.Office.Interop.Excel.Application)Activator.CreateInstance(
                       Type.GetTypeFromCLSID(new Guid("00024500-0000-0000-C000-000000000046")));

                xlApp.DisplayAlerts = false;

                var xlWorkBooks = xlApp.Workbooks;
                Microsoft.Office.Interop.Excel.Workbook xlWorkbook;

                if (!(URL is null))
                {
                    xlWorkbook = xlWorkBooks.OpenXML(URL.LocalPath);
                }
                else
                {
                    xlWorkbook = xlWorkBooks.OpenXML(ReportDir + sFilename + ".htm");
                }

                // Worksheet indexes are 1-based in Excel interop.
                Worksheet xlWorksheet = xlWorkbook.Worksheets[1];

                xlWorksheet.UsedRange.EntireColumn.AutoFit();

                string sXLSPath = "";
                // The version is parsed by its major number. "16.0" gives 16, which is above 14,
                // so the workbook is saved as .xlsx in the Open XML format. "11.0" gives 11 and
                // falls through to .xls. The name is regenerated because the extension changed.
                if (xlApp.Version == "12.0" || xlApp.Version == "14.0" || int.Parse(xlApp.Version.Substring(0, xlApp.Version.IndexOf("."))) > 14)
                {
                    // If 2007 version or later
                    mExcelExtension = ".xlsx";
                    sFilename = "";
                    if (!GenerateUserFriendlyReportName(ReportDir, ref sFilename, mExcelExtension, 0, ref eMsg))
                    {
                        sFilename = "report" + DateTime.Today.Day.ToString() + DateTime.Today.Month.ToString() + DateTime.Today.Year.ToString() + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString() + DateTime.Now.Second.ToString() + UserRefID.ToString();
                    }

                    sXLSPath = ReportDir + sFilename + mExcelExtension;
                    try
                    {
                        // SaveAs errors are swallowed, so the method still goes on to close Excel
                        // and launch sXLSPath.
                        xlWorksheet.SaveAs(sXLSPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlOpenXMLWorkbook, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);
                    }
                    catch (Exception ex)
                    {
                    }
                }
                else
                {
                    mExcelExtension = ".xls";
                    sFilename = "";
                    if (!GenerateUserFriendlyReportName(ReportDir, ref sFilename, mExcelExtension, 0, ref eMsg))
                    {
                        sFilename = "report" + DateTime.Today.Day.ToString() + DateTime.Today.Month.ToString() + DateTime.Today.Year.ToString() + DateTime.Now.Hour.ToString() + DateTime.Now.Minute.ToString() + DateTime.Now.Second.ToString() + UserRefID.ToString();
                    }

                    sXLSPath = ReportDir + sFilename + mExcelExtension;
                    try
                    {
                        xlWorksheet.SaveAs(sXLSPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlExcel9795, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing, Type.Missing);
                    }
                    catch (Exception ex)
                    {
                    }
                }

                // Closes the workbook, then the workbooks collection, then quits and releases the
                // COM object. Nulling xlApp keeps the catch block from quitting it a second time.
                xlWorkbook.Close(Type.Missing, Type.Missing, Type.Missing);

                xlWorkBooks.Close();

                xlApp.Quit();

                StaticMethods.ReleaseObject(xlApp);

                xlApp = null;

                System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo(sXLSPath));
                return true;
            }
            catch (Exception ex)
            {
                if (xlApp != null)
                {
                    try
                    {
                        xlApp.Quit();
                        StaticMethods.ReleaseObject(xlApp);
                    }
                    catch (Exception)
                    {
                    }
                }

                eMsg = ex.Message;
                return false;
            }
        }

        private OleDbParameter[] LoadDBParameters()
        {
            if (!string.IsNullOrEmpty(mFilePath) && string.IsNullOrEmpty(mHTML))
            {
                // There is a chance that this report is just a view of a
                // html file that we want to save as a report
                // for record keeping purposes.
                try
                {
                    // Read errors are swallowed and leave mHTML empty.
                    var oFS = new System.IO.FileStream(mFilePath, System.IO.FileMode.Open);
                    var oSR = new System.IO.StreamReader(oFS);
                    mHTML = oSR.ReadToEnd();
                    oSR.Close();
                    oFS.Close();
                    oSR.Dispose();
                    oFS.Dispose();
                }
                catch (Exception ex)
                {
                }
            }

            return new List<OleDbParameter>
          {
            BuildParam.BuildParam(OleDbType.Date, ReportDate, "@ReportDate", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, mReportType, "@ReportType", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, RefID, "@RefID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.VarChar, xNullFunctions.sNull(mHTML), "@HTML", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, UserRefID, "@UserID", ParameterDirection.Input),
            BuildParam.BuildParam(OleDbType.Integer, 0, "@NewReportID", ParameterDirection.Output)
          }.ToArray();
        }

        public bool SaveReport(ref string eMsg)
        {
            eMsg = "";
            var d = new CaliberData.Data(cp);
            UserRefID = cp.User.RefID;
            try
            {
                var p = LoadDBParameters();
                if (!d.ExecuteSP("SaveReport", ref p, ref eMsg))
                {
                    return false;
                }

                if (ReportID <= 0)
                {
                    ReportID = (int)xNullFunctions.iNull(p[p.Length - 1].Value);
                }

                return true;
            }
            catch (Exception ex)
            {
                eMsg = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Matching trims and lower-cases first, so " Bank " and "BANK" both count; the other
        /// classifiers do the same. A null argument throws from Trim.
        /// </summary>
        public bool IsAsset(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "bank")
            {
                return true;
            }

            if (AccountTypeName == "accounts receivable")
            {
                return true;
            }

            if (AccountTypeName == "other current asset")
            {
                return true;
            }

            if (AccountTypeName == "other asset")
            {
                return true;
            }

            if (AccountTypeName == "asset")
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Matches only "income" after trimming and lower-casing; "reserve income" is handled by
        /// IsReserveIncome.
        /// </summary>
        public bool IsIncome(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "income")
            {
                return true;
            }

            return false;
        }

        public bool IsReserveIncome(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "reserve income")
            {
                return true;
            }

            return false;
        }

        public bool IsExpense(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "expense")
            {
                return true;
            }

            return false;
        }

        public bool IsReserveExpense(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "reserve expense")
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Any name other than the four income and expense types counts as a balance sheet item,
        /// including unknown or empty names.
        /// </summary>
        public bool IsBalanceSheetItem(string AccountTypename)
        {
            var AccountTypeName = AccountTypename.Trim().ToLower();
            if (AccountTypeName == "income")
            {
                return false;
            }

            if (AccountTypeName == "expense")
            {
                return false;
            }

            if (AccountTypeName == "reserve income")
            {
                return false;
            }

            if (AccountTypeName == "reserve expense")
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Returns the start month of the quarter that contains today, given ascending start months
        /// q1 to q4 that may run past 12. Months before q1 are shifted by 12. Example: q1=7, q2=10,
        /// q3=13, q4=16 in month 2 gives 14, which lies in [13,16), so the result is 13 % 12 = 1. A
        /// quarter starting at 12 comes back as 0.
        /// </summary>
        private int GetCurrentQuarter(int q1, int q2, int q3, int q4)
        {
            var iCurrentMonth = DateTime.Today.Month;
            if (iCurrentMonth < q1)
            {
                iCurrentMonth = iCurrentMonth + 12;
            }

            if (iCurrentMonth >= q1 && iCurrentMonth < q2)
            {
                return q1 % 12;
            }

            if (iCurrentMonth >= q2 && iCurrentMonth < q3)
            {
                return q2 % 12;
            }

            if (iCurrentMonth >= q3 && iCurrentMonth < q4)
            {
                return q3 % 12;
            }

            return q4 % 12;
        }

        /// <summary>
        /// Looks up the header logo for mClientID with RefType 1 and uses the first row that is
        /// marked for reports and has a bitmap. It downloads that image to a temp folder, sets
        /// _hasLogoReport and puts the image path into mImageTags. Returns false when the procedure
        /// fails, no row qualifies or the download fails. Every call makes a database round trip.
        /// </summary>
        private bool GetClientLogoSettings()
        {
            var sErrorMsg = "";

            var d = new CaliberData.Data(cp);
            var ds = new DataSet();

            var p = new List<OleDbParameter>
              {
                BuildParam.BuildParam(OleDbType.Integer, mClientID, "@ClientID", ParameterDirection.Input),
                BuildParam.BuildParam(OleDbType.Integer, 1, "@RefType", ParameterDirection.Input)
              }.ToArray();

            if (!d.ExecuteSPFill("GetClientHeaderLogo", ref p, "header", ref ds, ref sErrorMsg))
            {
                return false;
            }

            if (!(ds.Tables["header"] is null))
            {
                foreach (DataRow r in ds.Tables["header"].Rows)
                {
                    var hl = new HeaderLogo(cp, r);
                    if (hl.ShowOnReports && hl.HasBitmap)
                    {
                        if (!hl.DownloadFileToTempFolder(ref sErrorMsg))
                        {
                            return false;
                        }

                        _hasLogoReport = true;
                        mImageTags = mImageTags.Replace("[Filepath]", hl.FilePath);
                        return true;
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Inserts the logo CSS and image tag at every &lt;/style&gt; in sHTML, once per instance,
        /// and only when _noLogo is false and a logo is found. With _hasLogoReport and
        /// _reportLogoCustomClient both set, the header placeholder becomes a 50 by 155 spacer cell
        /// and the image gets height 50; otherwise the placeholder is removed. Every other path,
        /// including exceptions, returns sHTML with only the placeholder removed.
        /// </summary>
        private string FormatHTML(string sHTML)
        {
            try
            {
                if (!string.IsNullOrEmpty(sHTML))
                {
                    if (!bPlacedLogo && !_noLogo)
                    {
                        var bFailed = false;
                        if (!GetClientLogoSettings())
                        {
                            bFailed = true;
                        }

                        if (!bFailed)
                        {
                            var sHTMLWithLogo = sHTML;
                            sHTMLWithLogo = sHTML.Replace("</style>", "\r\n" + mScriptTags + "</style>\r\n" + mImageTags);

                            if (_hasLogoReport && _reportLogoCustomClient)
                            {
                                sHTMLWithLogo = sHTMLWithLogo.Replace("[space-cell-logo-header]", "<td height='50' width='155'></td>");
                                sHTMLWithLogo = sHTMLWithLogo.Replace("class=\"reportLogo\"", "class=\"reportLogo\"  height=\"50\"");
                            }
                            else
                            {
                                sHTMLWithLogo = sHTML.Replace("</style>", "\r\n" + mScriptTags + "</style>\r\n" + mImageTags);
                                sHTMLWithLogo = sHTMLWithLogo.Replace("[space-cell-logo-header]", "");
                            }
                            bPlacedLogo = true;
                            return sHTMLWithLogo;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
            }

            return sHTML.Replace("[space-cell-logo-header]", "");
        }

        /// <summary>
        /// Applies the same logo insertion to a file on disk, rewriting it in place through
        /// TextFileFunctions. It returns early when the path is empty, the file is missing or the
        /// logo was already placed, and it skips the rewrite for .pdf paths. bPlacedLogo is set
        /// only when the rewrite reports success. Unlike FormatHTML, it leaves
        /// [space-cell-logo-header] in place.
        /// </summary>
        private void FormatHTMLFile(string sFilePath)
        {
            try
            {
                if (!string.IsNullOrEmpty(sFilePath))
                {
                    if (bPlacedLogo)
                    {
                        return;
                    }

                    if (!System.IO.File.Exists(sFilePath))
                    {
                        return;
                    }

                    var bFailed = false;
                    if (!GetClientLogoSettings())
                    {
                        bFailed = true;
                    }

                    // We need to do this because pdf files were no longer being generated
                    // properly with the new header logo placement.
                    var isPdf = sFilePath.ToLower().EndsWith(".pdf");

                    if (!bFailed && !isPdf)
                    {
                        var tff = new TextFileFunctions();

                        var sErrMsg = "";
                        if (tff.ReplaceLineTextFile("</style>", "\r\n" + mScriptTags + "</style>\r\n" + mImageTags, sFilePath, ref sErrMsg))
                        {
                            bPlacedLogo = true;
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // We don't want to let the format fail to save us from running this report.
                var sErrMsg = ex.Message;
            }
        }

        /// <summary>
        /// Reads the OnlyShowLast4Digits setting. If the setting cannot be read, result keeps its
        /// initial true.
        /// </summary>
        protected bool GetOnlyShowLast4Digits()
        {
            bool result = true;

            string tempValue = "";
            string tempErrMsg = "";

            if (new CaliberData.Data(cp).GetSettingValue("OnlyShowLast4Digits", ref tempValue, ref tempErrMsg))
            {
                // We don't want to fail, we just want to default.
                if (!bool.TryParse(tempValue, out result))
                {
                    // TryParse sets result to false when it fails, so the default is put back
                    // here.
                    result = true;
                }
            }

            return result;
        }
        /// <summary>
        /// Replaces all but the last four characters with '*', so "123456789" becomes "*****6789".
        /// A false flag, a null or empty string, or text of four characters or fewer returns pText
        /// unchanged.
        /// </summary>
        protected string ValidateToShowLast4Digits(bool pOnlyShowLast4Digits, string pText)
        {
            string result = pText;
            if (pOnlyShowLast4Digits && !string.IsNullOrEmpty(result) && result.Length > 4)
            {
                result = new string('*', result.Length - 4) + result.Substring(result.Length - 4, 4);
            }

            return result;
        }
    }
}
