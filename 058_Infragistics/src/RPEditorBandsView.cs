/*
 * Builds the settings list for editing one dashboard band's color and, when enabled, its shape.
 * Each choice is written straight back to the band object passed in. ResolveBandsItems creates the
 * rows. Each row pairs a setup delegate, which reads the band into the row, with a change
 * delegate, which writes the row back into the band. After a shape change, or a color change while
 * shapes are shown, the list is rebuilt so the rows reflect the new values. Otherwise a color pick
 * closes the top-most popup.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.Reveal.Sdk.Runtime.WPF;

namespace Infragistics
{
	public class RPEditorBandsView : RPEditorSettingsView
	{
		Infragistics.ReportPlus.DashboardModel.BandBase _band;
		DashboardTheme _dTheme;
		bool _showShapeSelection;
		/// <summary>
		/// The band is edited in place, so the caller sees every change on the same object it
		/// passed in.
		/// </summary>
		public RPEditorBandsView (IDataClientFactory dataClientFactory, string contextId, WidgetEditorDelegate editorDelegate, WidgetViewFeaturesDelegate featuresDelegate, Infragistics.ReportPlus.DashboardModel.BandBase selectedBand, DashboardTheme dashTheme, bool showShapeSelection) : base (dataClientFactory, contextId, null, editorDelegate, featuresDelegate, false)
		{
			_band = selectedBand;
			_showShapeSelection = showShapeSelection;
			ResetBandView();
			_dTheme = dashTheme;
		}

		void ResetBandView()
		{
			SetItems(ResolveBandsItems());
		}

		CPList ResolveBandsItems ()
		{
			CPList listItems = new CPList ();

			if (_showShapeSelection)
			{
				listItems.Add(RPEditorSettingsInfo.CreateProperty(EMLocalizationKeys.ShapeIndicator, "", RPEditorSettingsDisplayValueType.Shape, delegate(object i) {
					BandShapeChanged((RPEditorSettingsInfo) i);
				}, delegate(object i) {	
					SetupBandShape((RPEditorSettingsInfo) i);
				}));
			}

			// With the shape row present, the color row needs its own label; when it stands alone
			// it is shown unlabeled.
			string label = _showShapeSelection ? EMLocalizationKeys.Color :  "";
			listItems.Add(RPEditorSettingsInfo.CreateProperty(label, "", RPEditorSettingsDisplayValueType.SmallColor, delegate(object i) {
				BandColorChanged((RPEditorSettingsInfo) i);
			}, delegate(object i) {
				
				
				SetupBandColor((RPEditorSettingsInfo) i);
			}));

			return listItems;
		}

		void SetupBandColor (RPEditorSettingsInfo info)
		{

			// The index order here must match the colors array below and BandColorChanged: 0 High,
			// 1 Mid, 2 Low.
			if (_band.Color == DashboardBandColorType.HighColor)
			{
				info.ColorIndex = 0;
				
			}
			else if (_band.Color == DashboardBandColorType.LowColor)
			{
				info.ColorIndex = 2;
			}
			else if (_band.Color == DashboardBandColorType.MidColor)
			{
				info.ColorIndex = 1;
			}

			// Only three theme colors are offered, so a ColorIndex outside 0–2 leaves the band
			// color unchanged in BandColorChanged.
			int[] colors = new int[3] { _dTheme.CFHiColor, _dTheme.CFMidColor, _dTheme.CFLowColor };
			info.Colors = colors;
		}

		void BandColorChanged (RPEditorSettingsInfo info)
		{
			if (info.ColorIndex == 0)
			{
				_band.Color = DashboardBandColorType.HighColor;
			}
			else if (info.ColorIndex == 2)
			{
				_band.Color = DashboardBandColorType.LowColor;
			}
			else if (info.ColorIndex == 1)
			{
				_band.Color = DashboardBandColorType.MidColor;
			}
			// Without shapes, the color row is the whole editor, so a pick is final and the popup
			// closes. With shapes, the list is rebuilt so the shape swatch, which is drawn in the
			// band color, picks up the new color.
			if (_showShapeSelection)
			{
				ResetBandView();
			}
			else
			{
				CPPopupManager.Manager(ContextId).CloseTopMostPopup (true);
			}
		}

		void SetupBandShape (RPEditorSettingsInfo info)
		{
			// The shape preview uses the band's current color resolved through the theme, so it
			// has to be refreshed after any color change.
			info.DisplayColor = VisualizationHelper.ResolveBandColor(_band.Color, _dTheme);
			info.DisplayShape = _band.Shape;
		}

		void BandShapeChanged (RPEditorSettingsInfo info)
		{
			_band.Shape = info.DisplayShape;
			ResetBandView();
		}
	}
}
