/*
 * Draws the toolbar strip with a font size button and an alignment button. Each button opens a
 * popup list of three choices, and the current choice is marked by reading the widget's
 * TextBoxDataSpec at the time of the click. Picking an item writes the value straight into that
 * spec, refreshes the button's label or icon, and calls the update block, which the dialog routes
 * to the text area. The toolbar therefore holds no copy of the settings; the shared spec is the
 * only state.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using System;

namespace Infragistics
{
    /**
    * @hidden 
    */
    public class RPEditorTextVisualizationToolbar : CPView
    {
        private CPIconLabelButton _fontSizeButton;
        private CPIconButton _alignmentButton;
        private Widget _widget;
        /// <summary>
        /// May be null; SettingsUpdated then skips both the callback and the relayout.
        /// </summary>
        private ExecutionBlock _updateBlock;

        public RPEditorTextVisualizationToolbar(string contextId, Widget widget, ExecutionBlock updated) : base(contextId)
        {
            _widget = widget;
            _updateBlock = updated;

            SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);

            _fontSizeButton = new CPIconLabelButton(ContextId, SizingGuide,CPIconButtonStyle.LabelRightAligned, true);
            // The label reads the localized "text size" caption, a colon, then the localized name
            // of the spec's current size.
            _fontSizeButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TextSize) + ": " + NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteFontSizeType(GetCurrentFontSize())));
            _fontSizeButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                this.FontSizeClicked();
            }));
            AddSubview(_fontSizeButton);

            _alignmentButton = new CPIconButton(ContextId, SizingGuide, CPIconButtonStyle.LabelRightAligned, true);
            _alignmentButton.SetIcon(GetAlignmentIcon(GetCurrentAlignment()));
            _alignmentButton.AddClickHandler(new PointExecutionBlock((x, y) =>
            {
                this.AlignButtonClicked();
            }));
            AddSubview(_alignmentButton);
        }

        private DashboardTextAlignment GetCurrentAlignment()
        {
            return ((TextBoxDataSpec)_widget.DataSpec).Alignment;
        }

        private DashboardFontSizeType GetCurrentFontSize()
        {
            return ((TextBoxDataSpec)_widget.DataSpec).FontSize;
        }

        /// <summary>
        /// Right and center have their own icons; any other value, including left, gets the left
        /// icon.
        /// </summary>
        private PathIcon GetAlignmentIcon(DashboardTextAlignment alignment)
        {
            if (alignment == DashboardTextAlignment.TEXT_ALIGNMENT_RIGHT)
            {
                return EMIcons.Icons().GetAlignRightIcon();
            }
            else if (alignment == DashboardTextAlignment.TEXT_ALIGNMENT_CENTER)
            {
                return EMIcons.Icons().GetAlignCenterIcon();
            }
            return EMIcons.Icons().GetAlignLeftIcon();
        }

        /// <summary>
        /// Lists left, center and right in that order, each with its icon, and marks the one
        /// matching the spec as selected.
        /// </summary>
        private void AlignButtonClicked()
        {
            CPList alignmentItems = new CPList();
            alignmentItems.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.TEXT_ALIGNMENT_LEFT, GetAlignmentIcon(DashboardTextAlignment.TEXT_ALIGNMENT_LEFT), GetCurrentAlignment() == DashboardTextAlignment.TEXT_ALIGNMENT_LEFT));
            alignmentItems.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.TEXT_ALIGNMENT_CENTER, GetAlignmentIcon(DashboardTextAlignment.TEXT_ALIGNMENT_CENTER), GetCurrentAlignment() == DashboardTextAlignment.TEXT_ALIGNMENT_CENTER));
            alignmentItems.Add(CreateItemForTextAlignmentType(DashboardTextAlignment.TEXT_ALIGNMENT_RIGHT, GetAlignmentIcon(DashboardTextAlignment.TEXT_ALIGNMENT_RIGHT), GetCurrentAlignment() == DashboardTextAlignment.TEXT_ALIGNMENT_RIGHT));
            CPPopupManager.ShowList(_alignmentButton, alignmentItems, null);
        }

        /// <summary>
        /// Lists regular, large and huge with no icons, and marks the one matching the spec as
        /// selected.
        /// </summary>
        private void FontSizeClicked()
        {
            CPList fontSizeItems = new CPList();
            fontSizeItems.Add(CreateItemForFontSizeType(DashboardFontSizeType.FONT_SIZE_REGULAR, null, GetCurrentFontSize() == DashboardFontSizeType.FONT_SIZE_REGULAR));
            fontSizeItems.Add(CreateItemForFontSizeType(DashboardFontSizeType.FONT_SIZE_LARGE, null, GetCurrentFontSize() == DashboardFontSizeType.FONT_SIZE_LARGE));
            fontSizeItems.Add(CreateItemForFontSizeType(DashboardFontSizeType.FONT_SIZE_HUGE, null, GetCurrentFontSize() == DashboardFontSizeType.FONT_SIZE_HUGE));
            CPPopupManager.ShowList(_fontSizeButton, fontSizeItems, null);
        }

        /// <summary>
        /// The serialized type name is both the item's localized label key and its value. The
        /// handler receives that value as o and deserializes it back into the font size it stores.
        /// </summary>
        private CPPopupListItem CreateItemForFontSizeType(DashboardFontSizeType type, PathIcon icon, Boolean isSelected)
        {
            String typeName = DashboardEnumSerialization.WriteFontSizeType(type);
            return new CPPopupListItem(ContextId, icon, 0, NativeEMLocalizeUtil.Localize(typeName), isSelected, typeName, new CancellableObjectBlock((o) =>
            {
                var resulttype = DashboardEnumDeserialization.ReadFontSizeType((String)o);
                ((TextBoxDataSpec)_widget.DataSpec).FontSize = resulttype;

                _fontSizeButton.SetText(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.TextSize) + ": " + NativeEMLocalizeUtil.Localize(DashboardEnumSerialization.WriteFontSizeType(resulttype)));
                _fontSizeButton.Update();

                SettingsUpdated();

                return true;
            }));
        }

        /// <summary>
        /// Works like CreateItemForFontSizeType, but stores the alignment and swaps the button
        /// icon.
        /// </summary>
        private CPPopupListItem CreateItemForTextAlignmentType(DashboardTextAlignment type, PathIcon icon, Boolean isSelected)
        {
            String typeName = DashboardEnumSerialization.WriteTextAlignment(type);
            return new CPPopupListItem(ContextId, icon, 0, NativeEMLocalizeUtil.Localize(typeName), isSelected, typeName, new CancellableObjectBlock((o) =>
            {
                var resulttype = DashboardEnumDeserialization.ReadTextAlignment((String)o);
                ((TextBoxDataSpec)_widget.DataSpec).Alignment = resulttype;

                _alignmentButton.SetIcon(GetAlignmentIcon(resulttype));
                _alignmentButton.Update();

                SettingsUpdated();

                return true;
            }));
        }

        /// <summary>
        /// Relayout follows the callback because the font size label can change width.
        /// </summary>
        private void SettingsUpdated()
        {
            if (_updateBlock != null)
            {
                _updateBlock.Invoke();
                base.TriggerSizeChanged();
            }
        }

        /// <summary>
        /// The font size button sits at the display padding, sized to its text and centered
        /// vertically with its guide height. The square alignment button follows directly after it.
        /// For example, with h=48 and a guide size of 32, both buttons are placed at y=8.
        /// </summary>
        public override void SizeChanged(double w, double h)
        {
            base.SizeChanged(w, h);

            var dx = CurrentTheme.DisplayAreaPadding;

            var buttonSize = _alignmentButton.SizingGuide.Size;

            var h2 = _fontSizeButton.SizingGuide.Size;

            _fontSizeButton.CalculateSizeToFit();
            this.MeasureView(_fontSizeButton, dx, (h - h2) / 2.0, _fontSizeButton.GetCalculatedWidth(), h2);
            dx += _fontSizeButton.GetCalculatedWidth();

            this.MeasureView(_alignmentButton, dx, (h - buttonSize) / 2.0, buttonSize, buttonSize);
            dx += buttonSize;
        }

        /// <summary>
        /// The dialog uses this height for the toolbar band above the text area.
        /// </summary>
        public override double GetCalculatedHeight()
        {
            return CurrentTheme.LargeHitSize;
        }

        /// <summary>
        /// Both buttons use the medium button guide.
        /// </summary>
        private String SizingGuide
        {
            get
            {
                return CPTheme.ButtonGuideStyleMedium;
            }
        }
    }
}
