/*
 * Settings cell that creates a close-style icon button after the base setup, shows the bound
 * item's icon when one is set, and reports right-side content for layout.
 */
namespace Infragistics
{
	// This is a derived cell to draw a configuration editor button.
	public class RPEditorSettingsIconCell : RPEditorSettingsBaseCell
	{
		CPIconLabelButton _button;

		public RPEditorSettingsIconCell(string contextId, string identifier) : base(contextId, identifier)
		{}

		public override void Setup()
		{
			base.Setup();

			_button = new CPIconLabelButton(this.ContextId, this.CurrentTheme.ResolveItemGuide(DefaultItemSizingGuide).ButtonStyleName, CPIconButtonStyle.Close, true); 
		}

		protected override void DataSet()
		{
			base.DataSet();

			// The cast throws if Data is not an RPEditorSettingsInfo.
			RPEditorSettingsInfo data = (RPEditorSettingsInfo)this.Data;

			// A null icon leaves the view's current icon unchanged.
			if (data.DisplayIcon != null)
				this.IconView.SetIcon(data.DisplayIcon);
		}

		public override bool HasRightContent
		{
			get { return true; }
		}

		protected override void LayoutRightContentArea(int index, double x, CPItemLayoutGuide guide)
		{
			base.LayoutRightContentArea(index, x, guide);
		}
	}
}
