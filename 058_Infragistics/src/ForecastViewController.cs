/*
 * Builds the shared screen for setting up a forecast on a widget: a wrapped description at the
 * top, a periods-to-forecast picker cell, and a centered confirm button pinned to the bottom.
 * Subclasses supply the description key, the cells to stack, the first number the periods picker
 * offers, and the Forecast step that runs when the button is pressed. Tapping the periods cell
 * opens a popup of numbers up to 12. Choosing one stores it in _periodsToForecast and redraws the
 * cell, and Forecast later reads that value. The constructor only stores the widget and the
 * callback that receives the updated widget.
 */
using TorraRix;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.EMSecurity;

using System.Windows.Controls;

namespace Infragistics
{
	public abstract class ForecastViewController : RPViewControllerBase
	{
		private CPLabel _descriptionLabel;
		private CPButtonAreaView _buttonArea;
		protected RPEditorSettingsStringCell _periodsCell;
		private RPEditorSettingsInfo _periodsCellInfo;
		/// <summary>
		/// Current periods value. Subclass constructors seed it, the picker overwrites it, and
		/// LoadSubviews uses it as the cell's initial text.
		/// </summary>
		protected int _periodsToForecast;
		protected Widget _widget;
		/// <summary>
		/// Callback that receives the widget returned after a subclass's Forecast applies its
		/// transformation.
		/// </summary>
		protected ObjectBlock _widgetUpdatedBlock;

		protected abstract CPList GetCells();
		protected abstract string GetDescriptionLabelKey();
		protected abstract int GetInitalPeriodsToForecast();
		protected abstract void Forecast();

		public ForecastViewController(string contextId, Widget widget, ObjectBlock widgetUpdatedBlock) :base(contextId)
		{
			_widget = widget;
			_widgetUpdatedBlock = widgetUpdatedBlock;
		}

		public override void LoadSubviews()
		{
			base.LoadSubviews();

			_descriptionLabel = new CPLabel(this.ContextId);
			_descriptionLabel.SetText(NativeEMLocalizeUtil.Localize(this.GetDescriptionLabelKey()));
			_descriptionLabel.SetTextWrapping(true);
			_descriptionLabel.SetFont(this.CurrentTheme.FontSizeBody, this.CurrentTheme.RegularFont);
			base.View.AddSubview(_descriptionLabel);

			_periodsCell = new RPEditorSettingsStringCell(ContextId, "periodsToForecast");
			// The display string is read from _periodsToForecast at this point, so a subclass must
			// set that value before LoadSubviews runs.
			_periodsCellInfo = new RPEditorSettingsInfo { 
																		DisplayNameLocalizationKey = EMLocalizationKeys.ForecastPeriodsToForecast, 
																		DisplayString = _periodsToForecast.ToString(), 
			};

			this._periodsCellInfo.ItemClickedAction = o =>
																{
																	this.ShowPeriodsToForecastPicker();
																};

			_periodsCell.SetBorderColor(CurrentTheme.DividerColor.Native);
			_periodsCell.SetBorderWidth(CurrentTheme.BorderWidth1);
			_periodsCell.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_periodsCell.Data = _periodsCellInfo;
			_periodsCell.Button.SetFont(this.CurrentTheme.BoldFont);
			_periodsCell.DisableBackgroundHighlights = true;;
			base.View.AddSubview(_periodsCell);


			_buttonArea = new CPButtonAreaView(ContextId);
			base.View.AddSubview(_buttonArea);

		    // The confirm handler ignores the tap coordinates and leaves all the work to the
		    // subclass's Forecast.
		    _buttonArea.AddCenterButton(null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Forecast), 
					(double x, double y) =>
					{
						this.Forecast();
					}, CPIconButtonStyle.Confirm);
		}

		public override void ViewDidLoad()
		{
			base.ViewDidLoad();

			base.View.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
			this.TitleIcon = EMIcons.Icons().GetMagicBallIcon();

			// Close button on the right of the nav bar, which dismisses the controller through
			// Close.
			this.AddRightBarButtonItem(this.CurrentTheme.CreateNavBarButton(null, EMIcons.Icons().GetCloseIcon(),
				(double x, double y) =>
				{
					Close();
				}));
		}

		private void ShowPeriodsToForecastPicker() 
		{
			CPList cells = new CPList();

			// Offers every integer from the subclass's starting value through 12 inclusive, e.g. 0
			// to 12 (13 items) when the start is 0. The item equal to the current value is marked
			// selected.
			for (int i = this.GetInitalPeriodsToForecast(); i <= 12; i++)
			{
				cells.Add(new RPForecastNumberListItem(this.ContextId, i, _periodsToForecast == i, new CancellableObjectBlock((object o) =>
				{
					// The callback argument is read as an int, with 0 passed as the fallback. The
					// cell text is then updated, resized and laid out again before its drop-down
					// is shown.
					_periodsToForecast = NativeDataLayerUtility.ToInt(o, 0);
					_periodsCell.SetButtonText(_periodsToForecast.ToString());
					_periodsCell.TriggerSizeChanged();
					_periodsCell.LayoutCell();
					_periodsCell.ShowDropDown();
					return true;
				})));
			}

			_periodsCell.ShowCellPopup(cells);
		}

		public override void LayoutSubviews(double w, double h)
		{
			base.LayoutSubviews(w, h);

			// Small areas get Padding20 at each side instead of Padding40, and every cell spans
			// the width left between those side paddings.
			bool compressedMode = this.CurrentTheme.IsSmallArea(w);
			double vPadding = 0;
			double hPadding = compressedMode ? this.CurrentTheme.Padding20 : this.CurrentTheme.Padding40;
			double descriptionOffset = this.CurrentTheme.Padding10;
			double cellHeight = this.CurrentTheme.ResolveItemGuide(CPTheme.ButtonGuideStyleLarge).Height;
			double cellWidth = (double)(w - (2 * hPadding));

		    double buttonAreaHeight = this._buttonArea.GetCalculatedHeight(w);
			// The button area is pinned to the bottom edge at full width and its calculated
			// height.
			base.View.MeasureView(_buttonArea, 0, (double)(h - buttonAreaHeight), (double)w, buttonAreaHeight, 1);

			_descriptionLabel.CalculateSizeToFit(cellWidth);

			var descriptionHeight = _descriptionLabel.GetCalculatedHeight();
			base.View.MeasureView(_descriptionLabel, hPadding, descriptionOffset, cellWidth, descriptionHeight, this.CurrentTheme.RestOpacity);

			// Cells start below the label, with Padding10 above and below it. E.g. with a 40-high
			// label and a Padding10 of 10, the first cell sits at y = 60 and each next one is
			// cellHeight + 10 lower.
			vPadding += descriptionHeight + (descriptionOffset * 2);

			CPList cells = this.GetCells();
			for (int i = 0; i < cells.Count; i ++)
			{
				// Each entry from GetCells is cast to CPGridViewCellBase, so subclasses must
				// return only such cells.
				var cell = (CPGridViewCellBase)cells[i];
				base.View.MeasureView(cell, hPadding, (double)vPadding, cellWidth, cellHeight);
				vPadding += cellHeight + descriptionOffset;
			}
		}

		protected override bool CustomNavBarExeperience
		{
			get
			{
				return true;
			}
		}

		protected override bool HideCustomBackButton
		{
			get
			{
				return true;
			}
		}

		protected override bool HasTitleIcon
		{
			get
			{
				return true;
			}
		}

		protected override EscapeKeyCloseMode EscapeKeyMode
		{
			get
			{
				return EscapeKeyCloseMode.CloseOnEscape;
			}
		}
	}
}
