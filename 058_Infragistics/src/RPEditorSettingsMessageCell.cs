/*
 * A settings cell that shows a message as a wrapping main label above an accent-colored sub-label,
 * and sums its height from both labels measured at one shared width.
 */
namespace Infragistics
{
	public class RPEditorSettingsMessageCell : RPEditorSettingsBaseCell
	{
		public RPEditorSettingsMessageCell( string contextId,  string identifier ) /* base 2arg call*/
			: base(contextId, identifier)
		{
		}
		
		protected override void DataSet()
		{
			base.DataSet();
			
			
			// The cast throws if Data is not an RPEditorSettingsInfo.
			var genericData =  (RPEditorSettingsInfo)this.Data;
			
			this.TextLabel.SetText(genericData.DisplayString);
			this.SubTextLabel.SetText(genericData.DisplaySubString);
			this.SubTextLabel.SetTextColor(this.CurrentTheme.AccentColorTextOnly.Native);
			this.DisableBackgroundHighlights = true;			
			this.OverrideSubTextLabelRestOpacity = 1.0;
			this.TextLabel.SetTextWrapping(true);
			
			this.SubTextLabel.SetFont((float)this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
		}		
		
		public override double CalculateCellHeight(double w)
		{
			// The width LayoutContent returns is used to measure both labels.
			double labelMaxWidth =  LayoutContent(w, NativeUIUtility.Utility().Densify(1000), false);			
			double height = TextLabel.CalculateSize(labelMaxWidth) + CurrentTheme.Padding10;
			
			// An empty sub-label adds no height, including its padding.
			if (!CPStringUtility.IsNullOrEmpty(SubTextLabel.GetText()))
			{
				height += SubTextLabel.CalculateSize(labelMaxWidth) + CurrentTheme.Padding10;
			}
			
			return height;
		}
	}
}
