/*
 * Reports incomplete or invalid Caliber configuration, with a generic default message or a
 * caller's message and inner exception.
 */
namespace Caliber.Exceptions
{
    public class ConfigurationException : System.Exception
    {
        public ConfigurationException() :
            base("Caliber configuration is incomplete or invalid.")
        {
        }

        public ConfigurationException(string sMessage) :
            base(sMessage)
        {
        }

        public ConfigurationException(string sMessage, System.Exception oException) :
            base(sMessage, oException)
        {
        }
    }
}
