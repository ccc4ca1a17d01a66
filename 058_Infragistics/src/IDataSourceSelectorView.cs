/*
 * The header view shows one of two things. One is a provider type picker, built from descriptors
 * with label, icon and selection callbacks. The other is a plain item list whose labels, icons,
 * clicks and unload handling come from write-only callback properties.
 */
using System.Collections;

namespace Infragistics
{
    public interface IDataSourceSelectorView : IBaseHeaderView
    {
        void ShowDataSourceTypeSelector(System.Collections.Generic.List<DataSourceUIDescriptor> allTypes, StringForObjectBlock getLabelBlock, ObjectForObjectBlock getIconBlock, ObjectBlock selectedBlock);
        void SetItems(IEnumerable items);
        ExecutionBlock WhenUnload { set; }
        StringForObjectBlock LabelForItem { set; }
        ObjectForObjectBlock IconForItem { set; }
        ObjectBlock ItemClicked { set; }        
    }
}
