/*
 * Carries whether a tooltip should be shown, together with an optional list of custom items; both
 * can be set after construction.
 */
namespace Infragistics
{
    public class TooltipShowingResult
    {
        public bool ShouldShowTooltip { get; set; }
        public CPList CustomItems { get; set; }

        public TooltipShowingResult(bool showTooltip, CPList customItems)
        {
            this.ShouldShowTooltip = showTooltip;
            this.CustomItems = customItems;
        }
    }
}
