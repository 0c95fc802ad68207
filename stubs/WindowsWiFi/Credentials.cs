// Stand-in for Windows.Security.Credentials (UWP, not on Mono or any package registry): a password to join a network with.
namespace Windows.Security.Credentials
{
    public class PasswordCredential
    {
        public string Password { get; set; }
    }
}
