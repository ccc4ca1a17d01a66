/*
 * Adds the chart-specific rows to an editor settings list, after whatever rows the base provider
 * returns. Each row is built from a localization key, a localized group label, a display type and
 * two callbacks. The setup callback copies the current value from the chart settings into the row.
 * The other callback, run on change or tap, writes the user's choice back and calls
 * NotifySettingsUpdated(true). Axis visibility is stored as two booleans but is shown and picked
 * as one of four localized strings.
 */
using System;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class RPEditorChartSettingsProvider : RPEditorBaseSettingsProvider
	{
		public RPEditorChartSettingsProvider( CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings )
			: base( parentView, vizSpec, settings )
		{
		}

		public override CPList ResolveSettingsList()
		{
			CPList cpList = base.ResolveSettingsList();

			DashboardChartType chartType = this.Settings.ChartType;

			string localizedKeyShowAxis = EMLocalizationKeys.ShowAxis;

			string keyStyle =  NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Style );
			// Financial charts get neither the legend row nor the start-color row.
			if ( !VisualizationHelper.IsFinancialChart( chartType ) )
			{
				cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.ShowLegend, keyStyle, RPEditorSettingsDisplayValueType.Bool, i => legendValueChanged( (RPEditorSettingsInfo)i ), i => setupShowLegend( (RPEditorSettingsInfo)i ) ) );
				cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.StartColor, keyStyle, RPEditorSettingsDisplayValueType.Color, i => startColorChanged( (RPEditorSettingsInfo)i ), i => setupStartColor( (RPEditorSettingsInfo)i ) ) );
			}

			if ( RVUtility.Utility( this.ContextId ).DataChartsEnabled() )
			{

				// The axis row is added only when data charts are enabled and the chart is not one
				// of the four polar types.
				if ( chartType != DashboardChartType.PolarArea && chartType != DashboardChartType.PolarLine && chartType != DashboardChartType.PolarStep && chartType != DashboardChartType.PolarScatter )
                    cpList.Add( RPEditorSettingsInfo.CreateProperty( localizedKeyShowAxis, keyStyle, RPEditorSettingsDisplayValueType.String, c => showAxisVisibilityList( (RPEditorSettingsBaseCell)c ), i => setupAxisVisibility( (RPEditorSettingsInfo)i ) ) );
            }

			return cpList;
		}

		/// <summary>
		/// Does nothing, so a change made by the visualization is not copied back into any row by
		/// this class.
		/// </summary>
		public override void SettingsUpdatedByVisualization( VisualizationSettings settings )
		{
		}

		/// <summary>
		/// The cast throws InvalidCastException if the settings given to the constructor are not
		/// ChartVisualizationSettings.
		/// </summary>
		public ChartVisualizationSettings Settings
		{
			get
			{
				return (ChartVisualizationSettings)this._settings;
			}
		}

		private void setupShowLegend( RPEditorSettingsInfo info )
		{
			info.DisplayBool = this.Settings.ShowLegends;
		}

		private void legendValueChanged( RPEditorSettingsInfo info )
		{
			this.Settings.ShowLegends = info.DisplayBool;
			this.NotifySettingsUpdated( true );
		}

		private void setupStartColor( RPEditorSettingsInfo info )
		{
			DashboardTheme theme = DashboardThemeManager.Manager( this.ContextId ).GetTheme( WidgetProxy.ThemeId );
			ChartVisualizationSettings settings = this.Settings;

			// A null BrushOffsetIndex counts as 0. An index past the theme palette wraps by
			// modulo: with 5 chart colors, a stored 7 shows as 2.
			int currentIdx = NativeDataLayerUtility.IsNullInt( settings.BrushOffsetIndex ) ? 0 : NativeDataLayerUtility.UnwrapInt( settings.BrushOffsetIndex );
			if ( currentIdx >= theme.ChartColors.Length )
				currentIdx %= theme.ChartColors.Length;

			if ( currentIdx == -1 )
				currentIdx = 0;

			info.ColorIndex = currentIdx;
			info.Colors = theme.ChartColors;
		}

		private void startColorChanged( RPEditorSettingsInfo info )
		{
			// Stores the picked index as is; setupStartColor wraps it against the palette when the
			// row is next set up.
			this.Settings.BrushOffsetIndex = info.ColorIndex;
			this.NotifySettingsUpdated( true );
		}

        private void setupAxisVisibility( RPEditorSettingsInfo info )
        {
            bool isXVisible = this.Settings.ShowAxisX;
            bool isYVisible = this.Settings.ShowAxisY;

            // Both is the default and covers the case where X and Y are both true, so only the
            // other three combinations need tests.
            string key = EMLocalizationKeys.ShowAxisBoth;
            if ( isXVisible == false && isYVisible == false )
                key = EMLocalizationKeys.ShowAxisNone;
            else if ( isXVisible && isYVisible == false )
                key = EMLocalizationKeys.ShowAxisXOnly;
            else if ( isXVisible == false && isYVisible )
                key = EMLocalizationKeys.ShowAxisYOnly;

            info.DisplayString = NativeEMLocalizeUtil.Localize( key );
        }

		/// <summary>
		/// Lists the four choices in a fixed order and marks as selected the one that matches the
		/// current pair of flags.
		/// </summary>
		private void showAxisVisibilityList( RPEditorSettingsBaseCell cell )
        {
            bool isXVisible = this.Settings.ShowAxisX;
            bool isYVisible = this.Settings.ShowAxisY;

            CPList list = new CPList();
            list.Add( createItemForAxisVisibility( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisBoth ), isXVisible && isYVisible, cell.CurrentHeight ) );
            list.Add( createItemForAxisVisibility( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisXOnly ), isXVisible && isYVisible == false, cell.CurrentHeight ) );
            list.Add( createItemForAxisVisibility( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisYOnly ), isXVisible == false && isYVisible, cell.CurrentHeight ) );
			list.Add( createItemForAxisVisibility( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisNone ), isXVisible == false && isYVisible == false, cell.CurrentHeight ) );
            cell.ShowCellPopup( list );
        }

        private CPPopupListItem createItemForAxisVisibility( string type, bool isSelected, double height )
        {
            // The localized label is both the text shown and the value passed back.
            // axisVisibilityChanged matches that value against freshly localized strings, so both
            // sides must use the same localization.
            return new CPPopupListItem( this.ContextId, null, 0, type, isSelected, type, height, o => { axisVisibilityChanged( o ); return true; } );
        }

        private void axisVisibilityChanged( object o )
        {
            string type = (string)o;
			bool isBoth = type.Equals( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisBoth ) );
            bool isX = type.Equals( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisXOnly ) );
            bool isY = type.Equals( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisYOnly ) );
			bool isNone = type.Equals( NativeEMLocalizeUtil.Localize( EMLocalizationKeys.ShowAxisNone ) );

			if ( isBoth )
			{
				this.Settings.ShowAxisX = true;
				this.Settings.ShowAxisY = true;
			}
			else if ( isX )
			{
				this.Settings.ShowAxisX = true;
				this.Settings.ShowAxisY = false;
			}
			else if ( isY )
			{
				this.Settings.ShowAxisX = false;
				this.Settings.ShowAxisY = true;
			}
			else if( isNone )
			{
				this.Settings.ShowAxisX = false;
				this.Settings.ShowAxisY = false;
			}

			// Runs even when the value matched none of the four labels, in which case both flags
			// stay unchanged.
			NotifySettingsUpdated( true );

		}

    }
}
