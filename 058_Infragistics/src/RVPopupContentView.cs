/*
 * Base for popup content views. A subclass supplies a title and may add an icon, nav bar buttons
 * and a size preset; Show opens it as a modal dialog, and the preset sets the height and width it
 * reports. Close finds the popup by PopupId, and DisplayError shows a localized alert that can
 * close the popup once dismissed.
 */
namespace Infragistics
{
    public abstract class RVPopupContentView : CPViewBase, CPPopupViewDelegate
    {
        /// <summary>
        /// Close passes this id to the popup manager, so it must hold the popup's id before Close
        /// is called.
        /// </summary>
        public string PopupId { get; set; }

        protected const int POPUP_SIZE_AUTO = 0;
        protected const int POPUP_SIZE_SMALL = 1;
        protected const int POPUP_SIZE_TALL = 2;
        protected const int POPUP_SIZE_LARGE = 3;

        /// <summary>
        /// Subclasses override this to pick a POPUP_SIZE preset; any other value hits the default
        /// branches and sizes like auto.
        /// </summary>
        protected virtual int PopupSize
        {
            get
            {
                return POPUP_SIZE_AUTO;
            }
        }

        public RVPopupContentView(string contextId): base(contextId)
        {
            // Do nothing.
        }
        public virtual string Show(CPViewBase relativeView)
        {
            // A null relativeView falls back to the root view for this context.
            return CPPopupManager.ShowModalDialogWithView(relativeView == null ? RVUtility.RootView(ContextId) : relativeView, this, Title, TitleIcon, GetNavBarButtons(), true, true);
        }

        protected void DisplayError(object e, bool closePopupAfterError)
        {
            // The argument is ignored and the popup closes without animation; this block is passed
            // to the alert only when closePopupAfterError is true.
            ObjectBlock closeIfNeeded = new ObjectBlock((o) =>
            {
                this.Close(false);
            });


            CPPopupManager.AlertRich(this, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Error), RPUIUtility.GetErrorMessage(ContextId, e), null, NativeEMLocalizeUtil.Localize(EMLocalizationKeys.Ok), null, closePopupAfterError ? closeIfNeeded : null);
        }

        public abstract string Title { get; }
        public virtual PathIcon TitleIcon
        {
            get
            {
                return null;
            }
        }

        public virtual bool HasCloseButton
        {
            get
            {
                return true;
            }
        }

        public virtual CPList GetNavBarButtons()
        {
            return null;
        }

        public override double GetCalculatedHeight()
        {
            switch (this.PopupSize)
            {
                case POPUP_SIZE_SMALL:
                    return ThemeManager.Theme(ContextId).MediumDialogHeight;
                case POPUP_SIZE_TALL:
                    return -1;
                case POPUP_SIZE_LARGE:
                    return NativeUIUtility.Utility().Densify(768);
                case POPUP_SIZE_AUTO:
                default:
                    return -1;
            }
        }

        /// <summary>
        /// Tall and large share the theme's medium width and differ only in height: tall reports
        /// -1, large a densified 768.
        /// </summary>
        public override double GetCalculatedWidth()
        {
            switch (this.PopupSize)
            {
                case POPUP_SIZE_SMALL:
                    return NativeUIUtility.Utility().Densify(550);
                case POPUP_SIZE_TALL:
                    return ThemeManager.Theme(ContextId).MediumDialogWidth;
                case POPUP_SIZE_LARGE:
                    return ThemeManager.Theme(ContextId).MediumDialogWidth;
                case POPUP_SIZE_AUTO:
                default:
                    return -1;
            }
        }

        #region PopupViewDelegate
        /// <summary>
        /// These delegate callbacks do nothing by default; subclasses override them to react to the
        /// popup's lifecycle.
        /// </summary>
        public virtual void CleanupAfterPopupCloses()
        {
        }
        public virtual void PopupClosing()
        {
        }
        public virtual void PopupFinishedShowing()
        {
        }
        #endregion

        protected void Close(bool animate)
        {
            CPPopupManager.Manager(ContextId).ClosePopup(PopupId, animate);
        }
    }
}
