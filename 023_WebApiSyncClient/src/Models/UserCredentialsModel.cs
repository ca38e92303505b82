/*
 * A plain holder for a user name and a password, both settable strings.
 */
namespace WebApiSyncClient.Models
{
    public class UserCredentialsModel
    {
        public string UserName { get; set; }

        public string Password { get; set; }
    }
}
