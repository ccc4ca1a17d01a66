using Infragistics.Reveal.Controls.Editors;
using System.Windows.Media;
using Infragistics.Reveal.Controls.Editors.Primitives;
using Infragistics.Reveal;

namespace Infragistics {
    /// <summary>
    /// A wrapper around the native color picker control.
    /// </summary>
    public class RVNativeColorPicker : CPViewBase {
        /// <summary>
        /// Indicates whether next click should be ignored.
        /// </summary>
        private bool _ignoreNextClick;

        /// <summary>
        /// Retains the block to invoke when the user changes the color in the picker.
        /// </summary>
        public ObjectBlock ColorChangedBlock;

        /// <summary>
        /// Initializes a new instance of <see cref="RVNativeColorPicker"/>.
        /// </summary>
        /// <param name="contextId">The engine context to use.</param>
        public RVNativeColorPicker(string contextId) : base(contextId) {
            _nativePicker = new XamColorPicker();
            _nativePicker.ShowDerivedColorPalettes = false;
            _nativePicker.ShowRecentColorsPalette = false;
            // Colour changes are forwarded only through ColorChangedBlock, which may be left null.
            _nativePicker.SelectedColorChanged += NativePickerSelectedColorChanged;

            AddSubview(_nativePicker);
        }

        /// <summary>
        /// Called when the user changes the color in the native picker.
        /// </summary>
        /// <param name="sender">The native color picker.</param>
        /// <param name="e">The event args.</param>
        private void NativePickerSelectedColorChanged(object sender, SelectedColorChangedEventArgs e) {
            if (e.NewColor != null) {
                int safeInt = NativeColorUtility.ConvertNativeColorToInt((Color)e.NewColor);
                if (ColorChangedBlock != null) {
                    ColorChangedBlock(safeInt);
                }
            }
        }

        /// <summary>
        /// Handles events sent to the control.
        /// </summary>
        public void HandleClick() {
            if (!_ignoreNextClick) {
                PickerToggleCommand cmd = new PickerToggleCommand();
                cmd.Execute(_nativePicker);
            }
            // The flag covers a single click and is cleared whether or not it was used.
            _ignoreNextClick = false;
        }

        /// <summary>
        /// Handles mouse down events sent to the control.
        /// </summary>
        public void HandleMouseDown() {
            // If the drop-down was open at mouse down, the following click is ignored so it
            // doesn't reopen the picker.
            _ignoreNextClick = _nativePicker.IsDropDownOpen;
        }

        /// <summary>
        /// Sets the colors in this picker.
        /// </summary>
        /// <param name="colors">A value indicating the colors to set.</param>
        public void SetPalette(int[] colors) {
            ColorPalette palette = new ColorPalette();
            // Colors must not be null; the palette replaces the previous one wholesale.
            for (int i = 0, count = colors.Length; i < count; ++i) {
                int safeInt = colors[i];
                palette.Colors.Add(NativeColorUtility.ConvertIntToNativeColor(safeInt));
            }
            _nativePicker.CurrentPalette = palette;
        }

        /// <summary>
        /// Sets the selected color in the picker.
        /// </summary>
        /// <param name="selectedColor">A value indicating the selected color.</param>
        public void SetSelectedColor(int selectedColor) {
            _nativePicker.SelectedColor = NativeColorUtility.ConvertIntToNativeColor(selectedColor);
        }

        /// <summary>
        /// Called when the size of the control changes.
        /// </summary>
        /// <param name="w">Width.</param>
        /// <param name="h">Height.</param>
        public override void SizeChanged(double w, double h) {
            base.SizeChanged(w, h);
            MeasureView(_nativePicker, 0, 0, w, h);
        }

        /// <summary>
        /// Gets the width the control prefers.
        /// </summary>
        /// <returns>A value indicating the preferred width.</returns>
        public double GetPreferredWidth() {
            return CurrentTheme.Padding30;
        }

        /// <summary>
        /// Gets the height the control prefers.
        /// </summary>
        /// <returns>A value indicating the preferred height.</returns>
        public double GetPreferredHeight() {
            // Zero here, unlike the width.
            return 0;
        }
        private XamColorPicker _nativePicker;
    }
}
