/*
 * Holds a username and password, set through the properties or through the two-argument
 * constructor, which assigns both.
 */
namespace Caliber.TaskAgent.Models
{
    class ApiUser
    {
        public string Username { get; set; }
        public string Password { get; set; }

        public ApiUser() { }

        public ApiUser(string username, string password)
        {
            Username = username;
            Password = password;
        }
    }
}
