/*
 * Draws a tile for a data source type or data source entry in a grid. It shows an icon, a bold
 * title, a wrapped subtitle and an optional accent-colored action link. DataSet reads the assigned
 * cell data into the labels and the icon, and it sets the enabled state and the accessibility
 * name. The two layout overrides reserve height for the action link and place it below the other
 * text rows.
 */
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class RPDatasourceTypeCell : CPGridViewItemIconCell
	{
		private CPLabel _actionLink;
		
		/// <summary>
		/// Styling is applied before any data is bound. When cellData is null, nothing is bound and
		/// the labels stay empty until Data is assigned later.
		/// </summary>
		public RPDatasourceTypeCell(string contextId, string identifier, RPDatasourceTypeCellData cellData)
		: base(contextId, CPTheme.ItemGuideStyleExtraLarge, identifier)
		{
			SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
			SetCornerRadius(CurrentTheme.ItemCornerRadius);
			SubTextLabel.SetTextWrapping(true);
			TextLabel.SetFont(CurrentTheme.FontSizeBody, CurrentTheme.BoldFont);
			
			if (cellData != null) 
			{
				Data = cellData;
				// set the values
				DataSet();
			}
		}
		
		/// <summary>
		/// The link label is created and added as a subview only on the first call. Later calls
		/// just replace its text, so the cell never holds more than one link.
		/// </summary>
		public void CreateActionLink(string label)
		{
			if (_actionLink == null) 
			{
				_actionLink = new CPLabel(ContextId);
				_actionLink.SetTextColor(CurrentTheme.AccentColorTextOnly.Native);
				_actionLink.SetFont(CurrentTheme.FontSizeSecondary, CurrentTheme.RegularFont);
				AddSubview(_actionLink);
			}
			
			_actionLink.SetText(label);
		}
		
		protected override void DataSet()
		{
			base.DataSet();
			
			// Any RPDatasourceCellDataBase is accepted, not only RPDatasourceTypeCellData. The
			// type-specific branch below handles the extra group name.
			RPDatasourceCellDataBase data = (RPDatasourceCellDataBase)Data;
			SetIcon(data.Icon);
            // Rows that cannot be highlighted are disabled, with IgnoreDisabledOpacity set to
            // true. Highlightable rows are re-enabled and the flag is cleared, because a reused
            // cell may carry the previous row's state.
            if (!data.CanHighlight) {
                // if you can't highlight the row its because you can't select it, we am making the icon more faded
                // to match the row selection state
                this.Disable();
			    IgnoreDisabledOpacity = true;
            } else {
                this.Enable();
                IgnoreDisabledOpacity = false;
            }

            // The accessibility name is chosen in order: group plus title for type data, then
            // title alone, then subtitle alone. If title and subtitle are both null on non-type
            // data, no name is set.
            if (data is RPDatasourceTypeCellData) {
                RPDatasourceTypeCellData ptdata = (RPDatasourceTypeCellData)data;

                string group = ptdata.GroupName;
                UIUtility.SetAccessibilityName(this, "dataSource_", group, data.TitleText);
            } else if (data.TitleText != null) {
                UIUtility.SetAccessibilityName(this, "dataSource_", data.TitleText);
            } else if (data.SubTitleText != null) {
                UIUtility.SetAccessibilityName(this, "dataSource_", data.SubTitleText);
            }

            // set the labels
			TextLabel.SetText(data.TitleText);
			SubTextLabel.SetText(data.SubTitleText);
			// The tooltip carries both the title and the subtitle, so a subtitle cut off by layout
			// can still be read.
			SetTooltip(data.TitleText, data.SubTitleText);

			// This is needed because this cell is reused and the icon won't invalidate itself updated by itself
			IconView.Render();
		}
				
		/// <summary>
		/// Adds the action link's fitted height to the label height, so the base layout reserves
		/// room for it. Without a link, nothing is added.
		/// </summary>
		protected override double AddToAllLabelsHeight(double w)
		{
			if (_actionLink != null) 
			{
				_actionLink.CalculateSizeToFit();
				return _actionLink.GetCalculatedHeight();
			}
			
			return 0;
		}

		/// <summary>
		/// The base rows are laid out first. The link then gets its natural size at x, offset
		/// Padding3 below y.
		/// </summary>
		protected override void LayoutAdditoinalRowsOfText(double x, double y, double w, double h, CPItemLayoutGuide guide)
		{
		    base.LayoutAdditoinalRowsOfText(x, y, w, h, guide);
		    
			if (_actionLink != null) 
			{
				_actionLink.CalculateSizeToFit();
				double labelWidth = _actionLink.GetCalculatedWidth();
				double labelHeight = _actionLink.GetCalculatedHeight();
				
				MeasureView(_actionLink, x, y + CurrentTheme.Padding3, labelWidth, labelHeight);
			}
		}
	}
}
