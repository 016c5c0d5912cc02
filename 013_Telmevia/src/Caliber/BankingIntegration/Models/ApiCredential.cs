/*
 * Holds either a username and password or a token, depending on which constructor runs; whatever
 * that constructor does not set stays null.
 */
namespace Caliber.BankingIntegration.Models
{
    public class ApiCredential
    {
        public string Username { get; set; }
        public string Password { get; set; }
        public string Token { get; set; }

       // Constructor for username and password
    public ApiCredential(string username, string password)
    {
        Username = username;
        Password = password;
    }

    // Constructor for token only
    public ApiCredential(string token)
    {
        Token = token;
    }
    }
}
