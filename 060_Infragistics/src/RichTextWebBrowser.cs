using CefSharp;
using CefSharp.Enums;
using CefSharp.Wpf;
using System;
using System.Diagnostics;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Input;
using System.Windows.Interop;
using System.Windows.Media;

namespace Infragistics
{
    internal class RichTextWebBrowser : WPFWebBrowser
    {
        private bool _invalidateAllPopup;
        private bool _invalidateAllView;
        private Image _image;
        private Size _arrangeSize;
        internal Func<MouseWheelEventArgs, bool> PreProcessMouseWheelCallback;

        protected override void OnImeCompositionRangeChanged(CefSharp.Structs.Range selectedRange, CefSharp.Structs.Rect[] characterBounds)
        {
            base.OnImeCompositionRangeChanged(selectedRange, characterBounds);

            if (this.WpfKeyboardHandler is WpfImeKeyboardHandler wpfImeKeyboardHandler)
            {
                wpfImeKeyboardHandler.ChangeCompositionRange(selectedRange, characterBounds);
            }
        }

        public RichTextWebBrowser(string initialAddress)
            : base(initialAddress)
        {
            this.Paint += (o, e) =>
            {
                // The arranged height is cut to whole DIPs and scaled to pixels before it is
                // compared with the painted bitmap. For example, 300.6 at a scale factor of 1.5
                // gives 450, so a 451-pixel frame is accepted and a 452-pixel one is not. On a
                // mismatch the frame is marked handled, and the next OnPaint of the same kind
                // repaints the whole buffer.
                if (Math.Abs((int)_arrangeSize.Height * DpiScaleFactor - e.Height) > 1) // Make sure the subtle height differences do not result in continue browser reload
                {
                    if (e.IsPopup)
                    {
                        _invalidateAllPopup = true;
                    }
                    else
                    {
                        _invalidateAllView = true;
                    }
                    e.Handled = true;
                }
            };
            // This handler is removed in Dispose(true). The constructor and Dispose must stay
            // paired.
            PresentationSource.AddSourceChangedHandler(this, OnPresentationSourceChanged);
        }

        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();
            // If the template has no Image named PART_image, this clears the field and stops pixel
            // snapping.
            Image = GetTemplateChild("PART_image") as Image;
        }

        private Image Image
        {
            get { return _image; }
            set
            {
                // LayoutUpdated is hooked only when the first image arrives and unhooked when it
                // goes to null. Swapping one image for another keeps exactly one subscription.
                if (value != _image)
                {
                    if (value == null)
                    {
                        LayoutUpdated -= OnLayoutUpdated;
                    }
                    else if (_image == null)
                    {
                        LayoutUpdated += OnLayoutUpdated;
                    }

                    _image = value;
                }
            }
        }

        /// <summary>
        /// Content elements have no visual parent, so they are first walked up through the logical
        /// tree. Returns null for a null element.
        /// </summary>
        internal static DependencyObject GetRootVisual(DependencyObject element)
        {
            // get LogicalParent or VisualParent
            while (element is System.Windows.ContentElement)
            {
                element = LogicalTreeHelper.GetParent(element);
            }

            // get VisualParent or TemplatedParent
            for (DependencyObject parent; element != null; element = parent)
            {
                parent = VisualTreeHelper.GetParent(element);

                if (parent == null)
                {
                    return element;
                }
            }

            return null;
        }

        internal static bool AreClose(double value1, double value2)
        {
            // The equality check comes first so that two equal infinities count as close, since
            // their difference is NaN.
            if (value1 == value2)
            {
                return true;
            }
            return ((Math.Abs(value1 - value2) < 1E-10));
        }

        /// <summary>
        /// LayoutUpdated fires after every layout pass in the window, so snapping reruns whenever
        /// the image may have moved.
        /// </summary>
        private void OnLayoutUpdated(object sender, EventArgs e)
        {
            UpdateElementOffset(_image);
        }

        private void UpdateElementOffset(FrameworkElement descendant)
        {
            // This method calculates the offset required to ensure that the element
            // is aligned on an integer offset in device pixels.

            // Locate the RootVisual and PresentationSource
            UIElement rootVisual = (GetRootVisual(descendant) as UIElement);
            if (rootVisual == null)
            {
                return;
            }
            HwndSource presentationSource = (PresentationSource.FromVisual(descendant) as HwndSource);
            if (presentationSource == null)
            {
                return;
            }

            // Map (0,0) to PresentationSource and snap it to whole pixels.
            Point targetPoint = new Point();
            try
            {
                GeneralTransform targetPointTransform = descendant.TransformToAncestor(rootVisual);
                if (targetPointTransform == null)
                {
                    return;
                }
                targetPoint = targetPointTransform.Transform(targetPoint);
            } // CATCH (all exceptions)
            catch
            {
                // This method is called from the LayoutUpdated event, which can happen
                // during a parent's Measure/Arrange pass (ex. expanding an Expander control).
                // Which results in the "Cannot call TransformToAncestor during a layout pass" 
                // exception
                return;
            }

            // At 150% scaling, an origin at 10.3 DIPs maps to 15.45 pixels. That rounds to 15,
            // giving dx = -0.45.
            Matrix toDevice = presentationSource.CompositionTarget.TransformToDevice;
            Matrix toTop = presentationSource.CompositionTarget.TransformFromDevice;
            targetPoint = toDevice.Transform(targetPoint);

            // Calculate the required offset for X and Y
            double dx = Math.Round(targetPoint.X) - targetPoint.X;
            double dy = Math.Round(targetPoint.Y) - targetPoint.Y;

            // Determine if we need to adjust for X or Y
            bool isXClose = !AreClose(dx, 0);
            bool isYClose = !AreClose(dy, 0);

            if (!isXClose && !isYClose)
            {
                // No offset adjust needed
                return;
            }

            // Determine if there is a delta on the element's existing RenderTransform
            // so we can combine the two transforms into a single operation.
            TranslateTransform ourTransform = (descendant.RenderTransform as TranslateTransform);

            // Get our transform relative to the top-left of the RootVisual
            Transform additionalOffset = VisualTreeHelper.GetTransform(descendant);

            // If there is an existing offset, transform our target point with the 
            // inverse of that offset so we get a final transform which combines any
            // offset we are modifying and the additional offset
            if ((ourTransform != null) && (additionalOffset != null))
            {
                // Figure out the translation of the local coordinates relative to the root visual by
                // taking the inverse of the additionalOffset and applying it to 0,0
                try
                {
                    // The point is recomputed from the origin with the current translation
                    // removed. This makes the new offset replace the old one instead of stacking
                    // on it.
                    targetPoint = new Point(0, 0);
                    targetPoint = additionalOffset.Inverse.Transform(targetPoint);
                    GeneralTransform transform = descendant.TransformToAncestor(rootVisual);
                    if (transform == null)
                    {
                        return;
                    }
                    targetPoint = transform.Transform(targetPoint);
                }
                catch (InvalidOperationException)
                {
                    return;
                }
                targetPoint = toDevice.Transform(targetPoint);
            }

            // Rounding happens in device pixels, and the result is then mapped back to DIPs.
            targetPoint.X = Math.Round(targetPoint.X);
            targetPoint.Y = Math.Round(targetPoint.Y);
            targetPoint = toTop.Transform(targetPoint);

            // The snapped root point is mapped back into the element's local space, which yields
            // the translation to apply.
            GeneralTransform targetPointTransform2 = rootVisual.TransformToDescendant(descendant);
            if (targetPointTransform2 == null)
            {
                return;
            }
            targetPoint = targetPointTransform2.Transform(targetPoint);
            if ((ourTransform != null) && (additionalOffset != null))
            {
                targetPoint = additionalOffset.Transform(targetPoint);
            }

            double x = targetPoint.X;
            double y = targetPoint.Y;

            // Determine if we still need to make an adjustment
            if (ourTransform != null)
            {
                isXClose = !AreClose(x, ourTransform.X);
                isYClose = !AreClose(y, ourTransform.Y);
            }

            // A zero offset removes the transform instead of keeping a no-op TranslateTransform.
            if (!((x == 0) && (y == 0)))
            {
                // A sealed transform cannot be modified, so it is replaced.
                if ((ourTransform == null) || ourTransform.IsSealed)
                {
                    // If our offset position hasn't been calculated yet, or if an external source
                    // has modified the RenderTransform and sealed it, we need to create a new transform.
                    ourTransform = new TranslateTransform(x, y);
                    descendant.RenderTransform = ourTransform;
                }
                else if (isXClose || isYClose)
                {
                    // We only want to adjust the values that need adjusting
                    if (isXClose)
                    {
                        ourTransform.X = x;
                    }
                    if (isYClose)
                    {
                        ourTransform.Y = y;
                    }
                }
            }
            else if (ourTransform != null)
            {
                // ClearValue doesn't work here because it will clear a value that was explicitly set
                // on the property even though that value is the same as the default value.  That 
                // scenario really only happens in Xaml, but you'll see setting a property to its default 
                // value work in code all the time so I've used it here to be sure it works in all cases.
                descendant.RenderTransform = null;
            }
        }

        /// <summary>
        /// This runs inline when already on the UI thread, so callers must not assume deferral.
        /// Otherwise it is queued at DataBind priority. Once dispatcher shutdown has started, the
        /// action is dropped.
        /// </summary>
        private void RunAsync(System.Action action)
        {
            if (Dispatcher.CheckAccess())
            {
                action();
            }
            else
            {
                if (!Dispatcher.HasShutdownStarted)
                {
                    Dispatcher.BeginInvoke(
                        action,
                        System.Windows.Threading.DispatcherPriority.DataBind);
                }
            }
        }

        protected override void OnCursorChange(IntPtr handle, CursorType type, CefSharp.Structs.CursorInfo customCursorInfo)
        {
            // If we receive an OnCursorChanged signal for CEF and it's for the 'None' cursor type we can safely ignore it,
            // the None cursor type is typically sent when animated cursors are enabled.
            if (type == CursorType.Pointer)
            {
                // ClearValue touches a dependency property, which must happen on the dispatcher
                // thread. Clearing the local value lets the inherited cursor apply.
                RunAsync(() => ClearValue(CursorProperty));
            }
            else
            {
                base.OnCursorChange(handle, type, customCursorInfo);
            }
        }

        private void OnPresentationSourceChanged(object sender, SourceChangedEventArgs e)
        {
            // When the control moves into a new window, CEF is told to re-query the view size.
            // This is skipped for a removed source, after disposal, before the browser exists and
            // for an empty view rect.
            if (e.NewSource != null)
            {
                if (!IsDisposed)
                {
                    if (IsBrowserInitialized)
                    {
                        var rect = GetViewRect();

                        if (rect.Width <= 0 || rect.Height <= 0)
                        {
                            return;
                        }

                        var browser = GetBrowser();
                        if (browser != null)
                        {
                            var host = browser.GetHost();
                            if (host != null)
                            {
                                host.WasResized();
                            }
                        }
                    }

                }
            }

        }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                PresentationSource.RemoveSourceChangedHandler(this, OnPresentationSourceChanged);
            }
            base.Dispose(disposing);
        }

        protected override void OnMouseDown(MouseButtonEventArgs e)
        {
            // When the control is not focusable, plain mouse clicks are swallowed. Mouse events
            // promoted from a stylus still get through.
            if (!Focusable && e.StylusDevice == null)
            {
                return;
            }

            base.OnMouseDown(e);
        }

        protected override void OnMouseUp(MouseButtonEventArgs e)
        {
            if (!Focusable && e.StylusDevice == null)
            {
                return;
            }

            base.OnMouseUp(e);
        }

        protected override void OnMouseWheel(MouseWheelEventArgs e)
        {
            // If the callback returns true, the wheel event is consumed. A null callback or a
            // false result falls through to normal scrolling.
            if (PreProcessMouseWheelCallback?.Invoke(e) is true)
            {
                return;
            }
            base.OnMouseWheel(e);
        }

        protected override void OnPaint(bool isPopup, CefSharp.Structs.Rect dirtyRect, IntPtr buffer, int width, int height)
        {
            // Each full-invalidate flag is consumed once, so only the next paint of that kind is
            // widened to the whole buffer.
            bool shouldInvalidate = isPopup ? _invalidateAllPopup : _invalidateAllView;
            if (shouldInvalidate)
            {
                if (isPopup)
                {
                    _invalidateAllPopup = false;
                }
                else
                {
                    _invalidateAllView = false;
                }
                dirtyRect = new CefSharp.Structs.Rect(0, 0, width, height);
            }

            base.OnPaint(isPopup, dirtyRect, buffer, width, height);
        }

        protected override Size ArrangeOverride(Size arrangeBounds)
        {
            // This is stored for the height check in the Paint handler.
            this._arrangeSize = arrangeBounds;
            return base.ArrangeOverride(arrangeBounds);
        }

        [Conditional("DEBUG_CEFSHARP_RENDER")]
        private static void Output(string message, params object[] args)
        {
        }
    }
}
