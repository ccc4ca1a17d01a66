/*
 * Builds the editor settings rows for a choropleth map, after the base rows: legend, color, a
 * color-mode row, label rows and a data-language row. Each row pairs a setup callback, which reads
 * the current settings, with a tap or change callback, which writes a choice back and calls
 * NotifySettingsUpdated(true). The color-mode row depends on whether the data spec has a MapColor.
 * Without one it offers colorization styles; with one it offers highest or lowest value. Most enum
 * choices are stored in the settings as strings from VisualizationHelper or
 * DashboardEnumSerialization, and each popup item carries that string as its value. The language
 * list is filled asynchronously once MapFileDataStore is ready.
 */
using System;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class RPEditorChoroplethMapSettingsProvider : RPEditorBaseSettingsProvider
	{
		/// <summary>
		/// Set anew on each showColorPicker call, so colorPickerValueChanged can read the index
		/// chosen in the open picker.
		/// </summary>
		private CPColorListView _colorPicker;
		/// <summary>
		/// Holds the "color as" row when the last ResolveSettingsList call built one; that call
		/// leaves _choroplethMapColorType unassigned.
		/// </summary>
		private RPEditorSettingsInfo _colorAs;
		/// <summary>
		/// Holds the "color based on" row when the last ResolveSettingsList call built one instead
		/// of _colorAs.
		/// </summary>
		private RPEditorSettingsInfo _choroplethMapColorType;
		public RPEditorChoroplethMapSettingsProvider( CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings )
			: base( parentView, vizSpec, settings )
		{
		}

		public override CPList ResolveSettingsList()
		{
			CPList cpList = base.ResolveSettingsList();

			string style = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Style );
			cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.ShowLegend, style, RPEditorSettingsDisplayValueType.Bool, i => legendValueChanged( (RPEditorSettingsInfo)i ), i => setupShowLegend( (RPEditorSettingsInfo)i ) ) );

			// Color
			RPEditorSettingsInfo colorProperty = RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.Color, style, RPEditorSettingsDisplayValueType.String, showColorPicker, i => setupColor( (RPEditorSettingsInfo)i ) );
			cpList.Add( colorProperty );

			// With no MapColor the map is colored by a colorization style; with one, the row
			// instead chooses between highest and lowest value.
			if ( ( (ChoroplethMapVisualizationDataSpec)_vizSpec ).MapColor == null )
			{
				// Color As Settings
				_colorAs = RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.ColorAs, style, RPEditorSettingsDisplayValueType.String, c => showColorizationList( (RPEditorSettingsBaseCell)c ), i => setupColorization( (RPEditorSettingsInfo)i ) );
				cpList.Add( _colorAs );
			}
			else
			{
				// Color Based On Settings
				_choroplethMapColorType = RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.ColorBasedOn, style, RPEditorSettingsDisplayValueType.String, c => showChoroplethMapColorTypeList( (RPEditorSettingsBaseCell)c ), i => setupChoroplethMapColorType( (RPEditorSettingsInfo)i ) );
				cpList.Add( _choroplethMapColorType );
			}

			// When the store instance is null, or it has no info for the region, dataInfo is null
			// and the label rows are still offered.
			MapDataSourceInfo dataInfo = MapFileDataStore.Instance != null ? MapFileDataStore.Instance.GetInfo( this.Settings.Region ) : null;

			string labels = NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Labels );
			if ( dataInfo == null || dataInfo.CanShowLabels )
			{
				cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.ShowLabels, labels, RPEditorSettingsDisplayValueType.String, c => showLabelVisibilityList( (RPEditorSettingsBaseCell)c ), i => setupLabelVisibility( (RPEditorSettingsInfo)i ) ) );
				cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.LabelsAre, labels, RPEditorSettingsDisplayValueType.String, c => showLabelStyleList( (RPEditorSettingsBaseCell)c ), i => setupLabelStyle( (RPEditorSettingsInfo)i ) ) );
			}
			else
			{
				// Stands in for both label rows: a disabled label row with no callbacks, so
				// tapping it changes nothing.
				RPEditorSettingsInfo info = RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.LabelsNotSupported, labels, RPEditorSettingsDisplayValueType.Label, null, null );
				info.IsDisabled = true;
				cpList.Add( info );
			}

			// Unlike the other rows, this one's group label is the localized Language key.
			cpList.Add( RPEditorSettingsInfo.CreateProperty( EMLocalizationKeys.LanguageOfDataSettingText, NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Language ), RPEditorSettingsDisplayValueType.String, c => showDataLanguageList( (RPEditorSettingsBaseCell)c ), i => setupDataLanguage( (RPEditorSettingsInfo)i ) ) );

			return cpList;
		}

		public ChoroplethMapVisualizationSettings Settings
		{
			get
			{
				return (ChoroplethMapVisualizationSettings)this._settings;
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

		#region Mapping

		/// <summary>
		/// Receives the tapped cell as object and casts it to a string cell. It opens a five-column
		/// picker of theme colors, anchored below the cell's button, with the resolved index
		/// wrapped into the palette. For example, resolved index 12 with 10 colors preselects 2.
		/// </summary>
		private void showColorPicker( object o )
		{
			DashboardTheme theme = DashboardThemeManager.Manager( this.ContextId ).GetTheme( WidgetProxy.ThemeId );
			RPEditorSettingsStringCell cell = (RPEditorSettingsStringCell)o;

			_colorPicker = new CPColorListView( this.ContextId, theme.ChartColors, colorPickerValueChanged );
			_colorPicker.IsFocusable = true;
			_colorPicker.SetColorAtIndex( this.Settings.GetResolvedColorIndex() % theme.ChartColors.Length );
			_colorPicker.NumberOfColumns = 5;
			_colorPicker.SidePadding = CurrentTheme.Padding20;

			// The width is taken for five columns first, because the height is derived from that
			// width.
			double width = _colorPicker.CalculateWidth( 5 );
			double height = _colorPicker.CalculateHeight( width );
			CPPopupManager.ShowContentPopup( cell.Button, cell.Button, _colorPicker, width, height, CPPopupPosition.Bottom, null, null );
		}

		private void setupColor( RPEditorSettingsInfo info )
		{
			DashboardTheme theme = DashboardThemeManager.Manager( this.ContextId ).GetTheme( WidgetProxy.ThemeId );
			var settings = this.Settings;

			// The same modulo wrap as the picker, so the row's swatch and the picker's
			// preselection always agree.
			int currentIndex = settings.GetResolvedColorIndex() % theme.ChartColors.Length;

			info.ColorIndex = currentIndex;
			info.Colors = theme.ChartColors;
			info.SelectionIcon = UIPathIcons.Icons().GetFilledCircleIcon();
			info.SelectionIconColor = info.Colors[currentIndex];
			info.SelectionIconOutlineOnly = false;
		}

		private void colorChanged( RPEditorSettingsInfo info )
		{
			this.Settings.ColorIndex = info.ColorIndex;
			this.NotifySettingsUpdated( true );
		}

		private void colorPickerValueChanged()
		{
			// Reads the index before closing the topmost popup (the picker), then notifies.
			this.Settings.ColorIndex = this._colorPicker.GetColorIndex();
			CPPopupManager.Manager( ContextId ).CloseTopMostPopup( true );
			this.NotifySettingsUpdated( true );
		}

		#endregion  //Mapping

		#region ColorAs Settings

		private void setupColorization( RPEditorSettingsInfo info )
		{
			// The stored style string is parsed to the enum and then turned into a localized
			// label.
			MapColorizationType colorizationType = VisualizationHelper.GetColorizationType( this.Settings.ColorizationStyle );
			info.DisplayString = getLocalizedColorizationType( colorizationType );
		}

		private void showColorizationList( RPEditorSettingsBaseCell cell )
		{
			CPList list = new CPList();
			MapColorizationType colorizationType = VisualizationHelper.GetColorizationType( this.Settings.ColorizationStyle );

			list.Add( createItemForColorizationType( MapColorizationType.RangeOfValues, colorizationType == MapColorizationType.RangeOfValues, cell.CurrentHeight ) );
			list.Add( createItemForColorizationType( MapColorizationType.Single, colorizationType == MapColorizationType.Single, cell.CurrentHeight ) );

			// Interpolation is offered only while a debugger is attached; its label is a fixed
			// English string rather than a localized one.
			if ( NativeCoreUtility.IsDebuggerAttached() )
			{
				list.Add( createItemForColorizationType( MapColorizationType.Interpolation, colorizationType == MapColorizationType.Interpolation, cell.CurrentHeight ) );
			}

			cell.ShowCellPopup( list );
		}

		private CPPopupListItem createItemForColorizationType( MapColorizationType type, bool isSelected, double height )
		{
			string typeString = VisualizationHelper.GetColorizationTypeString( type );

			// The item shows the localized label but carries the style string, which
			// colorizationTypeSelected stores unchanged.
			return new CPPopupListItem( this.ContextId, null, 0, getLocalizedColorizationType( type ), isSelected, typeString, height, o => { colorizationTypeSelected( o ); return true; } );
		}

		private void colorizationTypeSelected( object o )
		{
			this.Settings.ColorizationStyle = (string)o;
			this.NotifySettingsUpdated( true );
		}

		private string getLocalizedColorizationType( MapColorizationType colorizationType )
		{
			switch ( colorizationType )
			{
				case MapColorizationType.RangeOfValues:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.RangeOfValues );
				case MapColorizationType.Single:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.SingleColor );
				case MapColorizationType.Interpolation:
					return "Interpolation of Values";
				default:
					// Any unhandled type shows as an empty label.
					return "";
			}
		}

		private void setupLabelVisibility( RPEditorSettingsInfo info )
		{
			// Follows the same pattern as the colorization row: the stored string is parsed to an
			// enum, then localized.
			ChoroplethLabelVisibility choroplethLabelVisibility = VisualizationHelper.GetChoroplethLabelVisibility( this.Settings.LabelVisibility );
			info.DisplayString = getLocalizedLabelVisibility( choroplethLabelVisibility );
		}

		private void showLabelVisibilityList( RPEditorSettingsBaseCell cell )
		{
			CPList list = new CPList();
			ChoroplethLabelVisibility labelVisibility = VisualizationHelper.GetChoroplethLabelVisibility( this.Settings.LabelVisibility );

			list.Add( createItemForLabelVisibility( ChoroplethLabelVisibility.None, labelVisibility == ChoroplethLabelVisibility.None, cell.CurrentHeight ) );
			list.Add( createItemForLabelVisibility( ChoroplethLabelVisibility.HasValues, labelVisibility == ChoroplethLabelVisibility.HasValues, cell.CurrentHeight ) );
			list.Add( createItemForLabelVisibility( ChoroplethLabelVisibility.All, labelVisibility == ChoroplethLabelVisibility.All, cell.CurrentHeight ) );

			cell.ShowCellPopup( list );
		}

		private CPPopupListItem createItemForLabelVisibility( ChoroplethLabelVisibility type, bool isSelected, double height )
		{
			string typeString = VisualizationHelper.GetChoroplethLabelVisibilityString( type );

			return new CPPopupListItem( this.ContextId, null, 0, getLocalizedLabelVisibility( type ), isSelected, typeString, height, o => { labelVisibilitySelected( o ); return true; } );
		}

		private void labelVisibilitySelected( object o )
		{
			this.Settings.LabelVisibility = (string)o;
			this.NotifySettingsUpdated( true );
		}

		private string getLocalizedLabelVisibility( ChoroplethLabelVisibility labelVisibility )
		{
			switch ( labelVisibility )
			{
				case ChoroplethLabelVisibility.None:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.None );
				case ChoroplethLabelVisibility.HasValues:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.OnlyWhenHasValues );
				case ChoroplethLabelVisibility.All:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.All );
				default:
					return "";
			}
		}

		private void setupLabelStyle( RPEditorSettingsInfo info )
		{
			ChoroplethLabelStyle choroplethLabelStyle = VisualizationHelper.GetChoroplethLabelStyle( this.Settings.LabelStyle );
			info.DisplayString = getLocalizedLabelStyle( choroplethLabelStyle );
		}

		private void showLabelStyleList( RPEditorSettingsBaseCell cell )
		{
			CPList list = new CPList();
			ChoroplethLabelStyle labelStyle = VisualizationHelper.GetChoroplethLabelStyle( this.Settings.LabelStyle );

			list.Add( createItemForLabelStyle( ChoroplethLabelStyle.Abbreviation, labelStyle == ChoroplethLabelStyle.Abbreviation, cell.CurrentHeight ) );

			// FullName is listed only while a debugger is attached. MapColors also needs the data
			// spec to carry a MapColor.
			bool isDebug = NativeCoreUtility.IsDebuggerAttached();

			if ( isDebug )
			{
				list.Add( createItemForLabelStyle( ChoroplethLabelStyle.FullName, labelStyle == ChoroplethLabelStyle.FullName, cell.CurrentHeight ) );
			}

			list.Add( createItemForLabelStyle( ChoroplethLabelStyle.Values, labelStyle == ChoroplethLabelStyle.Values, cell.CurrentHeight ) );

			if ( isDebug && ( (ChoroplethMapVisualizationDataSpec)_vizSpec ).MapColor != null )
			{
				list.Add( createItemForLabelStyle( ChoroplethLabelStyle.MapColors, labelStyle == ChoroplethLabelStyle.MapColors, cell.CurrentHeight ) );
			}

			cell.ShowCellPopup( list );
		}

		private CPPopupListItem createItemForLabelStyle( ChoroplethLabelStyle type, bool isSelected, double height )
		{
			string typeString = VisualizationHelper.GetChoroplethLabelStyleString( type );

			return new CPPopupListItem( this.ContextId, null, 0, getLocalizedLabelStyle( type ), isSelected, typeString, height, o => { labelStyleSelected( o ); return true; } );
		}

		private void labelStyleSelected( object o )
		{
			this.Settings.LabelStyle = (string)o;
			this.NotifySettingsUpdated( true );
		}

		private string getLocalizedLabelStyle( ChoroplethLabelStyle labelStyle )
		{
			switch ( labelStyle )
			{
				case ChoroplethLabelStyle.Abbreviation:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.LocationAbbreviation );
				case ChoroplethLabelStyle.FullName:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.LocationFullName );
				case ChoroplethLabelStyle.Values:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.Values );
				case ChoroplethLabelStyle.MapColors:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.MapColor );
				default:
					return "";
			}
		}

		#endregion  //ColorAs Settings

		#region ChoroplethMapColorType Settings

		private void setupChoroplethMapColorType( RPEditorSettingsInfo info )
		{
			info.DisplayString = getLocalizedChoroplethMapColorType( this.Settings.ColorBasedOn );
		}

		private void showChoroplethMapColorTypeList( RPEditorSettingsBaseCell cell )
		{
			CPList list = new CPList();
			DashboardChoroplethMapColorType mapColorType = this.Settings.ColorBasedOn;

			list.Add( createItemForChoroplethMapColorType( DashboardChoroplethMapColorType.HighestValueOf, mapColorType == DashboardChoroplethMapColorType.HighestValueOf, cell.CurrentHeight ) );
			list.Add( createItemForChoroplethMapColorType( DashboardChoroplethMapColorType.LowestValueOf, mapColorType == DashboardChoroplethMapColorType.LowestValueOf, cell.CurrentHeight ) );

			cell.ShowCellPopup( list );
		}

		private CPPopupListItem createItemForChoroplethMapColorType( DashboardChoroplethMapColorType type, bool isSelected, double height )
		{
			// The value is the serialized enum string, and choroplethMapColorTypeSelected reads it
			// back with the matching deserializer.
			return new CPPopupListItem( this.ContextId, null, 0, getLocalizedChoroplethMapColorType( type ), isSelected, DashboardEnumSerialization.WriteChoroplethMapColorType( type ), height, o => { choroplethMapColorTypeSelected( o ); return true; } );
		}

		private void choroplethMapColorTypeSelected( object o )
		{
			this.Settings.ColorBasedOn = DashboardEnumDeserialization.ReadChoroplethMapColorType( (string)o );
			this.NotifySettingsUpdated( true );
		}

		private string getLocalizedChoroplethMapColorType( DashboardChoroplethMapColorType mapColorType )
		{
			switch ( mapColorType )
			{
				case DashboardChoroplethMapColorType.HighestValueOf:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.HighestValue );
				case DashboardChoroplethMapColorType.LowestValueOf:
					return NativeEMLocalizeUtil.Localize( EMLocalizationKeys.LowestValue );
				default:
					return "";
			}
		}

		#endregion  //ChoroplethMapColorType Settings

		#region Language Settings

		private void setupDataLanguage( RPEditorSettingsInfo info )
		{
			// An empty or null DataLocale falls back to the current supported UI locale before the
			// label is looked up.
			String currLocale = this.Settings.DataLocale;
			info.DisplaySubNameLocalizationKey = EMLocalizationKeys.LanguageOfDataSettingSubText;

			if ( CPStringUtility.IsNullOrEmpty( currLocale ) )
			{
				currLocale = EMLocalizationHelper.GetCurrentSupportedLocale();
			}

			// The label key is "Language_" plus the locale, so locale "de" looks up "Language_de".
			info.DisplayString = NativeEMLocalizeUtil.Localize( "Language_" + currLocale );
		}

		private void showDataLanguageList( RPEditorSettingsBaseCell cell )
		{
			CPList items = new CPList();
			String selectedLanguage = this.Settings.DataLocale;

			if ( CPStringUtility.IsNullOrEmpty( selectedLanguage ) )
			{
				selectedLanguage = EMLocalizationHelper.GetCurrentSupportedLocale();
			}

			// The items are built and the popup opened only inside this callback, after the map
			// file store is ready, so the popup can appear later than the tap.
			MapFileDataStore.WhenReady( "", () =>
			{
				string[] splitString = { "." };
				CPList list = MapFileDataStore.Instance.GetLocalizationFileNames();
				for ( int i = 0; i < list.Count; ++i )
				{
					// Each localization file name is split on "."; the second part is the language
					// offered and the third must be "en". A name splitting into "a", "de", "en"
					// offers "de".
					string[] fileParts = CPStringUtility.SplitString( (string)list[i], splitString );
					if ( fileParts[2] == "en" ) // always combine with English data
					{
						// An item is marked selected when its language equals the saved locale, or
						// the UI fallback locale if none is saved.
						items.Add( createItemForDataLanguage( fileParts[1], CPStringUtility.AreStringsEqual( selectedLanguage, fileParts[1] ), cell.CurrentHeight ) );
					}
				}

				cell.ShowCellPopup( items );
			} );
		}

		private CPPopupListItem createItemForDataLanguage( string language, bool isSelected, double height )
		{
			return new CPPopupListItem( this.ContextId, null, 0, NativeEMLocalizeUtil.Localize( "Language_" + language ), isSelected, language, height, o => { dataLanguageSelected( o ); return true; } );
		}

		private void dataLanguageSelected( object o )
		{
			// The locale is saved at once, but listeners are notified only when the localization
			// file for that language paired with "en" is available locally.
			this.Settings.DataLocale = (string)o;

			MapFileDataStore.Instance.GetLocalizationInfo( (string)o, "en" ).WhenLocalFileAvailable( () =>
			{
				this.NotifySettingsUpdated( true );
			} );
		}

		#endregion  //Language Settings
	}
}
