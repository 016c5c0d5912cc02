using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Abstracts.General;

namespace Caliber.Models.General
{
    /// <summary>
    /// Object that represents a user's connection object and its associated actions.
    /// </summary>
    [Serializable]
    public class UserConnection : UserConnectionABS
    {

        /// <summary>
        /// Standard constructor.
        /// </summary>
        public UserConnection()
        {

        }

        /// <summary>
        /// Constructor that sets the connection string, web service url, user ID, and the user's password.
        /// </summary>
        /// <param name="sConnectionString">the connection string for this connection.</param>
        /// <param name="sWebServiceUrl">Web service url for this connection.</param>
        /// <param name="iUserId">the ID of the user for this connection.</param>
        /// <param name="sPassword">the user's password for this connection.</param>
        public UserConnection(String sConnectionString, String sWebServiceUrl, int iUserId, String sPassword)
        {
            ConnectionString = sConnectionString;
            WebServiceUrl = sWebServiceUrl;
            UserID = iUserId;
            Password = sPassword;
        }

        /// <summary>
        /// Constructor that sets the connection string, connection type, username, and the user's password.
        /// </summary>
        /// <param name="sConnectionString">the connection string for this connection.</param>
        /// <param name="sWebServiceUrl">Web service url for this connection.</param>
        /// <param name="iConnectionType">the connection type for this connection.</param>
        /// <param name="iUserId">the ID of the user for this connection.</param>
        /// <param name="sUsername">the user's name relevant to this connection.</param>
        /// <param name="sPassword">the user's password for this connection.</param>
        /// <param name="sDisplayName">the user's display name relevant to this connection.</param>
        public UserConnection(String sConnectionString, String sWebServiceUrl, int iConnectionType, int iUserId, String sUsername, String sPassword, string sDisplayName)
        {
            ConnectionString = sConnectionString;
            WebServiceUrl = sWebServiceUrl;
            ConnectionType = iConnectionType;
            UserID = iUserId;
            Username = sUsername;
            Password = sPassword;
            DisplayName = sDisplayName;
        }


        /// <summary>
        /// Constructor that sets the connection string, connection type, username, and the user's password.
        /// </summary>
        /// <param name="sConnectionString">the connection string for this connection.</param>
        /// <param name="sWebServiceUrl">Web service url for this connection.</param>
        /// <param name="oConnectionType">the connection type for this connection.</param>
        /// <param name="iUserId">the ID of the user for this connection.</param>
        /// <param name="sUsername">the user's name relevant to this connection.</param>
        /// <param name="sPassword">the user's password for this connection.</param>
        /// <param name="sDisplayName">the user's display name relevant to this connection.</param>
        public UserConnection(String sConnectionString, String sWebServiceUrl, Object oConnectionType, int iUserId, String sUsername, String sPassword, string sDisplayName)
        {
            // The parsed type is written only after both checks pass, so a bad argument leaves no
            // partly built object.
            int iConType = 0;

            // Null is rejected up front, because ToString on it would otherwise fail with a less
            // specific error.
            if (oConnectionType == null)
                throw new ArgumentNullException("oConnectionType");
            // Accepts anything whose text is an integer, such as a boxed int, a numeric string, or
            // an enum value whose name is a number. An enum name like "Web" fails to parse and
            // throws.
            if (!int.TryParse(oConnectionType.ToString(), out iConType))
                throw new InvalidCastException("Unable to convert connection type from an object to an integer.");

            ConnectionString = sConnectionString;
            WebServiceUrl = sWebServiceUrl;
            ConnectionType = iConType;
            UserID = iUserId;
            Username = sUsername;
            Password = sPassword;
            DisplayName = sDisplayName;
        }


        /// <summary>
        /// Converts this entire UserConnection object into a deep copy that is returned.
        /// </summary>
        /// <returns>a deep-copy clone container of this UserConnection class object.</returns>
        public override object Clone()
        {
            // Returns a deep copy, password included, made by a binary serialization round trip.
            // It returns null if the runtime type is not marked serializable.
            using (var ms = new System.IO.MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    BinaryFormatter bf = new BinaryFormatter();
                    bf.Serialize(ms, this);
                    // Rewinding is required; without it Deserialize would read from the end of the
                    // stream.
                    ms.Position = 0;
                    return bf.Deserialize(ms);
                }
                return null;
            }
        }

    }
}
