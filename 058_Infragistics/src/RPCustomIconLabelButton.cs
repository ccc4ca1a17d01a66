/*
 * Icon-and-label button that can display either an SDK image icon, drawn as a bitmap, or a path
 * icon. The constructor turns off image insets and clipping on the custom icon view so custom
 * images are drawn unpadded and uncut.
 */
using Reveal.LoggingUtil;
using Reveal.Sdk;

namespace Infragistics
{
    public class RPCustomIconLabelButton : CPIconLabelButton
    {
        private WidgetEditorDelegate _editorDelegate;
        
        public RPCustomIconLabelButton(string contextId, string buttonSizingGuide, CPIconButtonStyle style, bool isDropDown, WidgetEditorDelegate editorDelegate) : base(contextId, buttonSizingGuide, style, isDropDown)
        {
            _editorDelegate = editorDelegate;
            CustomIconView.DisableImageInsets = true;
            CustomIconView.DisableImageClipping = true;
        }

        /// <summary>
        /// SDK image icons are converted to a `CPImage` and passed as the image argument. Any other
        /// icon is passed as the path argument with the image left null.
        /// </summary>
        public override void SetIcon(PathIcon icon)
        {
            if (icon is SdkImageIcon) {
                CPImage image = RPUIUtility.GetImageFromIcon((SdkImageIcon)icon);
                SetCustomIcon(image, null, null, null);
            } else {
                SetCustomIcon(null, icon, null, null);
            }
        }
    }
}
