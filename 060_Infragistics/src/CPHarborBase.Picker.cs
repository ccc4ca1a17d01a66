/*
 * Provides a selectable grid cell with a rounded border and a rounded inner container inset on
 * every side. SizeChanged positions the container, then passes its size to
 * LayoutContentInContainer, which subclasses override to place their content.
 */
namespace Infragistics
{
	public class CPPickerCellBase : CPGridViewCellBase
	{
		private CPView _container;
		public CPPickerCellBase(string contextId, string identifier) : base(contextId, identifier)
		{
			PreferredCursor = CPCursors.Clickable;
			SupportsInteractionOpacity = true;
			SetCornerRadius(CurrentTheme.ModalCornerRadius);
			SetBorderColor(CurrentTheme.ForegroundColor.Native);
			_container = new CPView(ContextId);
			AddSubview(_container);
			_container.SetCornerRadius(CurrentTheme.AdornerCornerRadius);
		}
		protected override bool SupportsHighlightBackgroundView { get { return true; } }
		public override void OnSelected()
		{
			base.OnSelected();
			// The border color is set in the constructor, so selection shows the border by setting
			// its width here and hides it by setting it back to zero in OnUnselected.
			SetBorderWidth(CurrentTheme.BorderWidth2);
		}
		public override void OnUnselected()
		{
			base.OnUnselected();
			SetBorderWidth(0);
		}
		protected CPView Container { get { return _container; } }
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			double inset = CurrentTheme.Padding5;
			// Example: a 100 by 60 cell with Padding5 of 5 places the container at (5,5), sized 90
			// by 50.
			double containerW = w - inset * 2;
			double containerH = h - inset * 2;
			MeasureView(_container, inset, inset, containerW, containerH, 1.0);
			LayoutContentInContainer(containerW, containerH);
		}
		protected virtual void LayoutContentInContainer(double w, double h)
		{
		}
	}
}
