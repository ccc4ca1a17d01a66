/*
 * A panel base class whose WPF measure and arrange passes call the overridable MeasureChildren and
 * LayoutChildren hooks. Children added through AddSubview get CPLayoutParams attached via
 * CPViewCore. MeasureChild records sizes in those params, and LayoutChild arranges a child from
 * them at a given percent. The panel also offers collapsing visibility, raising itself among its
 * siblings, background color accessors, and rendering itself to a bitmap.
 */
using System.Windows.Controls;
using System.Windows;
using System.Windows.Media;
using Infragistics;
using System.Windows.Media.Imaging;

namespace System.Windows.Controls
{
	public class NativePanel : InteractivePanel
	{
		public NativePanel(string contextId)
		 : base (contextId)
		{
		}
		public virtual void MeasureChildren(double w, double h)
		{
		}
		protected override Size MeasureOverride(Size availableSize)
		{
			MeasureChildren(availableSize.Width, availableSize.Height);
			// Reports the full available size as its desired size, whatever its children need.
			return availableSize;
		}

		protected override Size ArrangeOverride(Size finalSize)
		{
			LayoutChildren();
			return finalSize;
		}
		protected virtual void LayoutChildren()
		{
		}
		public virtual CPLayoutParams GetParams(UIElement view)
		{
			return null;
		}
        public UIElement GetParent()
        {
            return (UIElement)Parent;
        }

        public int GetChildCount()
        {
            return Children.Count;
        }
        public UIElement GetChildAt(int index)
        {
            return Children[index];
        }

		public void LayoutChild(UIElement child, CPLayoutParams p, double percent)
		{
			// The rectangle and the opacity are both read from the params at the same percent.
			child.Arrange(new Rect(p.GetX(percent), p.GetY(percent), p.GetW(percent), p.GetH(percent)));
			double newOpacity = p.GetOpacity(percent);
			// Opacity is assigned only when the params report that the stored value changed.
			bool changed = p.StoreCurrentOpacity(newOpacity);
			if (changed)
			{
				child.Opacity = newOpacity;
			}
		}
		public void LayoutChildRecursive(UIElement child, CPLayoutParams p, double percent)
		{
            this.LayoutChild(child, p, percent);
        }
		private bool _actuallyHidden = false;
		public virtual void SetBackgroundColor(Windows.Media.Color color)
		{
			Background = new Windows.Media.SolidColorBrush(color);
		}
		/// <summary>
		/// A missing background is replaced by an all-zero color brush before being read. The cast
		/// relies on Background being a SolidColorBrush.
		/// </summary>
		public virtual Windows.Media.Color GetBackgroundColor()
		{
			if (Background == null)
			{
				Background = new Windows.Media.SolidColorBrush(ColorUtility.CreateNativeColor(0, 0, 0, 0));
			}
			return (Background as Windows.Media.SolidColorBrush).Color;
		}

		public virtual void AddSubview(UIElement subView)
		{
			// The fresh params are what MeasureChild and LayoutChild later read back through
			// CPViewCore.GetLayoutInfo.
			CPViewCore.SetLayoutInfo(subView, new CPLayoutParams());
			Children.Add(subView);
		}
		public virtual void RemoveSubview(UIElement subView)
		{
			Children.Remove(subView);
		}


		protected void MeasureChild(UIElement elem, double x, double y, double w, double h, double opacity)
		{
		}
		/// <summary>
		/// Stores the size in the child's params, fixes a FrameworkElement's Width and Height to
		/// it, then measures with that same size.
		/// </summary>
		protected void MeasureChild(UIElement elem, double w, double h)
		{
            CPViewCore.GetLayoutInfo(elem).StoreMeasureSize(w, h);
            if (elem is FrameworkElement)
            {
                (elem as FrameworkElement).Width = w;
                (elem as FrameworkElement).Height = h;
            }
			elem.Measure(new Size(w, h));
		}

		/// <summary>
		/// Z-order counter for this panel's children. It starts at 1000 and only grows.
		/// </summary>
		private int _currentZIndex = 1000;
		public bool IsHidden
		{
			get
			{
				return _actuallyHidden;
			}
			set
			{
				_actuallyHidden = value;
				Visibility = value ? Visibility.Collapsed : Visibility.Visible;
				OnIsHiddenChanged(_actuallyHidden);
			}
		}
		protected virtual void OnIsHiddenChanged(bool value)
		{

		}
		/// <summary>
		/// Each call bumps the parent's counter, so the sibling raised most recently has the
		/// highest index: 1001, then 1002, and so on. Without a NativePanel parent, index 1000 is
		/// used.
		/// </summary>
		public void BringToFront()
		{
			NativePanel parent = GetParent() as NativePanel;
			int newIndex = 1000;
			if (parent != null)
			{
				parent._currentZIndex++;
				newIndex = parent._currentZIndex;
			}
			if (Panel.GetZIndex(this) != newIndex)
			{
				Panel.SetZIndex(this, newIndex);
			}
		}

		public virtual void CalculateSizeToFit()
		{
		}
		public virtual double GetCalculatedWidth()
		{
			return DesiredSize.Width;
		}
		public virtual double GetCalculatedHeight()
		{
			return DesiredSize.Height;
		}

		/// <summary>
		/// Arranges itself at its params' rectangle at percent 1. The first 1x1 arrange makes the
		/// second one differ, so it is not skipped as unchanged. It then draws itself through a
		/// VisualBrush scaled 2x at 96 DPI, so a 200x100 panel gives a 400x200 pixel bitmap.
		/// </summary>
		public BitmapSource CaptureImage()
		{
			CPLayoutParams li = CPViewCore.GetLayoutInfo(this);

			double width = li.GetW(1);
			double height = li.GetH(1);
			Arrange(new Rect(1,1,1,1));
			Arrange(new Rect(li.GetX(1), li.GetY(1), width, height));

			float dpi = (float)(96d);
			float scaleBy = 2;
			var bmp = new RenderTargetBitmap((int)(width * scaleBy), (int)(height * scaleBy), dpi, dpi, PixelFormats.Pbgra32);
			var dv = new DrawingVisual();
			using (DrawingContext context = dv.RenderOpen())
            {
            	VisualBrush tb = new VisualBrush(this);
            	tb.TileMode = TileMode.None;
            	tb.Stretch = Stretch.None;
            	tb.AlignmentX = AlignmentX.Left;
            	tb.AlignmentY = AlignmentY.Top;
            	context.PushTransform(new ScaleTransform(scaleBy, scaleBy));
	            context.DrawRectangle(tb, null, new Rect(new Point(), new Size(width, height)));
            }
            bmp.Render(dv);
            return bmp;
		}
	}
}
