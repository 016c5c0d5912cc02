/*
 * Holds the four credential values of an API request; the parameterless constructor leaves them
 * null for setting one by one, and the other assigns them in argument order without checking them.
 */
namespace PayLeaseAPI.Classes.Request
{
    public class CredentialsRequest
    {
        public string UserID { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string ApiKey { get; set; }

        public CredentialsRequest()
        {

        }

        public CredentialsRequest(string _userId, string _username, string _password, string _apiKey)
        {
            UserID = _userId;
            Username = _username;
            Password = _password;
            ApiKey = _apiKey;
        }
    }
}
