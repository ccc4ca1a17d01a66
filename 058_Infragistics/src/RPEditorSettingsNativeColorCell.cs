/*
 * Runs a drop-down-style row whose click opens an RVNativeColorPicker placed at its right edge.
 * DataSet loads the info's Colors palette and, when ColorIndex is in range, preselects that color,
 * paints it into the button icon and names the button for accessibility from its hex string. When
 * the picker reports a color, SelectedColorChanged stores its RGB hex string in DisplayString,
 * invokes ItemClickedAction and repaints the icon.
 */
using System;
using System.Windows;

namespace Infragistics
{
    public class RPEditorSettingsNativeColorCell : RPEditorSettingsDropDownCell
    {

        RVNativeColorPicker _nativePicker;

        public RPEditorSettingsNativeColorCell(String contextId, String identifier) : base(contextId, identifier)
        {
            _nativePicker = new RVNativeColorPicker(ContextId);
            // The picker's value is cast to int, so colors travel as packed integers.
            _nativePicker.ColorChangedBlock = new ObjectBlock((newColor) =>
            {
                SelectedColorChanged((int)newColor);
            });
            ContentContainer.AddSubview(_nativePicker);
        }

        private void SelectedColorChanged(int color)
        {
            if (this.Data != null)
            {
                RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;
                info.DisplayString = NativeColorUtility.ConvertColorIntToRGBHexString(color);
                info.ItemClickedAction.Invoke(info);
                SetButtonIcon(color, UIPathIcons.Icons().GetFilledCircleWithBorderIcon(ContextId));
            }
        }



        protected override void HandleClick(double x, double y)
        {
            // Any click in the row opens the picker; the coordinates are not used.
            _nativePicker.HandleClick();
        }


        protected override double TextLabelAreaChanged(double x, double y, double w, double h)
        {
            double preferedWidth = _nativePicker.GetPreferredWidth();
            double preferedHeight = _nativePicker.GetPreferredHeight();
            // Pins the picker to the right edge and centers it vertically: with h 50 and a
            // preferred height of 30 it sits at y 10.
            ContentContainer.MeasureView(_nativePicker, x + w - preferedWidth, (h - preferedHeight) / 2, preferedWidth, preferedHeight);
            // Raised so the button draws over the picker.
            Button.BringToFront();
            Button.OverrideIconOpacity = 1;
            return BaseTextLabelAreaChanged(x, y, w, h);
        }

        /// <summary>
        /// Reaches the inherited layout, whose result TextLabelAreaChanged returns as the width
        /// left for the label.
        /// </summary>
        double BaseTextLabelAreaChanged(double x, double y, double w, double h)
        {
            return base.TextLabelAreaChanged(x, y, w, h);
        }

        protected override void DataSet()
        {
            base.DataSet();
            RPEditorSettingsInfo info = (RPEditorSettingsInfo)Data;

            if (info.Colors != null)
            {
                _nativePicker.SetPalette(info.Colors);
                // A negative or too-large index still sets the palette but selects nothing.
                if (info.ColorIndex >= 0 && info.ColorIndex < info.Colors.Length)
                {
                    _nativePicker.SetSelectedColor(info.Colors[info.ColorIndex]);
                    SetButtonIcon(info.Colors[info.ColorIndex], UIPathIcons.Icons().GetFilledCircleWithBorderIcon(ContextId));
                    Button.OverrideDropDownColor = CurrentTheme.ForegroundColor.Native;
                    int selectedColor = info.Colors[info.ColorIndex];
                    // The hex string is lowercased in the accessibility name.
                    UIUtility.SetAccessibilityName(Button, "selectedColor_" + NativeColorUtility.ConvertColorIntToRGBHexString(selectedColor).ToLower());
                }

            }

            Button.BringToFront();
            ShowDropDown();
        }
    }
}
