/*
 * Credential controller that passes null for three base constructor arguments and returns an empty
 * account-type list.
 */
namespace Infragistics
{
  public class RVEditCredentialViewController : RVCredentialViewController
  {
    public RVEditCredentialViewController( string contextId, AccountMetadata accountMetadata, CPList accounts, IAccountManager accountManager, ObjectBlock successBlock ) : base( contextId, null, accountMetadata, null, accounts, accountManager, successBlock )
    {
    }

    protected override CPList GetAccountTypes()
    {
      return new CPList();
    }
  }
}
