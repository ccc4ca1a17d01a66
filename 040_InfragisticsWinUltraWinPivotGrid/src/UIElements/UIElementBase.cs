using System;
using System.Drawing;
using System.Windows.Forms;
using Infragistics.Win.UltraWinPivotGrid.Internal;
using Infragistics.Shared;
using Infragistics.Olap.Core.Data;
using Infragistics.Olap;

namespace Infragistics.Win.UltraWinPivotGrid.UIElements
{
	/// <summary>
	/// This is the base class for all PivotGrid UI element classes. 
	/// Contains helper methods for hot tracking, styling, images and
	/// positioning of child elements.
	/// </summary>
	public class UIElementBase : UIElement
	{
		#region Constructor

		/// <summary>
		/// Contructor.
		/// </summary>
		/// <param name="parent"></param>
		public UIElementBase(UIElement parent) : base(parent) { }

		#endregion Constructor

		#region PivotGrid

		/// <summary>
		/// The UltraPivotGrid that this element is within.
		/// </summary>
		public virtual UltraPivotGrid PivotGrid
		{
			get { return this.Control as UltraPivotGrid; }
		}

		#endregion PivotGrid


		#region Mouse Interaction/Hot Tracking.

		/// <summary>
		/// Returns true if the mouse is hovering over the element.
		/// </summary>
		internal bool IsHotTracking
		{
			get
			{
				// A null grid or a grid whose data source is updating never reports hot tracking,
				// even if a stale context is still set on it.
				UltraPivotGrid grid = this.PivotGrid;

				if (grid == null || grid.IsDataSourceUpdating)
					return false;

				object hotTrackContext = grid.HotTrackContext;

				// A null context never matches, so elements whose HotTrackContext is null never
				// report hot tracking.
				return hotTrackContext != null && this.HotTrackContextEquals(hotTrackContext);
			}
		}

		/// <summary>
		/// Returns true if the element is in a situation where its UI actions can be read by
		/// the user (ie, it has a Control and the Control is not updating).
		/// </summary>
		internal bool UIActive
		{
			get
			{
				UltraPivotGrid pivotGrid = this.PivotGrid;

				// Both update and initialization of the data source suppress hot tracking changes,
				// so no context is set or cleared during either.
				return pivotGrid != null && !pivotGrid.IsDataSourceUpdating && !pivotGrid.IsDataSourceInitializing;
			}
		}

		/// <summary>
		/// If we have a Control, update its HotTrackContext.
		/// </summary>
		protected override void OnMouseEnter()
		{
			base.OnMouseEnter();

			UltraPivotGrid grid = this.PivotGrid;

			// We need a ContextGrid because we need to tell Control.HotTrackContext
			if (grid == null)
				return;

			// While the grid is not UIActive the grid's HotTrackContext is left untouched, so an
			// enter during a data source update is never recorded.
			if (!this.UIActive)
				return;

			// Assigning replaces any previous element's context; only one element at a time can be
			// hot on the grid.
			grid.HotTrackContext = this.HotTrackContext;

			this.OnHotTrackingStatusChanged(true);

			// Give our parent a chance to react to the change in our HotTrackStatus.
			if (this.parentElement != null)
			{
				// The parent re-positions its children without invalidating them, then repaints
				// itself once.
				this.parentElement.DirtyChildElements(false);
				
				this.parentElement.Invalidate(false);
			}
		}

		/// <summary>
		/// If we have a Control, remove its HotTrackContext.
		/// </summary>
		protected override void OnMouseLeave()
		{
			base.OnMouseLeave();

			UltraPivotGrid grid = this.PivotGrid;

			// We need a ContextGrid because we need to tell Control.HotTrackContext
			if (grid == null)
				return;

			if (!this.UIActive)
				return;

			// Clearing unconditionally means leaving any element removes the hot context, even one
			// set by a different element entered since.
			grid.HotTrackContext = null;

			this.OnHotTrackingStatusChanged(false);

			// Give our parent a chance to react to the change in our HotTrackStatus.
			if (this.parentElement != null)
			{
				// Here this element's own children are dirtied and invalidated, unlike on enter
				// where the parent's children are dirtied.
				this.DirtyChildElements(true);
				this.parentElement.Invalidate(false);
			}
		}

		/// <summary>
		/// Allows derived elements to react when hot tracking changes.
		/// </summary>
		/// <param name="isHotTracking"></param>
		internal virtual void OnHotTrackingStatusChanged(bool isHotTracking)
		{

		}

		/// <summary>
		/// The HotTrackContext to set the Grid's HotTrackContext to when the mouse is over the element.
		/// </summary>
		protected internal virtual object HotTrackContext
		{
			get { return null; }
		}

		/// <summary>
		/// Returns true if the value equals this elements HotTrackContext.
		/// </summary>
		/// <param name="value"></param>
		/// <returns></returns>
		internal virtual bool HotTrackContextEquals(object value)
		{
			// object.Equals treats two nulls as equal, but IsHotTracking rejects a null context
			// before calling this.
			return object.Equals(value, this.HotTrackContext);
		}

		#endregion Mouse Interaction/Hot Tracking

		#region AppStyling

		/// <summary>
		/// Obtains the resolved UIRole applied for this UIElement
		/// </summary>
		public override Infragistics.Win.AppStyling.UIRole UIRole
		{
			get
			{
				UltraPivotGrid control = this.PivotGrid;

				if (control == null)
					return null;

				string roleName = this.UIRoleName;

				// An element with no role id yields an empty name and so gets no role.
				if (string.IsNullOrEmpty(roleName) == false &&
					control.ComponentRole != null)
				{
					return control.ComponentRole.GetRole(roleName);
				}

				return null;
			}
		}

		/// <summary>
		/// Gets the enumerated uirole for this element.
		/// </summary>
		internal virtual StyleUtils.Role? UIRoleID
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// Returns the name of the given UIRole role
		/// </summary>
		public string UIRoleName
		{
			get
			{
				StyleUtils.Role? role = this.UIRoleID;
				if (role == null)
					return string.Empty;

				return StyleUtils.ToRoleName(role.Value);
			}
		}
		#endregion //AppStyling

		#region Image / related

		/// <summary>
		/// Gets the image from the current appearance if applicable.
		/// </summary>
		internal Image Image
		{
			get
			{
				AppearanceData appearance = new AppearanceData();
				// Only the flag bit passed here is requested from InitAppearance, so the
				// appearance is resolved just for the image.
				AppearancePropFlags flags = (AppearancePropFlags)0x100;

				this.InitAppearance(ref appearance, ref flags);

				// A non-Image value in the appearance, such as an image list index, gives null
				// here.
				return appearance.Image as Image;
			}
		}

		/// <summary>
		/// Returns true if the element has an associated image.
		/// </summary>
		internal bool HasImage
		{
			get { return this.Image != null; }
		}

		/// <summary>
		/// Adds an image element based on the current appearance.
		/// </summary>
		/// <param name="control"></param>
		/// <param name="recycled"></param>
		/// <param name="image">The image to use.</param>
		internal void AddImageElement(UltraPivotGrid control, UIElementsCollection recycled, Image image)
		{
			AddImageElement(this, control, recycled, image);
		}

		/// <summary>
		/// Adds an image element based on the current appearance.
		/// </summary>
		/// <param name="element"></param>
		/// <param name="control"></param>
		/// <param name="recycled"></param>
		/// <param name="image">The image to use.</param>
		internal static void AddImageElement(UIElement element, UltraPivotGrid control, UIElementsCollection recycled, Image image)
		{
			// A null image adds nothing and leaves the recycled collection unchanged.
			if (image == null)
				return;

			// Try to find an existing element of the same type - we want to reduce collection allocations.
			ImageUIElement imageUIElement = Recycle(recycled, typeof(ImageUIElement)) as ImageUIElement;

			if (imageUIElement == null)
				imageUIElement = new ImageUIElement(element, (Image)null);

			// The image fills the whole element rect and is scaled only when either dimension
			// exceeds it.
			imageUIElement.Image = image;
			imageUIElement.Rect = element.Rect;
			imageUIElement.Scaled = image.Size.Width > imageUIElement.Rect.Width ||
									image.Size.Height > imageUIElement.Rect.Height;

			element.ChildElements.Add(imageUIElement);
		}

		/// <summary>
		/// Tries to add an image to the ChildElements of this element, if it has one.
		/// </summary>
		/// <param name="image"></param>
		/// <returns>True, if an image has been set.</returns>
		protected virtual bool AddImageElement(out Image image)
		{
			image = null;

			return false;
		}

		/// <summary>
		/// Returns true if the element supports gestures.
		/// </summary>
		protected internal virtual bool SupportsGestures { get { return true; } }

		#endregion Image / related

		#region ImageSize

		/// <summary>
		/// Gets the size of the associated images with this object or the size of the images that other
		/// elements in the same association may have.
		/// </summary>
		protected virtual Size ImageSize
		{
			get
			{
				return Size.Empty;
			}
		}

		#endregion ImageSize

		#region ToolTips

		/// <summary>
		/// Returns true if tooltips may be shown for this element.
		/// </summary>
		internal bool ShowToolTips
		{
			get
			{
				UltraPivotGrid control = this.PivotGrid;
				if (control == null)
					return false;

				return control.ShowToolTips && !control.IsUILocked && !control.IsFilterSelectorOpen;
			}
		}

		#endregion ToolTips

		#region OnPositionChildElements

		protected override bool ClipChildren
		{
			get { return true; }
		}

		/// <summary>
		/// Positions the ChildElements.
		/// </summary>
		protected override void PositionChildElements()
		{
			UltraPivotGrid control = this.PivotGrid;
			if (control == null)
				return;

			// The old children are kept as a recycle pool; nulling the collection makes the next
			// ChildElements access start empty.
			UIElementsCollection recycled = this.ChildElements;
			this.childElementsCollection = null;

			Image image;
			// When an image is added the regular child layout is skipped entirely.
			if (this.AddImageElement(out image))
			{
				// If there is an image dont call PositionChildElements. The derived
				// UIElement can override AddImageElement, call base.AddImageElement,
				// and do whatever other logic they need to do to add the appropriate
				// elements.
				this.AddImageElement(control, recycled, image);
			}
			else
				this.PositionChildElements(control, this.RectInsideBorders, recycled);
		}

		/// <summary>
		/// Allows the element to position its child elements.
		/// </summary>
		protected virtual void PositionChildElements(UltraPivotGrid control, Rectangle bounds, UIElementsCollection recycled)
		{

		}

		#endregion OnPositionChildElements

		#region Recycle

		/// <summary>
		/// Helper which finds an existing element to reuse.
		/// </summary>
		/// <remarks>
		/// Try to find an existing element of the same type - we want to reduce collection allocations.
		/// </remarks>
		/// <param name="oldElements"></param>
		/// <param name="type"></param>
		/// <param name="context"></param>
		/// <returns></returns>
		internal static UIElement Recycle(UIElementsCollection oldElements, Type type, object context = null)
		{
			// The matched element is taken out of the pool, so each recycled element is reused at
			// most once.
			return ExtractExistingElement(oldElements, type, true, context) as UIElement;
		}

		#endregion Recycle

		#region StandardPositionedChildren

		/// <summary>
		/// Positions a text and an image element within the given rectangle.
		/// </summary>
		/// <param name="control"></param>
		/// <param name="rect"></param>
		/// <param name="recycled"></param>
		/// <param name="text"></param>
		/// <param name="resolvedAppearance"></param>
		internal void PositionSubElements(UltraPivotGrid control, Rectangle rect, UIElementsCollection recycled,
			string text, ref AppearanceData resolvedAppearance)
		{
			Size imageSize = this.ImageSize;
			PositionSubElements(control, this, rect, recycled, text, imageSize, ref resolvedAppearance);
		}

		/// <summary>
		/// Positions a text and an image element within the given rectangle.
		/// </summary>
		/// <param name="control"></param>
		/// <param name="parentElement"></param>
		/// <param name="rect"></param>
		/// <param name="recycled"></param>
		/// <param name="text"></param>
		/// <param name="imageSize"></param>
		/// <param name="resolvedAppearance"></param>
		internal static void PositionSubElements(UltraPivotGrid control, UIElement parentElement, Rectangle rect, UIElementsCollection recycled,
			string text, Size imageSize, ref AppearanceData resolvedAppearance)
		{
			// An empty image size becomes a square of the row height, e.g. a 20 px high rect gives
			// a 20x20 image box.
			if (imageSize.IsEmpty)
				imageSize = new Size(rect.Height, rect.Height);

			Metrics metrics = control.Metrics;

			TextUIElement text_elem = null;
			ImageUIElement image_elem = null;

			if (!string.IsNullOrEmpty(text))
			{
				text_elem = UIElementBase.Recycle(recycled, typeof(TextUIElement)) as TextUIElement;
				if (text_elem == null)
					text_elem = new TextUIElement(parentElement, (string)null);

				text_elem.Text = text;
			}

			Image image = resolvedAppearance.Image as Image;

			if (image != null)
			{
				image_elem = UIElementBase.Recycle(recycled, typeof(ImageUIElement)) as ImageUIElement;
				if (image_elem == null)
					image_elem = new ImageUIElement(parentElement, (Image)null);

				image_elem.Image = image;

				// The image only needs to be scaled if it is larger than the given size.
				Size imageSizeNew = new Size(imageSize.Width, imageSize.Height);
				// Scaling is only turned on for images larger than the box, so small images keep
				// their natural size.
				image_elem.Scaled = image.Width > imageSizeNew.Width || image.Height > imageSizeNew.Height;
			}

			if (image_elem != null)
			{
				ContentAlignment ca = AppearanceData.ContentAlignmentFromHVAlign(
					resolvedAppearance.ImageHAlign,
					resolvedAppearance.ImageVAlign);

				Rectangle imageRect = new Rectangle(rect.Location, imageSize);
				// The image box is forced square on its height, whatever width was passed.
				imageRect.Width = imageRect.Height;

				PivotGridUtilities.AlignRect(rect, ref imageRect, ca);

				image_elem.Rect = imageRect;
				parentElement.ChildElements.Add(image_elem);

				// The text rect is shrunk by the image rect on the image's horizontal side, so
				// text is added after and never overlaps the image.
				PivotGridUtilities.AdjustRect(ref rect, imageRect, resolvedAppearance.ImageHAlign);
			}

			if (text_elem != null)
			{
				text_elem.Rect = rect;

				// These need to align to match measures with headers.
				text_elem.TextHAlign = resolvedAppearance.TextHAlign;
				text_elem.TextVAlign = resolvedAppearance.TextVAlign;

				parentElement.ChildElements.Add(text_elem);
			}
		}

		#endregion StandardPositionedChildren

		#region DirtyMetrics

		/// <summary>
		/// AppearancePropFlags that the element only needs to reposition rather than redraw.
		/// </summary>
		internal static AppearancePropFlags PositioningPropFlags
		{
			get { return (AppearancePropFlags)0x3E001F8; }
		}

		#endregion DirtyMetrics
	}
}
