/*
 * Shows a settings grid with a centered "add branding" button below it. Clicking the button runs
 * newBrandBlock. The grid's height comes from its data source, which must be an
 * RPEditorSettingsDSH or the casts throw.
 */
namespace Infragistics
{
    public class RPAddNewBrandView : CPViewBase
    {
        private CPGridView _settingsGrid;
        private CPIconLabelButton _addButton;

        private ExecutionBlock _newBrandBlock;

        public RPAddNewBrandView(CPGridView settingsGrid, ExecutionBlock newBrandBlock) : base(settingsGrid.ContextId)
        {
            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
            _settingsGrid = settingsGrid;
            _newBrandBlock = newBrandBlock;
            ClipToBounds = true;
            AddSubview(settingsGrid);

            _addButton = new CPIconLabelButton(ContextId,
                CPTheme.ButtonGuideStyleSmall, CPIconButtonStyle.Tertiary);
            _addButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddBranding));
            _addButton.AddClickHandler(new PointExecutionBlock((double x, double y) =>
                  {
                      _newBrandBlock();
                  }));
            AddSubview(_addButton);
        }

        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);
            double padding = CurrentTheme.Padding5;
            // The grid gets exactly its content height rather than the view's full height.
            double height = ((RPEditorSettingsDSH) _settingsGrid.GetDataSource()).GetContentHeight();
            MeasureView(_settingsGrid, 0, 0, w, height);

            // The button sits Padding5 below the grid and is centered horizontally; w = 400 with a
            // 120-wide button gives x = 140.
            double y = height + padding;
            // Uses the size from the last CalculateSizeToFit, which GetCalculatedHeight performs.
            double addWidth = _addButton.GetCalculatedWidth();
            double addHeight = _addButton.GetCalculatedHeight();
            MeasureView(_addButton, (w-addWidth)/2, y, addWidth, addHeight);
        }

        public override double GetCalculatedHeight()
        {
            _addButton.CalculateSizeToFit();
            double addHeight = _addButton.GetCalculatedHeight();
            double padding = CurrentTheme.Padding5;
            // Grid content plus the button, with Padding5 above and below it.
            return padding*2 + addHeight + ((RPEditorSettingsDSH)(_settingsGrid.GetDataSource())).GetContentHeight();
        }
    }
}
