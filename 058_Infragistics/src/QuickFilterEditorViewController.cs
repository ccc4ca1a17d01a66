/*
 * Flat quick filter editor that passes no widget delegate to its base.
 */
namespace Infragistics
{
	public class QuickFilterEditorViewController : FilterEditorViewController
	{
		public QuickFilterEditorViewController(string contextId, FilterInfoSnapshot info, DoubleObjectBlock loadDataBlock, DoubleObjectBlock applyBlock) : base(contextId, info, null, loadDataBlock, applyBlock)
		{	
		}
	}
}
