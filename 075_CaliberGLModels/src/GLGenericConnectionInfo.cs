/*
 * Carries the settings for reaching a GL data source: a connection string or a web-service URL
 * with credentials, plus the user it runs as. Its string properties start as empty strings, not
 * null, so callers can read them without null checks.
 */
namespace Caliber.GLModels
{
    public class GLGenericConnectionInfo
    {

        public int ConnType { get; set; }

        public string ConnectionString { get; set; } = "";

        public string WSURL { get; set; } = "";

        public string Username { get; set; } = "";

        public string Password { get; set; } = "";

        public int UserID { get; set; }

        public string DisplayName { get; set; } = "";

        #region "Constructors"

        public GLGenericConnectionInfo()
        {
        }

        public GLGenericConnectionInfo(string sConnectionString, string sWSURL, object oConnType, int iUserID,
            string sUsername, string sPassword, string sDisplayName)
        {
            this.ConnectionString = sConnectionString;
            this.WSURL = sWSURL;
            // oConnType must be a boxed int or an int-backed enum, because any other value, null
            // included, makes this unboxing cast throw.
            this.ConnType = (int)oConnType;
            this.UserID = iUserID;
            this.Username = sUsername;
            this.Password = sPassword;
            this.DisplayName = sDisplayName;
        }

        #endregion
    }
}
