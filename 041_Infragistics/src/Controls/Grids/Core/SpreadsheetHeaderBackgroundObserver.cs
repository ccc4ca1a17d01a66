/*
 * Turns change notifications from a header scroll region and the objects around it into one
 * repaint callback. The base hooks the region at construction and Dispose unhooks it. In between,
 * each notification is matched by property name and by the object that raised it, and only
 * matching pairs invoke the callback.
 */
namespace Infragistics.Controls.Grids.Core
{
    using Infragistics;
    using Infragistics.Controls.Grids;
    using System;
    using System.Runtime.CompilerServices;

    internal class SpreadsheetHeaderBackgroundObserver : SpreadsheetScrollRegionLayerObserver
    {
        private Action _invalidate;

        internal SpreadsheetHeaderBackgroundObserver(SpreadsheetScrollRegion rowOrColumn, Action invalidate) : base(rowOrColumn)
        {
            base.Hook(rowOrColumn);
            this._invalidate = invalidate;
        }

        public override void Dispose()
        {
            base.Unhook(base._scrollRegion);
        }

        /// <summary>
        /// A name counts only when it comes from the expected sender, so the same name raised by an
        /// unrelated object is ignored.
        /// </summary>
        protected override void OnSubObjectPropertyChanged(object sender, string property, object extraInfo)
        {
            bool flag = false;
            // A null property name becomes "" and is treated like an Offset change, but only when
            // the region's ScrollInfo raises it.
            string str = property ?? "";
            switch (str)
            {
                case "":
                case "Offset":
                    if (sender == base._scrollRegion.ScrollInfo)
                    {
                        flag = true;
                    }
                    break;

                case "Add":
                case "Remove":
                case "Replace":
                case "Move":
                case "Reset":
                    // Collection actions count when they come from the positions collection or
                    // from any source the region reports as holding selected items.
                    if ((sender == base._scrollRegion.ActualItemPositions) || base._scrollRegion.IsSelectedItemsSource(sender))
                    {
                        flag = true;
                    }
                    break;

                case "ActiveSelection":
                case "HotTrackedIndex":
                case "ActualItemPositions":
                case "SelectionMode":
                case "ResourceProvider":
                    if (sender == base._scrollRegion)
                    {
                        flag = true;
                    }
                    break;

                case "ResourceVersion":
                    if (sender == base._scrollRegion.ResourceProvider)
                    {
                        flag = true;
                    }
                    break;
            }
            if (flag)
            {
                this._invalidate();
            }
        }

        /// <summary>
        /// Forwards a listener-shaped call (owner, sender, property, extra) to the given observer's
        /// instance handler.
        /// </summary>
        private static void OnSubObjectPropertyChanged(SpreadsheetHeaderBackgroundObserver panel, object sender, string property, object extraInfo)
        {
            panel.OnSubObjectPropertyChanged(sender, property, extraInfo);
        }
    }
}
