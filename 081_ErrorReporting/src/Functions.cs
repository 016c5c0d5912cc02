/*
 * Writes error entries either to the database or to a text file. For the database, the exception
 * overloads of LogError turn an exception into a message and stack trace. The six-argument
 * overload sends that text, with machine and user names, to the InsertGeneralErrorLog stored
 * procedure. For files, LogFileSingleLine and LogSeparator first call PrepareLogFile, which
 * creates LogPath and fills in a default FileName. They then append to LogPath plus FileName, so
 * those two properties are the state shared between calls. Each public logging method catches its
 * exceptions, so a failed write drops the entry instead of reaching the caller.
 */
using System;
using System.Linq;
using AlmeVo;
using CaliberData;
using System.Data.OleDb;
using System.IO;
using System.Diagnostics;
using System.Collections;

namespace ErrorReporting
{
    public class Functions
    {
        /// <summary>
        /// The path is joined to FileName by plain concatenation, so it needs a trailing backslash:
        /// "C:\Logs" with "CaliberLog.txt" would give "C:\LogsCaliberLog.txt".
        /// </summary>
        public string LogPath { get; set; }
        /// <summary>
        /// An empty name is replaced with a default by ReadyFileName on the first file write.
        /// </summary>
        public string FileName { get; set; }

        public Functions()
        {
            // The trailing backslash on ErrorLogs is what lets LogPath + FileName form a valid
            // path.
            LogPath = AppDomain.CurrentDomain.BaseDirectory + @"ErrorLogs\";
            FileName = "";
        }

        public Functions(string sLogPath) 
        {
            LogPath = sLogPath;
            FileName = "";
        }

        public Functions(string sLogPath, string sFileName)
        {
            LogPath = sLogPath;
            FileName = sFileName;
        }

        public string GetMachineName()
        {
            // If the lookup throws, an empty string is returned, so the log entry is still built
            // with a blank machine name.
            try
            {
                return Environment.MachineName;
            }
            catch (Exception)
            {
                return "";
            }
        }

        public string GetMachineUser()
        {
            // As with the machine name, a failed lookup gives an empty string instead of an
            // exception.
            try
            {
                return Environment.UserName;
            }
            catch (Exception)
            {
                return "";
            }
        }

        #region Error Logging -- DB

        /// <summary>
        /// Attributes the error to the Site object type with reference id 0, for errors that belong
        /// to no particular record.
        /// </summary>
        public void LogError(Exception ex, string sAdditionalInfo, int iUserID)
        {
            try
            {
                this.LogError(ex, AlmeVo.Enums.ObjectTypes.Site, 0, sAdditionalInfo, iUserID);
            }
            catch {}
        }

        /// <summary>
        /// Calls itself on the InnerException, so a chain of three nested exceptions produces three
        /// calls, outermost first, each with the same reference and additional info.
        /// </summary>
        public void LogError(Exception ex, AlmeVo.Enums.ObjectTypes eRefType, int iRefID, string sAdditionalInfo, int iUserID)
        {
            try
            {
                // The message is the exception's type name and its message, for example
                // "System.IO.IOException: Access denied".
                LogError(eRefType, iRefID, ex.GetType().ToString() + ": " + ex.Message, ex.StackTrace, sAdditionalInfo, iUserID);
            }
            catch {}
            if (ex.InnerException != null)
            {
                LogError(ex.InnerException, eRefType, iRefID, sAdditionalInfo, iUserID);
            }
        }

        public void LogError(AlmeVo.Enums.ObjectTypes eRefType, int iRefID, string sErrorMessage, string sStackTrace, string sAdditionalInfo, int iUserID)
        {
            try
            {
                Data Data = new Data();
                if (Data != null)
                {
                    // A fresh default Functions is enough here, because the machine and user
                    // lookups don't depend on LogPath or FileName.
                    Functions EF = new Functions();
                    string sMachineName = EF.GetMachineName();
                    string sMachineUser = EF.GetMachineUser();
                    ArrayList myAL = new ArrayList();
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, (int)eRefType, "@RefType"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, iRefID, "@RefID"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sErrorMessage, "@ErrorMessage"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sStackTrace, "@StackTrace"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sAdditionalInfo, "@AdditionalInfo"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.Integer, iUserID, "@UserID"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sMachineName, "@MachineName"));
                    myAL.Add(BuildParam.BuildParam(OleDbType.VarChar, sMachineUser, "@MachineUser"));

                    String myResult = "";
                    OleDbParameter[] myParams = (OleDbParameter[])myAL.ToArray(typeof(OleDbParameter));
                    // The parameter array is built in the fixed order RefType, RefID,
                    // ErrorMessage, StackTrace, AdditionalInfo, UserID, MachineName, MachineUser.
                    Data.ExecuteSP("[InsertGeneralErrorLog]", ref myParams, ref myResult);

                    // This trace line is reached only if ExecuteSP returned without throwing; a
                    // database failure skips it through the catch.
                    Trace.WriteLine("[Caliber] " + sErrorMessage);
                }
            }
            catch {}
        }
        #endregion

        #region Error Logging -- File

        /// <summary>
        /// sets the file name if none is specified
        /// </summary>
        /// <returns>false if could not read file name</returns>
        private bool ReadyFileName()
        {
            try
            {
                // Only an empty name is replaced; a null name is left as it is.
                if (FileName == "")
                {
                    FileName = "CaliberLog.txt";
                }
            }
            catch (Exception)
            {
                return false;
            }

            return true;
        }

        /// <summary>
        /// Checks the directories and finalizes the filename for the process
        /// </summary>
        private bool PrepareLogFile()
        {
            try
            {
                //create file path if does not exist already
                if (!Directory.Exists(LogPath))
                {
                    // CreateDirectory also creates any missing parent folders of LogPath.
                    Directory.CreateDirectory(LogPath);
                }

                //set file name
                if (!ReadyFileName())
                {
                    return false;
                }
            }
            catch (Exception)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Each message becomes one line with a timestamp in angle brackets: the date, then ":::",
        /// then 24-hour time with milliseconds. sFilePath is assigned only after the write
        /// succeeds, so on failure the caller's value stays unchanged.
        /// </summary>
        public void LogFileSingleLine(string sMessage, ref string sFilePath)
        {
            try
            {
                if (PrepareLogFile())
                {
                    //log message to file
                    using (StreamWriter writer = new StreamWriter(LogPath + FileName, true))
                    {
                        writer.WriteLine(String.Format("<{0}> {1}", DateTime.Now.ToString("yyyy-MM-dd:::HH:mm:ss:fff"), sMessage));
                    }

                    sFilePath = LogPath + FileName;
                }
            }
            catch (Exception) { }
        }

        public void LogSeparator(string sSepMessage)
        {
            try
            {
                if (PrepareLogFile())
                {
                    //log message to file
                    using (StreamWriter writer = new StreamWriter(LogPath + FileName, true))
                    {
                        // The message is framed by 27 dashes on each side so that groups of
                        // entries can be found in the file.
                        writer.WriteLine("---------------------------" + sSepMessage + "---------------------------");
                    }
                }
            }
            catch (Exception) { }
        }
        #endregion
    }
}
