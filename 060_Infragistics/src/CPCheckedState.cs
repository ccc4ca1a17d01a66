/*
 * A three-valued check state: checked, not checked, or not yet set.
 */
namespace Infragistics
{
    public enum CPCheckedState
    {
        Checked,
        NotChecked,
        NotSet
    }
}
