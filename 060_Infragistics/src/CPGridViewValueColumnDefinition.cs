/*
 * Column definition whose cell value is the object's string form from NativeStringUtility, or null
 * for a null object; GetCell just defers to the base.
 */
namespace Infragistics
{
    public class CPGridViewValueColumnDefinition : CPGridViewColumnDefinition
    {
        public CPGridViewValueColumnDefinition(string contextId) : base(contextId, null, null)
        {

        }

        public override CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            return base.GetCell(gridView, path, dsh);
        }

        public override string ResolveValueForObject(object obj, CPGridViewDatasourceHelper dsh)
        {
            if (obj != null)
                return NativeStringUtility.ToString(obj);
            return null;
        }
    }
}
