/*
 * Holds the connection string, web service URL and connection type that the other classes pass to
 * CaliberData.Data whenever they reach the database.
 */
using static AlmeVo.Enums;

namespace UtilityClasses
{
    public class CaliberDataProperties
    {
        public CaliberDataProperties(string connString, string wsURL, AlmeVo.Enums.ConnectionTypes connType)
        {
            this.ConnString = connString;
            this.wsURL = wsURL;
            this.ConnType = connType;
        }

        public string ConnString { get; set; }
        public string wsURL { get; set; }
        public ConnectionTypes ConnType { get; set; }
    }
}
