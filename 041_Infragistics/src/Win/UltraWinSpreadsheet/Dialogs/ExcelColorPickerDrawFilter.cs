using Infragistics.Win.UltraWinSpreadsheet.UIElements;
using System.Drawing;
using Infragistics.Win.UltraColorPalette.UIElements;

namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    /// <summary>
    /// Shared by the picker and its palette, so theme named colors are drawn the same way in both.
    /// </summary>
    class ExcelColorPickerDrawFilter : IUIElementDrawFilter
    {
        private Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel _themeColorPickerControlViewModel;

        internal ExcelColorPickerDrawFilter(Infragistics.Controls.Grids.Core.Dialogs.ThemeColorPickerControlViewModel themeColorPickerControlViewModel)
        {
            this._themeColorPickerControlViewModel = themeColorPickerControlViewModel;
        }

        /// <summary>
        /// Called by elements when they are about to draw parts of themselves.
        /// </summary>
        public bool DrawElement(DrawPhase drawPhase, ref UIElementDrawParams drawParams)
        {
            // Drawing is adjusted only in the before phase, which is the only phase
            // GetPhasesToFilter asks for.
            if (drawPhase == DrawPhase.BeforeDrawElement)
            {
                //if we're currently drawing the color box, and the color is the automatic color, we're in the Format Cells color picker control, so we don't want to do anything;
                //these color box draw filters account for both the color picker control and the color palette, so make sure we differentiate
                if (drawParams.AppearanceData.BackColor.Name == "Automatic" && drawParams.Element.Parent is EmbeddableColorPickerUIElement)
                    return false;

                //let's see if this color is one of our best-named colors. If so, we will change the color to be equal to the standard color it best matches, but give it a border to differentiate.
                System.Drawing.Color resolvedNamedColor;
                bool resolvedColorNameValid = ExcelColorPickerUtils.TryGetResolvedExcelColor(this._themeColorPickerControlViewModel, drawParams.AppearanceData.BackColor.Name, out resolvedNamedColor);
                if (resolvedColorNameValid)
                {
                    // The named color is replaced by its resolved color, and a darker border sets
                    // it apart from a plain color of the same shade.
                    drawParams.AppearanceData.BackColor = resolvedNamedColor;
                    drawParams.AppearanceData.BorderColor = GetDarkerColor(resolvedNamedColor, 0.9f);
                }

                // False lets the default drawing continue with the changed appearance.
                return false;
            }

            return false;
        }

        /// <summary>
        /// Called by ProcessOnDrawBackground, ProcessOnDraw and ProcessOnDrawBorders, to find out if the filter is interested in filtering in the given phases.
        /// </summary>
        public DrawPhase GetPhasesToFilter(ref UIElementDrawParams drawParams)
        {
            // Only these three element types are filtered; every other element draws with no
            // filtering at all.
            UIElement element = drawParams.Element;

            //only the color well, color preview box and color box elements are filtered

            if (element is ColorWellUIElement || element is ColorPreviewBoxUIElement || element is ColorBoxUIElement)
                return DrawPhase.BeforeDrawElement;

            return DrawPhase.None;
        }

        /// <summary>
        /// Returns a darker color, which we will use as the border of the color box.
        /// </summary>
        public static System.Drawing.Color GetDarkerColor(System.Drawing.Color color, float percentageBrightness = 0.9f)
        {
            float hue = color.GetHue();
            // Only brightness is scaled, so hue and saturation stay the same. For example, a
            // brightness of 0.5 becomes 0.45 at the default 0.9.
            float brightness = color.GetBrightness() * percentageBrightness; //the higher the final factor, the lighter the background, giving greater contrast, but we want this to be subdued
            float saturation = color.GetSaturation();

            return Infragistics.Shared.XPItemColor.ColorFromHLS(hue, brightness, saturation);
        }

    }
}
