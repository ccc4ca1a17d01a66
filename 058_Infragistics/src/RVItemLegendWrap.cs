/*
 * Lays out a flow panel that mirrors the items of the nearest ItemLegend above it and places the
 * copies left to right, wrapping them into rows. On the first measure it walks up the visual tree
 * to find that legend and copies each item as a new ContentControl with the same template and
 * content. It also subscribes to the legend's Children collection so that later adds, removes,
 * replacements and resets are repeated at the same indexes. Measure and arrange both run
 * ProcessBoundsForWidth, which fills rows and gives an empty rect to any item that would pass the
 * available height.
 */
using System;
using System.Collections.Specialized;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Infragistics
{
    public class RVItemLegendWrap : Panel
    {
        /// <summary>
        /// PropertyUpdatedOverride compares against this constant, so it has to match the name
        /// registered for LegendProperty.
        /// </summary>
        internal const string LegendPropertyName = "Legend";

        public RVItemLegendWrap()
        {
        }

        /// <summary>
        /// The change callback moves the CollectionChanged subscription from the old legend to the
        /// new one and then tries the initial copy.
        /// </summary>
        public static readonly DependencyProperty LegendProperty =
            DependencyProperty.Register(
                "Legend",
                typeof(Infragistics.Reveal.Controls.Charts.ItemLegend),
                typeof(RVItemLegendWrap),
                new PropertyMetadata(null, (sender, e) =>
                {
                    ((RVItemLegendWrap)sender).RaisePropertyChanged("Legend", e.OldValue, e.NewValue);
                }));

        public Infragistics.Reveal.Controls.Charts.ItemLegend Legend
        {
            get => (Infragistics.Reveal.Controls.Charts.ItemLegend)this.GetValue(LegendProperty);
            set => this.SetValue(LegendProperty, value);
        }

        private void RaisePropertyChanged(string legendPropertyName, object oldValue, object newValue)
        {
            PropertyUpdatedOverride(legendPropertyName, oldValue, newValue);
        }

        private void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            if (propertyName == RVItemLegendWrap.LegendPropertyName)
            {
                // Unhooking the old legend stops its collection changes from being mirrored here.
                if (oldValue != null)
                { (oldValue as Infragistics.Reveal.Controls.Charts.ItemLegend).Children.CollectionChanged -= Legend_ChildrenChanged; }

                if (newValue != null)
                {
                    (newValue as Infragistics.Reveal.Controls.Charts.ItemLegend).Children.CollectionChanged += Legend_ChildrenChanged;

                    // This copies items only if no initial copy has been made yet.
                    this.EnsureInitialContent();
                }
            }
        }

        /// <summary>
        /// The nearest ItemLegend ancestor wins. Setting Legend fires the callback, which calls
        /// EnsureInitialContent again. That inner call does the copy, so the outer call then finds
        /// _hasInitialContent set. If no ancestor exists yet, the search runs again on the next
        /// measure.
        /// </summary>
        private void EnsureLegend()
        {
            if (Legend == null)
            {
                DependencyObject parent = VisualTreeHelper.GetParent(this);
                while (parent != null)
                {
                    if (parent is Infragistics.Reveal.Controls.Charts.ItemLegend)
                    {
                        Legend = (Infragistics.Reveal.Controls.Charts.ItemLegend)parent;
                        break;
                    }
                    parent = VisualTreeHelper.GetParent(parent);
                }
            }
        }

        private bool _hasInitialContent;

        /// <summary>
        /// Each child is measured against the full constraint. The result is the union of the
        /// placed rects, which always starts at the origin.
        /// </summary>
        protected override Size MeasureOverride(Size constraint)
        {
            this.EnsureInitialContent();

            foreach (UIElement child in Children)
            {
                child.Measure(constraint);
            }

            Rect desired = new Rect(0, 0, 0, 0);

            // Items dropped for lack of height come back as Rect.Empty and add nothing to the
            // size.
            this.ProcessBoundsForWidth(constraint.Width, constraint.Height, (r, i) =>
            {
                if (!r.IsEmpty)
                {
                    desired = Rect.Union(desired, r);
                }
            });

            return desired.Size;
        }

        /// <summary>
        /// Returns true if initial content was just copied from the Legend during this call.
        /// </summary>
        private bool EnsureInitialContent()
        {
            this.EnsureLegend();

            if (!_hasInitialContent && Legend != null)
            {
                _hasInitialContent = true;

                foreach (UIElement child in Legend.Children)
                {
                    // New ContentControls are made because the legend's own children already have
                    // a visual parent. A child that is not a ContentControl makes the cast throw.
                    var newChild = CloneItem((ContentControl)child);
                    Children.Add(newChild);
                }

                return true;
            }
            return false;
        }

        private void Legend_ChildrenChanged(object sender, System.Collections.Specialized.NotifyCollectionChangedEventArgs e)
        {
            // If this call did the initial copy, that copy already includes the change, so
            // applying it again would duplicate items.
            if (this.EnsureInitialContent())
            {
                return;
            }

            switch (e.Action)
            {
                case System.Collections.Specialized.NotifyCollectionChangedAction.Add:
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            var newChild = CloneItem((ContentControl)e.NewItems[i]);
                            // Inserting at the same index only works while the copies match the
                            // legend's children one to one.
                            Children.Insert(e.NewStartingIndex + i, newChild);
                        }
                    }
                    break;

                case System.Collections.Specialized.NotifyCollectionChangedAction.Remove:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            // Removing at one fixed index works because each removal shifts the
                            // next old item into that slot. Two items removed at index 3 means
                            // RemoveAt(3) twice.
                            Children.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    break;

                case System.Collections.Specialized.NotifyCollectionChangedAction.Replace:
                    if (e.OldItems != null)
                    {
                        for (int i = 0; i < e.OldItems.Count; i++)
                        {
                            Children.RemoveAt(e.OldStartingIndex);
                        }
                    }
                    if (e.NewItems != null)
                    {
                        for (int i = 0; i < e.NewItems.Count; i++)
                        {
                            var newChild = CloneItem((ContentControl)e.NewItems[i]);
                            Children.Insert(e.NewStartingIndex + i, newChild);
                        }
                    }
                    break;

                case System.Collections.Specialized.NotifyCollectionChangedAction.Reset:
                    // A reset rebuilds all copies from the legend's current children.
                    Children.Clear();
                    foreach (UIElement child in Legend.Children)
                    {
                        var newChild = CloneItem((ContentControl)child);
                        Children.Add(newChild);
                    }
                    break;
                // Moves are ignored, so the copies keep their previous order.
                case System.Collections.Specialized.NotifyCollectionChangedAction.Move:
                    break;
            }
        }

        private ContentControl CloneItem(ContentControl contentControl)
        {
            return new ContentControl
            {
                ContentTemplate = contentControl.ContentTemplate,
                Content = contentControl.Content
            };
        }

        protected override Size ArrangeOverride(Size finalSize)
        {
            Rect actual = new Rect(0, 0, 0, 0);

            this.ProcessBoundsForWidth(finalSize.Width, finalSize.Height, (r, i) =>
            {
                if (!r.IsEmpty)
                {
                    Children[i].Arrange(r);
                    actual = Rect.Union(actual, r);
                }
                else
                {
                    // Dropped items are arranged to a zero rect so they take no space and stay
                    // invisible.
                    Children[i].Arrange(new Rect(0, 0, 0, 0));
                }
            });

            return actual.Size;
        }

        /// <summary>
        /// Values within 1e-10 count as equal. So 100.00000000001 is not greater than 100, and an
        /// item that fits up to rounding stays on its row.
        /// </summary>
        private bool AreClose(double value1, double value2)
        {
            if (value1 == value2)
                return true;

            double num = value1 - value2;

            return (Math.Abs(num) < (1e-10));
        }

        private bool GreaterThan(double x, double y)
        {
            return (x > y && !this.AreClose(x, y));
        }

        /// <summary>
        /// Rows are filled left to right, and each row is as tall as its tallest item. For example,
        /// with width 100, three items of 40 by 20 and maxHeight 30, the first two sit at (0,0) and
        /// (40,0). The third would end at 120, so it wraps to (0,20). Its bottom at 40 passes 30,
        /// so it gets Rect.Empty.
        /// </summary>
        private void ProcessBoundsForWidth(double width, double maxHeight, Action<Rect, int> action)
        {
            double startX = 0, startY = 0;
            int itemsInRow = 0;
            double itemLineMaxHeight = 0;

            for (int i = 0; i < Children.Count; i++)
            {
                bool forceSkip = false;
                Rect bounds = new Rect(this.Children[i].DesiredSize);

                // The itemsInRow check keeps the very first item from wrapping. An item wider than
                // the whole width still ends up at x = 0, because wrapping from an empty row adds
                // zero height.
                if (this.GreaterThan(startX + bounds.Width, width) && itemsInRow > 0)
                {
                    startY += itemLineMaxHeight;
                    itemLineMaxHeight = 0;
                    startX = 0;
                }

                // With an infinite height, as in an unconstrained measure, no item is ever
                // dropped.
                if (maxHeight >= 0)
                {
                    if (this.GreaterThan(bounds.Height + startY, maxHeight))
                    {
                        forceSkip = true;
                        bounds = Rect.Empty;
                    }
                }

                if (!forceSkip)
                {
                    itemsInRow++;
                    Rect r_b = new Rect(startX, startY, bounds.Width, bounds.Height);

                    startX += bounds.Width;
                    itemLineMaxHeight = (bounds.Height > itemLineMaxHeight) ? bounds.Height : itemLineMaxHeight;

                    action(r_b, i);
                }
                else
                {
                    action(bounds, i);
                }
            }
        }
    }
}
