namespace Infragistics
{
    /// <summary>
    /// Capture view for a dashboard widget; whether it takes pointer input depends on edit mode and
    /// maximized state.
    /// </summary>
    public  class RPWidgetInteractionView : CPInteractionView
    {
        public bool IsEditMode = false;
        public bool IsMaximized = false;

        // for edit mode
        public bool CanHideOnMouseEnter = false;

        public RPWidgetInteractionView(string contextId) : base(contextId)
        {
            IsCaptureView = true;
        }

        protected override bool HandlesUIInteraction()
        {
            // If IsEditMode is false -> HandlesUIInteraction returns true, so the controller will call HandlePointerDown
            // and HandlePointerUp only once and not twice.
            return !IsEditMode || IsMaximized;
        }

        protected override void HandleMouseEnter(double x, double y)
        {
            base.HandleMouseEnter(x, y);
            
            // Hides the view on entry only when CanHideOnMouseEnter is set, and shows it again
            // otherwise.
            IsHidden = CanHideOnMouseEnter;
        }

        protected override void HandleMouseLeave(double x, double y)
        {
            base.HandleMouseLeave(x, y);
        }
    }
}
