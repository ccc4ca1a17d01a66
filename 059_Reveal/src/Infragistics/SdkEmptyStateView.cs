/*
 * Empty-state view that can show an SDK image icon. An SdkImageIcon gets an SdkImageIconView, and
 * any other icon falls back to the base view. SdkDashboardView builds it with either a host image
 * or the built-in icon.
 */
using Reveal.Sdk.Core;
using Infragistics.Controls.Primitives;
using System.Windows.Controls;

namespace Infragistics
{
    internal class SdkEmptyStateView : CPEmptyStateView
    {
        public SdkEmptyStateView(string contextId, Infragistics.PathIcon icon, string mainTitle, string subTitle) : base(contextId, icon, mainTitle, subTitle) {

        }

        protected override PathIconView CreateIconView(PathIcon icon) 
        {
            if(icon is SdkImageIcon)
            {
                SdkImageIconView view = new SdkImageIconView(ContextId);
                view.SetIcon(icon);
                return view;
            }
            return base.CreateIconView(icon);
        }
    }
}
