/*
 * Runs OAuth for a provider key and asynchronously returns a string.
 */
namespace Infragistics
{
    public interface IOAuthenticatorHandler
    {
        System.Threading.Tasks.Task<string> OAuthenticate(string providerKey);
    }
}
