/*
 * Hosts a CPWindowAdornerContainer view as the single visual child of a WPF Adorner placed over an
 * element. The constructor works out an offset from the owning window's border and immediately
 * measures and arranges the adorner to the adorned element's size. ArrangeOverride then places the
 * container at that offset unless a render transform already supplies it. NativeWindowUtility
 * opens a CPWindow built from a saved window state.
 */
using System;


using System.Windows;

using System.Windows.Media;

using System.Windows.Documents;


namespace Infragistics
{
    public class CPWindowAdornerContainer : CPViewBase
    {
        public CPWindowAdornerContainer(string contextId) : base(contextId)
        { }
    }

    public class CPWindowAdorner : Adorner
    {
        CPWindowAdornerContainer _container = null;

        double _x = 0;

        double _y = 0;
        public CPWindowAdorner(string contextId, FrameworkElement adornedElement)
            : base(adornedElement)
        {
            // The container is both the adorner's only visual child and the view that callers
            // fill, and it is exposed through Container.
            _container = new CPWindowAdornerContainer(contextId);

            _container.Background = null;
            _container.ShouldSteaFocusFromTextEditors = false;
            this.AddVisualChild(_container);

            // Manage Tool Window size and location
            if (!(adornedElement is CPWindowAdornerContainer))
            {
                // The offset is computed only for a window that is not maximized. Otherwise _x and
                // _y stay 0 and the container sits at the adorner's origin.
                CPWindowBase window = CPWindowManager.GetWindowForContext(contextId);
                if (window != null && window.WindowState != WindowState.Maximized)
                {
                    // Passing null translates the element's origin relative to the root of its
                    // visual tree. The left border width is then subtracted from X and the top
                    // border height added to Y.
                    var point = adornedElement.TranslatePoint(new Point(0, 0), null);
                    double height = 0;
                    double width = 0;
                    height = window.BorderThickness.Top;
                    width = window.BorderThickness.Left;
                    _x = point.X - width;
                    _y = point.Y + height;
                }
            }

            // Measuring and arranging here sizes the adorner to the adorned element before any
            // layout pass arrives.
            this.Measure(new Size(adornedElement.ActualWidth, adornedElement.ActualHeight));
            this.Arrange(new Rect(0, 0, adornedElement.ActualWidth, adornedElement.ActualHeight));
        }

        protected override int VisualChildrenCount
        {
            get
            {
                return 1;
            }
        }

        /// <summary>
        /// The index is not checked because VisualChildrenCount is always 1.
        /// </summary>
        protected override Visual GetVisualChild(int index)
        {
            return _container;
        }

        protected override Size MeasureOverride(Size constraint)
        {
            Size newSize = base.MeasureOverride(constraint);
            _container.Measure(newSize);

            return newSize;
        }

        protected override Size ArrangeOverride(Size finalSize)
        {
            double x = _x;
            double y = _y;

            // Double check to see if this popup has a transform. If it does, 
            // then set x and y to 0 so the transform can properly position it
            if (RenderTransform != null)
            {
                // If the transform's offset equals the stored offset, the container is placed at 0
                // on that axis so the offset is not applied twice. Example: _x 8 and a transform
                // with OffsetX 8 arranges the container at x 0.
                var matrix = RenderTransform.Value;

                if (matrix.OffsetX == x)
                {
                    x = 0;
                }

                if (matrix.OffsetY == y)
                {
                    y = 0;
                }
            }

            _container.Arrange(new Rect(x, y, finalSize.Width, finalSize.Height));

            return base.ArrangeOverride(finalSize);
        }

        public CPWindowAdornerContainer Container
        {
            get
            {
                return _container;
            }
        }
    }

    public class NativeWindowUtility
    {
        /// <summary>
        /// Builds the window content from the state, keeps the state on the window and shows it as
        /// a modeless window.
        /// </summary>
        public static void OpenWindow(CPWindowState state)
        {
            CPWindow window = new CPWindow(CPWindowManager.LoadWindowContent(state));
            window.WindowInfoState = state;

            window.Show();
        }
    }
}
