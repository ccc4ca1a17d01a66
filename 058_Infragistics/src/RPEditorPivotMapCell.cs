/*
 * Shows the map region selected for a map visualization as a clickable grid cell. Clicking it
 * opens a popup that lists regions. Data is the selected region string. A null value shows the
 * localized Choose prompt at disabled opacity. The popup receives the regionChanged callback and
 * the visualization type stored by SetWidgetType, so the type must be set before a click for the
 * popup to use it.
 */
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
	public class RPEditorPivotMapCell : CPGridViewItemCell
	{
	    private CPInteractionView _borderView;
	    private string _selectedRegion;
	    private ObjectBlock _regionChanged;
		private VisualizationType _widgetType;
		private string _popupId;
	
		public RPEditorPivotMapCell (
			string contextId,
			string id, ObjectBlock regionChanged
			) : base (contextId,
			CPTheme.ItemGuideStyleMedium,
			id
			)
		{
			this._regionChanged = regionChanged;
		    this.SetCornerRadius(CurrentTheme.ItemCornerRadius);
		    SetBackgroundColor(CurrentTheme.ItemBackgroundColor.Native);
		
			ClipToBounds = true;
			SetOverflowIcon(UIPathIcons.Icons().GetChevronDownIcon());
			SetOverflowVisiblity(true);
			// The chevron is shown as a dropdown hint, while overflow handling stays off; any
			// click on the cell runs ShowMapOptions.
			base.SetOverFlowEnabled(false);
			
			_borderView = new CPInteractionView(ContextId);
			_borderView.Disable();
			_borderView.SetBorderWidth(CurrentTheme.BorderWidth1);
			_borderView.SetCornerRadius(CurrentTheme.ItemCornerRadius);
			_borderView.SetBorderColor(CurrentTheme.DividerColor.Native);
			AddSubview(_borderView);
			
		    AddClickHandler(delegate(double x, double y) {
		        ShowMapOptions();
		    });
		}
		
		protected override void DataSet()
		{
			base.DataSet();
			if (this.Data != null)
			{
				_selectedRegion = (string)Data;
			    // The stored region key is shown through MapFileDataStore's localized text, not as
			    // the raw string.
			    TextLabel.SetText(MapFileDataStore.GetLocalizedText(_selectedRegion));
			    RestOpacity = CurrentTheme.RestOpacity;
			}
			else
			{
		    	_selectedRegion = null;
		    	TextLabel.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Choose));
		    	RestOpacity = CurrentTheme.DisabledOpacity;
			}
		}
	    
		private void ShowMapOptions()
		{
		    var content = new RPEditorMapOptionView(ContextId, _selectedRegion, _regionChanged, CPTheme.ItemGuideStyleMedium, _widgetType);
		    // Opens a density-scaled 300 by 700 popup anchored to this cell, with its arrow on the
		    // left.
		    _popupId = CPPopupManager.ShowContentPopup(this, this, content, NativeUIUtility.Utility().Densify(300),NativeUIUtility.Utility().Densify(700), CPPopupManager.CPPopupManagerPositionArrowLeft, null, null);
		}
		
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			
			// Keeps the border overlay covering the whole cell whenever its size changes.
			MeasureView(_borderView,0,0,w,h);
		}
	    
	    public void SetWidgetType(VisualizationType visualizationType)
	    {
	    	_widgetType = visualizationType;
	    }
	}
}
