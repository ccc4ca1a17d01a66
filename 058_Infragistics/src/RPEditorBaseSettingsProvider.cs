/*
 * Supplies the base rows of a widget editor's settings panel, along with the helpers subclasses
 * use to report changes. ResolveSettingsList always yields a show-title toggle. Only when
 * embedded, and when the features delegate allows it, it also yields a background-color picker.
 * Each row reads the widget in a setup delegate and writes back in a change delegate. Changes
 * leave through the public callback fields, which the owner must assign before the rows are used,
 * because they are invoked without null checks. WidgetProxy must also be set before any setup
 * delegate runs.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics
{
	public class RPEditorBaseSettingsProvider
	{
		[PureNativeBinding.Weak]
		public WidgetWrapper WidgetProxy;
		[PureNativeBinding.Weak]
		public WidgetViewFeaturesDelegate FeaturesDelegate;

		public DoubleObjectBlock NotifyWidgetUpdated;
		public ExecutionBlock NotifyThemeUpdated;
		public ExecutionBoolBlock ChangeTitleVisible;
		public ObjectBlock NotifyVisualizationDataSpecUpdated;
		public ExecutionBlock RefreshView;
		
		protected VisualizationSettings _settings;
		protected VisualizationDataSpec _vizSpec;
		protected CPViewBase _parentView;
		/// <summary>
		/// Guards ValidateMinAndMax so that repeated failed validations show only one alert at a
		/// time.
		/// </summary>
		bool _showingValidationPopup = false;

		public RPEditorBaseSettingsProvider (CPViewBase parentView, VisualizationDataSpec vizSpec, VisualizationSettings settings)
		{
			_parentView = parentView;
			_settings = settings;
			_vizSpec = vizSpec;
		}
		
		public string ContextId
		{
			get
			{
				return _parentView.ContextId;
			}
		}
		
		public CPTheme CurrentTheme
		{
			get
			{
				return _parentView.CurrentTheme;
			}
		}

		/// <summary>
		/// Returns a new list on each call.
		/// </summary>
		public virtual CPList ResolveSettingsList ()
		{
			CPList rows = new CPList (); 

			rows.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShowTitle, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style), RPEditorSettingsDisplayValueType.Bool, delegate(object i) {
				TitleChanged((RPEditorSettingsInfo) i);
			}, delegate(object i) {
				SetupShowTitle((RPEditorSettingsInfo) i);
			}));

			if (global::Reveal.Sdk.SdkUtility.IsEmbedded() && FeaturesDelegate != null && FeaturesDelegate.CanCustomizeWidgetBackgroundColor())
			{
				rows.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.BackgroundColor, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Style), RPEditorSettingsDisplayValueType.NativeColor, delegate(object i) {
					BackgroundColorChanged((RPEditorSettingsInfo)i);
				}, delegate (object i) {
					SetupBackgroundColor((RPEditorSettingsInfo)i);
				}));
			}

			return rows;
		}

		/// <summary>
		/// Does nothing here; it is a virtual hook for derived providers.
		/// </summary>
		public virtual void SettingsUpdatedByVisualization (VisualizationSettings settings)
		{
			
		}

		void SetupBackgroundColor (RPEditorSettingsInfo info)
		{
			DashboardTheme dchtTheme = DashboardThemeManager.Manager(ContextId).GetTheme(WidgetProxy.ThemeId);
			// Themes without their own background palette fall back to the chart palette.
			int[] dashColors = dchtTheme.BackgroundColors == null || dchtTheme.BackgroundColors.Length == 0 ? dchtTheme.ChartColors : dchtTheme.BackgroundColors;

			string customColorHex = WidgetProxy.Widget.CustomBackgroundColor;

			int customInt = customColorHex == null ? dchtTheme.WidgetBackgroundColor :  NativeColorUtility.ConvertHexStringToColorInt(customColorHex);
			int selectedColor = customColorHex == null ? dchtTheme.WidgetBackgroundColor : customInt;

			// A custom color equal to the theme default or to a palette entry is dropped locally
			// so it is not listed twice. The widget's stored value is left untouched.
			if (customColorHex != null)
			{
				if (customInt == dchtTheme.WidgetBackgroundColor)
				{
					customColorHex = null;
				}
				else if (dashColors != null)
				{
					for (int i = 0, length = dashColors.Length; i < length; ++i)
					{
						if (dashColors[i] == customInt)
						{
							customColorHex = null;
							break;
						}
					}
				}
			}

			// Layout is [theme default, custom if any, palette...]. Example: with default W,
			// palette [A,B,C] and custom D (not in the palette), the result is [W,D,A,B,C] with
			// index 1. With custom B, the result is [W,A,B,C] with index 2.
			int increment = customColorHex == null ? 1 : 2;
			int sizeOfColors = dashColors == null ? increment : increment + dashColors.Length;
			int[] colorInts = new int[sizeOfColors];
			colorInts[0] = dchtTheme.WidgetBackgroundColor;
			if (customColorHex != null)
			{
				colorInts[1] = NativeColorUtility.ConvertHexStringToColorInt(customColorHex);
			}

			int x = customColorHex == null ? 1 : 2;	//colorInts array spot 0 is the theme color, spot 1 the custom color if any
			for (int j = x; j < sizeOfColors; ++j)
			{
				colorInts[j] = dashColors[j - x];
			}

			info.Colors = colorInts;

			// selectedColor still holds the custom value even when the custom slot was dropped, so
			// the match lands on the equal default or palette entry.
			for (int i = 0; i < sizeOfColors; ++i)
			{
				if (colorInts[i] == selectedColor)
				{
					info.ColorIndex = i;
					return;
				}
			}
		}

		void BackgroundColorChanged (RPEditorSettingsInfo info)
		{
			// The picker's DisplayString is stored as the widget's custom color. The theme
			// callback is fired rather than the settings callback.
			WidgetProxy.Widget.CustomBackgroundColor = info.DisplayString;
			NotifyThemeSettingsUpdated();
		}

		void SetupShowTitle (RPEditorSettingsInfo info)
		{
			info.DisplayBool = WidgetProxy.Widget.IsTitleVisible;
		}

		void TitleChanged (RPEditorSettingsInfo info)
		{
			// Visibility is applied by the owner's callback, not written to the widget here.
			ChangeTitleVisible(info.DisplayBool);
		}

		protected void NotifySettingsUpdated (bool hardReload)
		{
			NotifyWidgetUpdated(_settings, hardReload);
		}
		
		protected void NotifyThemeSettingsUpdated ()
		{
			NotifyThemeUpdated();
		}
		
		protected void NotifyVizSpecUpdated ()
		{
			NotifyVisualizationDataSpecUpdated(_vizSpec);
		}

		/// <summary>
		/// Returns false only when both bounds are present and min &gt;= max (for example, min 5
		/// and max 5); a missing bound always passes. On failure one alert is shown. Dismissing it
		/// re-sends the settings with hardReload false and re-arms the alert.
		/// </summary>
		protected bool ValidateMinAndMax (double? minV, double? maxV)
		{
			if (!NativeDataLayerUtility.IsNull(minV) && !NativeDataLayerUtility.IsNull(maxV))
			{
				double min = NativeDataLayerUtility.UnwrapDouble(minV);
				double max = NativeDataLayerUtility.UnwrapDouble(maxV);

				if (min >= max)
				{
					if (!_showingValidationPopup)
					{
						_showingValidationPopup = true;
						CPPopupManager.AlertRich(_parentView, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.InvalidBounds), NativeEMLocalizeUtil.Localize(EMLocalizationKeys.MaxMustBeGreaterThanMin), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, delegate(object o) {
							NotifySettingsUpdated(false);
							_showingValidationPopup = false; 
						});
					}
					return false;
				}
			}
			return true;
		}
		
		/// <summary>
		/// Any alignment other than Left or Center, including Right, maps to the right-align icon.
		/// </summary>
		protected PathIcon GetAlignmentIcon (DashboardTextAlignment alignment)
		{
			if (alignment == DashboardTextAlignment.Left)
			{
				return EMIcons.Icons().GetAlignLeftIcon();
			}
			else if (alignment == DashboardTextAlignment.Center)
			{
				return EMIcons.Icons().GetAlignCenterIcon();
			}
			
			return EMIcons.Icons().GetAlignRightIcon();
		}
	}
}
