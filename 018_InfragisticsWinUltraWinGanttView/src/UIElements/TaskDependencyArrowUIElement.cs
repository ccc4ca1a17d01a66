using System.Drawing.Drawing2D;
using System.Drawing;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	/// <summary>
	/// A <see cref="UIElement"/> representing the arrow at the end of a task dependency link.
	/// </summary>
	public class TaskDependencyArrowUIElement : TaskDependencyUIElementBase
	{
		#region Constants

		private const int ShaftWidth = 3;
		private const int ArrowWidth = 5;

		/// <summary>
		/// The arrow is 8 pixels wide (3 for the shaft plus 5 for the head) and 9 pixels tall at a
		/// zoom factor of 1.
		/// </summary>
		internal static readonly Size ArrowSize = new System.Drawing.Size(
			(TaskDependencyArrowUIElement.ShaftWidth + TaskDependencyArrowUIElement.ArrowWidth),
			9);

		/// <summary>
		/// The size of a dependency arrow element.
		/// </summary>
		public static readonly Size ElementSize = TaskDependencyArrowUIElement.ArrowSize;

		#endregion Constants

		#region Constructors

		public TaskDependencyArrowUIElement(TaskAreaUIElement parent, Task predecessor, Task dependent, TaskDependencyType dependencyType)
			: base(parent, predecessor, dependent, dependencyType)
		{
		}

		#endregion Constructors

		#region Properties

			#region Public

				#region TaskElement Element

		/// <summary>
		/// Gets the <see cref="TaskElement"/> represented by the <see cref="UIElement"/>.
		/// </summary>
		internal override TaskElement Element
		{
			get
			{
				TaskDependencyType dependencyType = this.DependencyType;

				// Start-based links end at the dependent's start, so the arrow points in from the
				// left; finish-based links use the right-pointing element.
				return TaskDependencyType.StartToFinish == dependencyType ||
					TaskDependencyType.StartToStart == dependencyType ? TaskElement.LinkArrowLeft : TaskElement.LinkArrowRight;
			}
		}

				#endregion //TaskElement Element

				#region UIRole

		/// <summary>
		/// Gets the role that is assigned to the <see cref="TaskUIElementBase"/>.
		/// </summary>
		/// <remarks>
		/// <p class="body">If no role is assigned at the time the element is being drawn, the UIElement.UIRole property will return null and no UIRole-related processing will be performed in the current operation.</p>
		/// </remarks>
		public override UIRole UIRole
		{
			get
			{
				UltraGanttView control = this.GanttView;
				UltraGanttViewRole role = control.ComponentRole as UltraGanttViewRole;

				// Without a gantt view role, fall back to the base role. A known role with no
				// mapped id returns null, so no role styling is applied.
				if (role == null)
					return base.UIRole;

				TaskElement te = this.Element;
				GanttViewApplicationStylingRole? roleId = GanttViewAppearanceManager.RoleIdFromElement(te);

				if (roleId == null)
					return null;

				return role.GetRole(roleId.Value);
			}
		}

				#endregion //UIRole

			#endregion //Public

		#endregion // Properties

		#region Methods

			#region Overrides

				#region PositionChildElements

			protected override void PositionChildElements()
			{
				UltraGanttView control = this.GanttView;

				if (control == null)
					return;

				Rectangle elementRect = this.RectInsideBorders;
				UIElementsCollection childElements = this.ChildElements;
				// Clearing the cached collection makes the children get rebuilt on each layout, so
				// a stale image element never survives once the image is removed.
				this.childElementsCollection = null;

				AppearanceData appData = new AppearanceData();
				// Only the image is requested, because the image is the only thing that decides
				// whether a child element is needed.
				AppearancePropFlags flags = AppearancePropFlags.Image;

				this.InitAppearance(ref appData, ref flags);

				Image image = appData.Image as Image;

				if (image != null)
				{
					TaskConstituentUIElementBase.PositionImageElement(this, image, elementRect, childElements, null);
				}
			}


				#endregion //PositionChildElements

				#region InitAppearance

			protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
			{
				UltraGanttView control = this.GanttView;

				if (control == null)
					return;

				TaskDependencyType dependencyType = this.DependencyType;
				TaskElement tuielement = this.Element;
				// Link appearance is resolved from the dependent task's state, not the
				// predecessor's.
				Task task = this.Dependent;
				control.AppearanceManager.ResolveLinkElementAppearance(task, tuielement, control.GetTaskState(task), ref appearance, ref requestedProps);
			}

				#endregion //InitAppearance

				#region DrawForeground

		protected override void DrawForeground(ref UIElementDrawParams drawParams)
		{
			// An appearance image replaces the drawn arrow completely, so the base draws the image
			// and the path is skipped.
			if (drawParams.AppearanceData.Image is Image)
			{
				base.DrawForeground(ref drawParams);
				return;
			}

			Rectangle rect = this.Rect;
			drawParams.AdjustForDrawing(ref rect);

			Color foreColor = drawParams.AppearanceData.ForeColor;
			Color borderColor = drawParams.AppearanceData.BorderColor;

			Graphics gr = drawParams.Graphics;
			// The name "isStart" is true for links that end at the dependent's start, and only those
			// draw the left-opening head with the shaft on the left.
			bool isStart = (TaskDependencyType.FinishToStart == DependencyType || TaskDependencyType.StartToStart == DependencyType);

			Point deadCenter = TaskDrawingUtilities.GetDeadCenter(rect);
			
			SmoothingMode originalSmoothingMode = gr.SmoothingMode;
			Rectangle innerRect = rect;
			// The shaft width scales with zoom. At a zoom of 2 it becomes 6 pixels, which are
			// taken off the head's rectangle.
			int shaftWidth = Utilities.GetZoomedValue(TaskDependencyArrowUIElement.ShaftWidth, drawParams.ZoomFactor);

			if (isStart)
				innerRect.X += shaftWidth;

			innerRect.Width -= (shaftWidth);

			try
			{
				// Anti-aliasing smooths the diagonal edges of the head. The finally block restores
				// the caller's mode even if drawing throws.
				gr.SmoothingMode = SmoothingMode.AntiAlias;
				Pen borderPen = drawParams.GetPen(DrawCache.PenType.Default, borderColor);
				Brush textBrush = drawParams.TextBrush;

				// The GraphicsPath needs to be disposed to release unmanaged resources.
				using(GraphicsPath path = new GraphicsPath()) 
				{
					if (isStart)
					{
						path.AddLine(innerRect.X, innerRect.Y, innerRect.Right, deadCenter.Y);
						path.AddLine(innerRect.Right, deadCenter.Y, innerRect.X, innerRect.Bottom);
						path.AddLine(innerRect.X, innerRect.Bottom, innerRect.X, innerRect.Y);
					}
					else
					{
						path.AddLine(innerRect.X, deadCenter.Y, innerRect.Right, innerRect.Y);
						path.AddLine(innerRect.Right, innerRect.Y, innerRect.Right, innerRect.Bottom);
						path.AddLine(innerRect.Right, innerRect.Bottom, innerRect.X, deadCenter.Y);
					}

					// Filling before stroking keeps the border visible on top of the fill.
					gr.FillPath(textBrush, path);
					gr.DrawPath(borderPen, path);

					// The shaft is a horizontal line through the vertical center, on the side of
					// the rectangle that was reserved for it.
					if (isStart)
						gr.DrawLine(borderPen, rect.Left, deadCenter.Y, rect.Left + shaftWidth, deadCenter.Y);
					else
						gr.DrawLine(borderPen, innerRect.Right, deadCenter.Y, innerRect.Right + shaftWidth, deadCenter.Y); 
				}
			}
			finally
			{
				gr.SmoothingMode = originalSmoothingMode;
			}
		}

				#endregion // DrawForeground

		#endregion // Overrides

		#endregion // Methods
	}
}
