/*
 * Pairs an account's metadata with a group name.
 */
namespace Infragistics
{
    public class GroupedAccountMetadata
    {
        public AccountMetadata Account { get; set; }
        public string GroupName { get; set; }
    }
}
