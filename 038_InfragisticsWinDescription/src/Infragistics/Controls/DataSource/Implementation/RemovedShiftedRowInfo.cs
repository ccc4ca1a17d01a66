namespace Infragistics.Controls.DataSource.Implementation
{
	/// <summary>
	/// Object to track a row in the source collection that was removed but is going to be shifted back into the section
	/// </summary>
	internal class RemovedShiftedRowInfo
	{
		#region Properties

			#region Public Properties

				/// <summary>
				/// Gets or sets the position of the item in the source collection before its removal
				/// </summary>
				public int Index { get; set; }

				/// <summary>
				/// Gets or set the removed row from the source collection
				/// </summary>
				public object Item { get; set; }
				#endregion //Public Properties
	
		#endregion //Properties	
	}
}
