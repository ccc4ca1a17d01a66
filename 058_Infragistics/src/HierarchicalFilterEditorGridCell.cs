/*
 * Grid cell for hierarchical filter editors that adds nothing to its base.
 */
namespace Infragistics
{
	public class HierarchicalFilterEditorGridCell : FilterEditorGridCell
	{
		public HierarchicalFilterEditorGridCell(string contextId, string sizingGuide, string id) : base(contextId, sizingGuide, id)
		{
		}
	}
}
