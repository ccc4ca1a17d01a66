/*
 * A radio-button row for the "None" choice that runs a callback only when it becomes checked.
 */
namespace Infragistics
{
	public class RPGoogleAnalyticsSegmentNoneCell : RPGridViewRadioButtonCell
	{
		private ExecutionBlock _selectedBlock;

		public RPGoogleAnalyticsSegmentNoneCell (string contextId, string identifier, ExecutionBlock selectedBlock): base(contextId, identifier)
		{
			_selectedBlock = selectedBlock;
		}
		
		/// <summary>
		/// The base handler is not called. The block runs only for CPCheckedState.Yes, so
		/// unchecking or a null block does nothing.
		/// </summary>
		public override void CellCheckedStateChanged(CPGridViewItemCheckBoxCell cell, CPCheckedState isSelected)
		{
			if ((_selectedBlock != null) && (isSelected == CPCheckedState.Yes))
			{
				_selectedBlock();
			}
		}
	}
}
