/*
 * A header view reports edits to the user name and password through two write-only string
 * callbacks.
 */
namespace Infragistics
{
    public interface IUserPasswordCredentialsView : IBaseHeaderView
    {
        StringBlock UserNameChanged { set; }
        StringBlock PasswordChanged { set;  }
    }
}
