namespace Infragistics
{
	/// <summary>
	/// <b>RPEditorSettingsStringCell</b> is a cell container class based on <code>RPEditorSettingsDropDownCell</code>
	/// for representing the button-styled dropdown cell in UI Editor (usable within the 'Settings' section when editing a Reveal Report).
	/// </summary>
	public class RPEditorSettingsStringCell : RPEditorSettingsDropDownCell
	{
		/// <summary>
		/// Creates an instance of this class.
		/// </summary>
		/// <param name="contextId">A context identifier.</param>
		/// <param name="identifier">An (identifier) ID string.</param>
		public RPEditorSettingsStringCell(string contextId, string identifier) : base(contextId, identifier)
		{

		}

		/// <summary>
		/// Sets the DataContext for the current container instance.
		/// </summary>
		protected override void DataSet()
		{
			base.DataSet();

			// The cast assumes Data is always an RPEditorSettingsInfo; any other type throws
			// InvalidCastException here, after base.DataSet() has run.
			var dataContext = (RPEditorSettingsInfo)Data;
			// Label precedence: localized DisplayString wins over DisplayStringValue, which wins
			// over an icon-only button.
			if (dataContext.DisplayString != null)
			{
				SetButtonText(NativeEMLocalizeUtil.Localize(dataContext.DisplayString));
				SetButtonIcon(dataContext.SelectionIconColor, dataContext.SelectionIcon);
				ShowDropDown();
			}
			else if (dataContext.DisplayStringValue != null)
			{
				SetButtonText(dataContext.DisplayStringValue);
				SetButtonIcon(dataContext.SelectionIconColor, dataContext.SelectionIcon);
				ShowDropDown();
			}
			else if ((object)dataContext.SelectionIcon != null)
			{
				SetButtonText(null);
				SetButtonIcon(dataContext.SelectionIconColor, dataContext.SelectionIcon);
				ShowDropDown();
			}
			else
			{
				SetButtonText(null);
				// Colour 0 with the chevron is the fallback look for a cell that has nothing to
				// show.
				SetButtonIcon(0, UIPathIcons.Icons().GetChevronDownIcon());
				HideDropDown();
			}


		}

	}
}
