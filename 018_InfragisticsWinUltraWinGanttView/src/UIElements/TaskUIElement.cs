using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Text;
using Infragistics.Shared;
using Infragistics.Win.UltraWinGanttView.Internal;
using Infragistics.Win.UltraWinSchedule;

namespace Infragistics.Win.UltraWinGanttView.UIElements
{
	#region TaskPositionInfo class

	/// <summary>
	/// Layout data for one task: its computed rectangle, its row rectangle, its index among visible
	/// tasks, which is -1 when not set, and its resolved settings.
	/// </summary>
	internal class TaskPositionInfo
	{
		internal TaskPositionInfo(System.Drawing.Rectangle actualRect, System.Drawing.Rectangle rowRect,
			int visiblePosition, ResolvedTaskSettings resolvedTaskSettings)
		{
			this.actualRect = actualRect;
			this.rowRect = rowRect;
			this.visiblePosition = visiblePosition;
			this.resolvedTaskSettings = resolvedTaskSettings;
		}

		/// <summary>
		/// The calculated rectangle for the task.
		/// </summary>
		public System.Drawing.Rectangle actualRect = System.Drawing.Rectangle.Empty;

		/// <summary>
		/// The rect of the row associated with the task. 
		/// </summary>
		public System.Drawing.Rectangle rowRect = System.Drawing.Rectangle.Empty;

		// <summary>
		// Where in the collection of visible tasks the task is.
		// </summary>
		public int visiblePosition = -1;

		/// <summary>
		/// Holds onto the resolved settings for the task for this object.
		/// </summary>
		public ResolvedTaskSettings resolvedTaskSettings;
	}
	#endregion // TaskPositionInfo class

	#region TaskUIElement class

	/// <summary>
	/// TaskUIElement
	/// </summary>
	public class TaskUIElement : UIElement
	{
		#region private member vars

		internal ResolvedBarSettings barSettings;

		private System.Drawing.Rectangle percentCompleteBarRect = System.Drawing.Rectangle.Empty;
		#endregion // private member vars

		#region constructor

		/// <summary>
		/// Initializes a new <b>TaskUIElement</b>
		/// </summary>
		/// <param name="parent">The parent task area element.</param>
		/// <param name="task">The task associated with this element.</param>
		public TaskUIElement(TaskAreaUIElement parent, Infragistics.Win.UltraWinSchedule.Task task) 
			: this (parent, task, null)
		{
		}

		internal TaskUIElement( TaskAreaUIElement parent, Infragistics.Win.UltraWinSchedule.Task task, ResolvedBarSettings barSettings ) : base ( parent )
		{
			this.Initialize(task, barSettings);
		}

        // To allow legend printing, the Task UIElement may have a legend key as its parent.  In order to
        // use the Initialize method to set up the proper resolved bar settings, we overload the constructor
        // for the TaskUIElement with a version that can take the legend key parent
		internal TaskUIElement( Printing.GanttViewLegendKeyUIElement parent, Infragistics.Win.UltraWinSchedule.Task task, ResolvedBarSettings barSettings ) : base ( parent )
		{
			this.Initialize(task, barSettings);
		}
		#endregion // constructor

		#region Initialize

		/// <summary>
		/// Initializes this element with the specified task.
		/// </summary>
		/// <param name="task">The task associated with this element.</param>
		public void Initialize(Task task)
		{
			this.Initialize(task, null);
		}

		/// <summary>
		/// When barSettings is passed, it is copied into this element's own settings object, which
		/// is created the first time it is needed. That keeps later changes to the source from
		/// reaching this element. When it is null, settings are resolved from the task and the
		/// view.
		/// </summary>
		internal void Initialize(Task task, ResolvedBarSettings barSettings)
		{
			this.percentCompleteBarRect = System.Drawing.Rectangle.Empty;

			UltraGanttView ganttView = this.GanttView;

			// The task's own settings are resolved here, before PrimaryContext is set, so the
			// ancestor view lookup above must already work.
			if ( barSettings == null )
				this.barSettings = new ResolvedBarSettings( task, ganttView );
			else
			{
				if ( this.barSettings == null )
					this.barSettings = new ResolvedBarSettings();
				this.barSettings.InitializeFrom( barSettings );
			}
			
			this.PrimaryContext = task;
		}
		#endregion // Initialize

		#region GanttView

		/// <summary>
		/// Gets the <see cref="Infragistics.Win.UltraWinGanttView.UltraGanttView"/> to which this sscheduling 
		/// element belongs to. (read-only, 
		/// null if element is not associated with a view)
		/// </summary>
		public UltraGanttView GanttView
		{
			get
			{
				return GanttViewUtilities.GetGanttView( this );
			}
		}
		#endregion GanttView

		#region Task

		/// <summary>
		/// Returns the task instance associated with this element.
		/// </summary>
		public Infragistics.Win.UltraWinSchedule.Task Task
		{
			get
			{
				return this.PrimaryContext as Task;
			}
		}
		#endregion // Task

		#region Overridden Properties/Methods

		#region PercentCompleteBarRect

		internal System.Drawing.Rectangle PercentCompleteBarRect
		{
			get
			{
				return this.percentCompleteBarRect;
			}
			set
			{
				this.percentCompleteBarRect = value;
			}
		}
		#endregion // PercentCompleteBarRect

		#region PositionChildElements

		/// <summary>
		/// Positions child elements.
		/// </summary>
		protected override void PositionChildElements()
		{
			UltraGanttView ganttView = this.GanttView;
			if ( ganttView == null )
				return;

			Rectangle rectInsideBorders = this.RectInsideBorders;
			Rectangle rectInsideBordersUnaltered = rectInsideBorders;

			// The old child collection is kept so that existing child elements can be extracted
			// and reused. Clearing the field makes ChildElements build a fresh collection, so
			// anything not re-added is dropped.
			UIElementsCollection oldElements = this.ChildElements;
			this.childElementsCollection = null;
			Task task = this.Task;
			bool summary = task.IsSummary;

			// A summary task is never treated as a milestone, even if MilestoneResolved is true.
			bool milestone = !summary && task.MilestoneResolved;

			Rectangle taskBarRect = Rectangle.Empty;
			Rectangle percentCompleteBarRect = Rectangle.Empty;

			ResolvedTaskSettings resolvedTaskSettings = ganttView.GetResolvedTaskSettings( task );
			
			// This check comes after the task settings are resolved. When barSettings is null, no
			// children are added and the element stays empty.
			if (this.barSettings==null)
				return;

			if (barSettings.BarVisible)
			{
				TaskBarUIElement taskBarElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskBarUIElement), true) as TaskBarUIElement;
				if (taskBarElem==null)
					taskBarElem = new TaskBarUIElement(this);
				else
					taskBarElem.Initialize();

				taskBarRect = TaskConstituentUIElementBase.GetBounds(rectInsideBorders, TaskElement.TaskBar, barSettings);

				taskBarElem.Rect = taskBarRect;
				this.ChildElements.Add(taskBarElem);
			}

			float percentComplete = task.PercentComplete;

			// Milestones never show a percent-complete bar. A task at zero percent gets no such
			// element either.
			if ( !milestone && barSettings.PercentCompleteBarVisible && percentComplete > 0 )
			{
				TaskPercentCompleteBarUIElement percentCompleteBarElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskPercentCompleteBarUIElement), true) as TaskPercentCompleteBarUIElement;
				if (percentCompleteBarElem==null)
					percentCompleteBarElem = new TaskPercentCompleteBarUIElement(this);
				else
					percentCompleteBarElem.Initialize();

				// This rectangle is read from the PercentCompleteBarRect property, which this
				// method never sets. Initialize resets it to empty, so it holds whatever was
				// assigned after the last Initialize. When it is empty, the percent thumb falls
				// back to the task bar's left edge.
				percentCompleteBarRect = this.PercentCompleteBarRect;

				percentCompleteBarElem.Rect = percentCompleteBarRect;
				this.ChildElements.Add(percentCompleteBarElem);
			}

			if (barSettings.StartIndicatorVisible)
			{
				TaskStartIndicatorUIElement startIndicatorElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskStartIndicatorUIElement), true) as TaskStartIndicatorUIElement;

				if (startIndicatorElem==null)
					startIndicatorElem = new TaskStartIndicatorUIElement(this);
				else
					startIndicatorElem.Initialize();

				Rectangle startIndicatorRect = TaskConstituentUIElementBase.GetBounds(rectInsideBorders, TaskElement.StartIndicator, barSettings);

				startIndicatorElem.Rect = startIndicatorRect;
				this.ChildElements.Add(startIndicatorElem);
			}

			if ( barSettings.EndIndicatorVisible )
			{
				// The end indicator slot shows the milestone marker for milestones and the plain
				// end marker otherwise, never both.
				if ( milestone )
				{
					TaskMilestoneIndicatorUIElement milestoneIndicatorElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskMilestoneIndicatorUIElement), true) as TaskMilestoneIndicatorUIElement;
					if (milestoneIndicatorElem==null)
						milestoneIndicatorElem = new TaskMilestoneIndicatorUIElement(this);
					else
						milestoneIndicatorElem.Initialize();

					Rectangle milestoneIndicatorRect = TaskConstituentUIElementBase.GetBounds(rectInsideBorders, TaskElement.MilestoneIndicator, barSettings);

					milestoneIndicatorElem.Rect = milestoneIndicatorRect;
					this.ChildElements.Add(milestoneIndicatorElem);
				}
				else
				{
					TaskEndIndicatorUIElement endIndicatorElem = UIElement.ExtractExistingElement(oldElements, typeof(TaskEndIndicatorUIElement), true) as TaskEndIndicatorUIElement;
					if (endIndicatorElem==null)
						endIndicatorElem = new TaskEndIndicatorUIElement(this);
					else
						endIndicatorElem.Initialize();

					Rectangle endIndicatorRect = TaskConstituentUIElementBase.GetBounds(rectInsideBorders, TaskElement.EndIndicator, barSettings);

					endIndicatorElem.Rect = endIndicatorRect;
					this.ChildElements.Add(endIndicatorElem);
				}
			}
			
            TaskUI.BarTextField barTextInside = resolvedTaskSettings.BarTextInside;
            if (barTextInside != TaskUI.BarTextField.None)
            {
                TaskBarTextUIElement taskBarTextUIElement = UIElement.ExtractExistingElement(oldElements, typeof(TaskBarTextUIElement), true) as TaskBarTextUIElement;
                if (taskBarTextUIElement == null)
                    taskBarTextUIElement = new TaskBarTextUIElement(this, task, TaskBarTextUIElement.BarTextFieldAlignment.Inside, barTextInside);
                else
                    taskBarTextUIElement.Initialize(task, TaskBarTextUIElement.BarTextFieldAlignment.Inside, barTextInside);

                // The inside text spans the full area inside the borders, not just the task bar
                // rectangle.
                Rectangle insideTextElemRect = rectInsideBordersUnaltered;
                taskBarTextUIElement.Rect = insideTextElemRect;
                this.ChildElements.Add(taskBarTextUIElement);
            }

			// Drag handles are only added when a task bar was laid out. An empty taskBarRect,
			// meaning the bar is hidden, leaves them out.
			if ( taskBarRect.IsEmpty == false )
			{
				// Summary tasks and milestones never get drag handles, whatever the resolved
				// settings allow.
				bool draggablePercentComplete = resolvedTaskSettings.AllowDragPercentComplete
					&& summary == false
					&& milestone == false;

				bool draggableEndDateTime = resolvedTaskSettings.AllowDragEndDateTime
					&& summary == false
					&& milestone == false;

				Rectangle percentCompleteThumb = new Rectangle();

                // For really narrow bars, we don't want the draggable area to be so small.  We'd prefer
                // that it uses our percent complete bar's minimum width so it's still functional/usable
                int minThumbWidth = this.GanttView.TaskPercentCompleteBarUIElementMinWidth;

				if ( draggablePercentComplete )
				{
					DraggableTaskElementUIElement draggablePercentCompleteElement = UIElement.ExtractExistingElement(oldElements, typeof(DraggableTaskElementUIElement), true) as DraggableTaskElementUIElement;
					if (draggablePercentCompleteElement == null)
						draggablePercentCompleteElement = new DraggableTaskElementUIElement(this, TaskDragType.PercentComplete);
					else
						draggablePercentCompleteElement.Initialize(TaskDragType.PercentComplete);

				    percentCompleteThumb = taskBarRect;
                    // The draggable area is kept inside the percent complete bar so that it is not
                    // covered up by the percent complete bar, which is drawn later.
                    percentCompleteThumb.X = percentCompleteBarRect.IsEmpty ? taskBarRect.X : percentCompleteBarRect.Right - 1 - minThumbWidth;
                    percentCompleteThumb.Width = minThumbWidth;

					draggablePercentCompleteElement.Rect = percentCompleteThumb;
					this.ChildElements.Add( draggablePercentCompleteElement );
				}

				if ( draggableEndDateTime )
				{
					// Both drag handles are DraggableTaskElementUIElement. When the percent handle
					// has already been extracted above, this call takes the next reusable instance
					// of that type or creates a new one. Each call re-initializes it with its own
					// drag type, so a recycled instance never keeps the wrong type.
					DraggableTaskElementUIElement draggableFinishDateTimeElement = UIElement.ExtractExistingElement(oldElements, typeof(DraggableTaskElementUIElement), true) as DraggableTaskElementUIElement;
					if (draggableFinishDateTimeElement==null)
						draggableFinishDateTimeElement = new DraggableTaskElementUIElement(this, TaskDragType.Duration);
					else
						draggableFinishDateTimeElement.Initialize(TaskDragType.Duration);

					Rectangle finishDateTimeRect = taskBarRect;

                    finishDateTimeRect.Width = minThumbWidth;
					finishDateTimeRect.X = taskBarRect.Right - 1 - minThumbWidth; 
					
					// If the duration thumb would overlap the percent thumb, it is cut to half the
					// minimum width and pinned to the bar's right end, so both handles stay
					// reachable. Example: with a minimum of 6 it becomes 3 pixels wide at Right -
					// 1 - 3. The integer division drops odd remainders.
					if ( percentCompleteThumb.IsEmpty == false && finishDateTimeRect.IntersectsWith( percentCompleteThumb ) )
					{
                        finishDateTimeRect.Width = minThumbWidth / 2;
						finishDateTimeRect.X = taskBarRect.Right - 1 - minThumbWidth / 2;  
					}

					draggableFinishDateTimeElement.Rect = finishDateTimeRect;
					this.ChildElements.Add( draggableFinishDateTimeElement );
				}
			}
		}

		#endregion // PositionChildElements

		#region DrawBackColor

		/// <summary>
		/// This method draws the background color of the task element. This method is 
		/// overidden so that the element itself does not draw a background.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawBackColor( ref UIElementDrawParams drawParams )
		{

		}
		#endregion // DrawBackColor

		#region DrawImageBackground

		/// <summary>
		/// Overridden. Draws the background image on the underlying graphics surface. Since there is no back image for the task
		/// element, do nothing.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawImageBackground( ref UIElementDrawParams drawParams )
		{

		}
		#endregion DrawImageBackground

		#endregion // Overridden Properties/Methods
	}
	#endregion // TaskUIElement class

    #region TaskConstituentUIElementBase class

    /// <summary>
	/// Base element for elements that make up the task element, namely the task bar,
	/// percent complete bar and indicator elements. 
	/// </summary>
    public abstract class TaskConstituentUIElementBase : UIElement, IToolTipItem
	{
		internal abstract TaskElement Element
		{
			get;
		}
		
		/// <summary>
		/// Positions the child elements of the specified parent element.
		/// </summary>
		/// <param name="control">The <see cref="UltraGanttView"/> in which the task is being drawn.</param>
		/// <param name="task">The <see cref="Task"/> whose element is being drawn.</param>
		/// <param name="rectInsideBorders"></param>
		/// <param name="taskElementRect">The overall rectangle of the task bar.</param>
		/// <param name="oldElements">Existing elements</param>
		/// <param name="taskElement">The parent task element.</param>
		/// <param name="barSettings">The <see cref="ResolvedBarSettings"/> to use.</param>
		internal abstract void PositionChildElements(UltraGanttView control, Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, UIElementsCollection oldElements,
			TaskUIElement taskElement, ResolvedBarSettings barSettings);
		#region constructor

		/// <summary>
		/// Initializes a new <b>TaskConstituentUIElementBase</b>
		/// </summary>
		/// <param name="parent"></param>
		public TaskConstituentUIElementBase( UIElement parent )
			: base( parent )
		{
			this.Initialize();
		}

		/// <summary>
		/// Initializes a new <b>TaskConstituentUIElementBase</b>
		/// </summary>
		/// <param name="parent"></param>
		public TaskConstituentUIElementBase( TaskUIElement parent )
			: base( parent )
		{
			this.Initialize();
		}
		#endregion // constructor

		#region Initialize
		/// <summary>
		/// Initializes this element.
		/// </summary>
		public virtual void Initialize()
		{

		}
		#endregion // Initialize

		#region TaskElement

		/// <summary>
		/// Returns the <see cref="TaskUIElement"/> instance associated with this element.
		/// </summary>
		public virtual Infragistics.Win.UltraWinGanttView.UIElements.TaskUIElement TaskElement
		{
			get
			{
				return this.GetAncestor( typeof( TaskUIElement ) ) as TaskUIElement;
			}
		}
		#endregion // TaskElement

		#region GanttView 

		/// <summary>
		/// Gets the <see cref="Infragistics.Win.UltraWinGanttView.UltraGanttView"/> to which this UIElement 
		/// belongs to. (read-only, 
		/// null if element is not associated with a gantt view)
		/// </summary>
		public UltraGanttView GanttView
		{
			get
			{
				return GanttViewUtilities.GetGanttView( this );
			}
		}
		#endregion // GanttView

		#region Task

		/// <summary>
		/// Gets the task instance associated with this element. A task is considered to be associated
		/// with this element either via a <see cref="TaskUIElement"/> instance for which the 
		/// <see cref="UIElement.PrimaryContext"/> is set to a <see cref="Task"/> instance.
		/// </summary>
		public virtual Infragistics.Win.UltraWinSchedule.Task Task
		{
			get
			{
				TaskUIElement taskElement = this.TaskElement;

				if ( taskElement == null )
					return null;

				return taskElement.Task;
			}
		}
		#endregion // Task

		#region Overridden Methods/Properties

        #region ClipSelf

        /// <summary>
        /// Returns whether the element clips itself; indicator elements without an image do.
        /// </summary>
        [EditorBrowsable(EditorBrowsableState.Advanced)]
        protected override bool ClipSelf
        {
            get
            {
                TaskElement element = this.Element;
                bool indicator = element == Infragistics.Win.UltraWinGanttView.TaskElement.StartIndicator ||
                    element == Infragistics.Win.UltraWinGanttView.TaskElement.EndIndicator ||
                    element == Infragistics.Win.UltraWinGanttView.TaskElement.MilestoneIndicator ||
                    element == Infragistics.Win.UltraWinGanttView.TaskElement.DeadlineIndicator;

                if (indicator == true)
                {
                    AppearanceData appearance = new AppearanceData();
                    AppearancePropFlags propFlags = AppearancePropFlags.Image;
                    this.InitAppearance(ref appearance, ref propFlags);

                    // An indicator clips itself only when it has no image. With an image, drawing
                    // is not clipped to the shape.
                    return !(appearance.Image is Image);
                }

                return false;
            }
        }
        #endregion //ClipSelf

        #region Region
        /// <summary>
		/// Gets the region of the task constituent element. If no path is available for the
		/// element, the base is returned, which is the default functionality as defined
		/// by the <see cref="UIElement.Region"/> property implementation.
		/// </summary>
		public override System.Drawing.Region Region
		{
			get
			{
                // When a shape path exists, hit-testing and region follow the shape, not the
                // bounding rectangle. A new Region is created on every call.
                System.Drawing.Drawing2D.GraphicsPath path = TaskDrawingUtilities.GetPath(this.Rect, this.Element, false, this.AreTouchMetricsEnabled);
				if (path!=null)
					return new Region( path );

				return base.Region;
			}
		}
		#endregion // Region

		#region InitAppearance
		/// <summary>
		/// Initializes an <see cref="AppearanceData"/> structure with object properties per the 
		/// requested propery flag values.
		/// </summary>
		/// <param name="appearance">The <see cref="AppearanceData"/> structure that will be initialized by this method.</param>
		/// <param name="requestedProps">An <see cref="AppearancePropFlags"/> value specifying the requested properties.</param>
		protected override void InitAppearance( ref AppearanceData appearance, ref AppearancePropFlags requestedProps )
		{
			UltraGanttView ganttView = GanttView;

			if (ganttView==null)
				return;

			Task task = Task;
			ganttView.AppearanceManager.ResolveTaskAppearance(task, this.Element, ganttView.GetTaskState(task), ref appearance, ref requestedProps, false);
		}
		#endregion // InitAppearance

		#region DrawBorders

		/// <summary>
		/// Draws the borders of the element.
		/// </summary>
		/// <param name="drawParams"></param>
		protected override void DrawBorders( ref UIElementDrawParams drawParams )
		{
			TaskUIElement taskElement = this.TaskElement;
			ResolvedBarSettings barSettings = taskElement != null ? taskElement.barSettings : null;

			// Shaped borders are drawn from the path, and then the base border drawing also runs.
			GraphicsPath path = TaskDrawingUtilities.GetPath(this.Rect, this.Element, true, this.AreTouchMetricsEnabled);
			if (path!=null)
			{
                TaskDrawingUtilities.DrawBorders(drawParams.Graphics, path, drawParams.AppearanceData.BorderColor, this.BorderSmoothingMode);
			}

			base.DrawBorders( ref drawParams );
		}
		#endregion // DrawBorders

		#region PositionChildElements
		/// <summary>
		/// Positions the child elements of this element by calling an overloaded version that specifies
		/// the <see cref="UltraGanttView"/>, <see cref="Task"/> and <see cref="ResolvedBarSettings"/>
		/// </summary>
		protected override void PositionChildElements()
		{
			UltraGanttView control = this.GanttView;

			if ( control == null )
				return;
			
			Rectangle rectInsideBorders = this.RectInsideBorders;
			TaskUIElement taskElement = this.TaskElement;
			Rectangle taskElementRect = taskElement != null ? taskElement.RectInsideBorders : rectInsideBorders;
			Task task = taskElement != null ? taskElement.Task : this.Task;

			UIElementsCollection oldElements = this.ChildElements;
			this.childElementsCollection = null;

			if ( control != null && task != null )
			{
				// taskElement is dereferenced here without a check. task is non-null here, but it
				// may come from this.Task, which is itself non-null only when a TaskUIElement
				// ancestor exists.
				ResolvedBarSettings barSettings = taskElement.barSettings;
				this.PositionChildElements( control, task, rectInsideBorders, taskElementRect, oldElements, taskElement, barSettings );
			}
		}
		#endregion // PositionChildElements

		#endregion // Overridden Methods/Properties

        #region Draw-Related Helpers

		#region HasImageElement 

		internal bool HasImageElement(out Image image)
		{
			AppearanceData appearance = new AppearanceData();
			AppearancePropFlags propFlags = AppearancePropFlags.Image;
			this.InitAppearance(ref appearance, ref propFlags);
			image = appearance.Image as Image;
			return image != null;
		}
		#endregion //HasImageElement
        
		#region PositionImageElement

		internal void PositionImageElement(Image image, Rectangle rectInsideBorders, UIElementsCollection oldElements)
		{
			this.PositionImageElement(image, rectInsideBorders, oldElements, null);
		}
		internal void PositionImageElement(Image image, Rectangle rectInsideBorders, UIElementsCollection oldElements, List<System.Drawing.Imaging.ColorMap> colorMaps)
		{
			PositionImageElement(this, image, rectInsideBorders, oldElements, colorMaps);
		}

		internal static void PositionImageElement(UIElement element, Image image, Rectangle rectInsideBorders, UIElementsCollection oldElements, List<System.Drawing.Imaging.ColorMap> colorMaps)
		{
			if (image != null)
			{
				ImageUIElement imageElem = UIElement.ExtractExistingElement(oldElements, typeof(Infragistics.Win.ImageUIElement), true) as Infragistics.Win.ImageUIElement;
				if (imageElem == null)
					imageElem = new Infragistics.Win.ImageUIElement(element, image);
				else
					imageElem.Image = image;

				imageElem.Rect = rectInsideBorders;
				// The image is scaled whenever its size differs from the target rectangle in
				// either dimension.
				imageElem.Scaled = imageElem.Rect.Width != image.Width ||
					!(imageElem.Rect.Height == image.Height);

				// An empty or null list clears any color maps left from earlier use of a recycled
				// image element.
				System.Drawing.Imaging.ColorMap[] newColorMaps = colorMaps != null && colorMaps.Count > 0 ? colorMaps.ToArray() : null;

				imageElem.ColorMaps = newColorMaps;

				element.ChildElements.Add(imageElem);
			}
		}

		#endregion // PositionImageElement

		#region GetBounds

		/// <summary>
		/// Derives a child rectangle inside the task's rectangle. The top 4 pixels are reserved as
		/// a margin, and indicator height is capped by both indicator width and the remaining
		/// height. An element that is hidden by the bar settings gets Rectangle.Empty.
		/// </summary>
		static internal Rectangle GetBounds(Rectangle taskRect, TaskElement element, ResolvedBarSettings barSettings)
        {
            const int VerticalMargin = 4;
            taskRect.Y += VerticalMargin;
            taskRect.Height -= VerticalMargin;

            Rectangle retVal = Rectangle.Empty;
           
            Size size = barSettings.IndicatorSize;
            // Example: an indicator of 10 by 12 in a task area 8 pixels high after the margin
            // gives a height of min(10, 8) = 8. The height is derived from the width, not from the
            // configured height.
            size.Height = Math.Min(size.Width, taskRect.Height);
            int halfWidth = size.Width / 2;
            switch (element)
            {
                case Infragistics.Win.UltraWinGanttView.TaskElement.StartIndicator:
                    if (!barSettings.StartIndicatorVisible)
                        return Rectangle.Empty;
                    retVal = taskRect;
                    retVal.Size = size; 
                    break;
                case Infragistics.Win.UltraWinGanttView.TaskElement.EndIndicator:
                case Infragistics.Win.UltraWinGanttView.TaskElement.MilestoneIndicator:
                    if (!barSettings.EndIndicatorVisible)
                        return Rectangle.Empty;
                    retVal = taskRect;
                    retVal.Size = size; 
                    retVal.X = taskRect.Right - size.Width;
                    break;
                case Infragistics.Win.UltraWinGanttView.TaskElement.TaskBar:
                    if (!barSettings.BarVisible)
                        return Rectangle.Empty;
                    retVal = taskRect;
                    // The bar is inset by half an indicator width at each visible indicator, so
                    // the indicators overlap its ends. Example: a width of 100 with 10-pixel
                    // indicators at both ends gives X + 5 and a width of 90.
                    if (barSettings.StartIndicatorVisible)
                    {
                        retVal.X += halfWidth;
                        retVal.Width -= halfWidth;
                    }
                    if (barSettings.EndIndicatorVisible)
                    {
                        retVal.Width -= halfWidth;
                    }
                    retVal.Height = Math.Min(barSettings.BarHeight, taskRect.Height);
                    break;
                case Infragistics.Win.UltraWinGanttView.TaskElement.PercentCompleteBar:
                    if (!barSettings.PercentCompleteBarVisible)
                        return Rectangle.Empty;
                    int effectiveBarHeight = Math.Min(barSettings.BarHeight, taskRect.Height);
                    int pcHeight = Math.Min(barSettings.PercentCompleteBarHeight, taskRect.Height);
                    TaskUI.PercentCompleteBarAlignment pcAlignment = barSettings.PercentCompleteBarAlignment;
                    switch (pcAlignment)
                    {
                        case TaskUI.PercentCompleteBarAlignment.Centered:
                            retVal = taskRect;
                            // Centers the percent bar on the main bar. Example: a bar height of 12
                            // and a percent height of 4 gives a Y offset of 6 - 2 = 4.
                            retVal.Y += effectiveBarHeight / 2 - (pcHeight / 2);
                            break;
                        case TaskUI.PercentCompleteBarAlignment.Below:
                            retVal = taskRect;
                            // Below the bar when it fits. Otherwise it is pinned to the bottom
                            // edge so it never leaves the task area.
                            retVal.Y = ((effectiveBarHeight + pcHeight) >= taskRect.Height)
                                ? taskRect.Bottom - pcHeight 
                                : retVal.Top + effectiveBarHeight;
                            break;
                        // Any other alignment leaves retVal empty before the inset below, so the
                        // result keeps only the insets and the height.
                        default:
                            break;
                    }
                    int indicatorWidth = barSettings.IndicatorSize.Width;
                    if (barSettings.StartIndicatorVisible)
                    {
                        retVal.X += indicatorWidth / 2;
                        retVal.Width -= indicatorWidth / 2;
                    }
                    if (barSettings.EndIndicatorVisible)
                    {
                        // The end side takes off the full indicator width here, not half as for
                        // the task bar.
                        retVal.Width -= indicatorWidth;
                    }
                    retVal.Height = pcHeight;
                    break;
                case Infragistics.Win.UltraWinGanttView.TaskElement.DeadlineIndicator:
                    retVal = taskRect;
                    // Centered on the task's right edge: half the width before it and half after
                    // it.
                    retVal.X = taskRect.Right - (size.Width / 2);
                    retVal.Size = size; 
                    break;
                default:
                    break;
            }
						  	
			return retVal;
		}

		#endregion GetBounds

        #endregion //Draw-Related Helpers

        #region BorderStyle

        /// <summary>
        /// Gets the border style of the element. The borders are always drawn solid.
        /// </summary>
        public override UIElementBorderStyle BorderStyle
        {
            get { return UIElementBorderStyle.Solid; }
            // The style is fixed at Solid, and setting it always throws.
            set { throw new NotSupportedException(); }
        }
        #endregion // BorderStyle

        #region BorderSmoothingMode

        /// <summary>
        /// Gets the smoothing mode used when drawing the borders of the element.
        /// </summary>
        public virtual SmoothingMode BorderSmoothingMode
        {
            get { return SmoothingMode.AntiAlias; }
        }
        #endregion // BorderSmoothingMode
            
        #region IToolTipItem Implementation

        /// <summary>
        /// Gets/sets the IToolTipItem Instance to use to customize the tooltip for the element.
        /// </summary>
        public override IToolTipItem ToolTipItem
        {
            // The element is its own tooltip provider, and replacing it always throws.
            get { return this; }
            set { throw new NotSupportedException(); }
        }

		ToolTipInfo IToolTipItem.GetToolTipInfo(Point mousePosition, UIElement uiElement, UIElement previousToolTipElement, ToolTipInfo toolTipInfoDefault)
		{
			// The task is taken from the element under the mouse, which may be a different element
			// from this one.
			Task task = uiElement != null ? uiElement.GetContext( typeof( Task ) ) as Task : null;
			UltraGanttView ganttView = GanttView;

			if ( ganttView == null || task == null )
				return toolTipInfoDefault;

			TaskElement te = this.Element;
			Timeline ts = ganttView.TimelineSettings;
			ToolTipSettings tts = null;

			switch (te)
			{
				case Infragistics.Win.UltraWinGanttView.TaskElement.DeadlineIndicator:
					tts = ts.ToolTipSettingsDeadline;
					break;
				case Infragistics.Win.UltraWinGanttView.TaskElement.MilestoneIndicator:
					tts = ts.ToolTipSettingsMilestone;
					break;
				case Infragistics.Win.UltraWinGanttView.TaskElement.PercentCompleteBar:
					tts = ts.ToolTipSettingsPercentComplete;
					break;
				case Infragistics.Win.UltraWinGanttView.TaskElement.StartIndicator:
				case Infragistics.Win.UltraWinGanttView.TaskElement.EndIndicator:
				case Infragistics.Win.UltraWinGanttView.TaskElement.TaskBar:
					// Indicators and the bar share one tooltip setting, picked by task kind, with
					// summary checked before milestone.
					tts = task.IsSummary ? ts.ToolTipSettingsSummary : ( task.MilestoneResolved ? ts.ToolTipSettingsMilestone : ts.ToolTipSettings );
					break;
				default:
					break;
			}
				
			if ( tts == null || tts.DisplayToolTip == false )
			{
				return toolTipInfoDefault;
			}

			// build tooltip
			StringBuilder tooltipText = new StringBuilder();

			string prefixName = SR.GetString("ToolTipSettings_Prefix_Name");
			string prefixStart = SR.GetString("ToolTipSettings_Prefix_Start");
			string prefixDuration = SR.GetString("ToolTipSettings_Prefix_Duration");
			string prefixFinish = SR.GetString("ToolTipSettings_Prefix_Finish");
			string prefixDeadline = SR.GetString("ToolTipSettings_Prefix_Deadline");
			string prefixPercentComplete = SR.GetString("ToolTipSettings_Prefix_PercentComplete");
			string prefixCompleteThrough = SR.GetString("ToolTipSettings_Prefix_CompleteThrough");

			string dateTimeFormat = tts.DateTimeFormatResolved;

			if ( tts.DisplayNameResolved == true )			
			{
				string name = task.Name;
				if ( string.IsNullOrEmpty( name ) )
				{
					name = SR.GetString("Task_Name_Unnamed");
				}
				tooltipText.AppendLine( string.Format( "{0}: {1}", prefixName, name ) );
			}

			if ( tts.DisplayStartDateTimeResolved == true )
			{
				tooltipText.AppendFormat( "{0}: {1}", prefixStart, task.StartDateTime.ToString( dateTimeFormat ) );
				tooltipText.Append(Environment.NewLine);
			}

			if ( tts.DisplayDurationResolved == true )
			{
				string duration = GanttViewUtilities.FormatTimeSpan( task.Duration, task.DurationFormat, ganttView );

				tooltipText.AppendFormat( "{0}: {1}", prefixDuration, duration );

				tooltipText.Append(Environment.NewLine);
			}

			if ( tts.DisplayEndDateTimeResolved == true )
			{
				tooltipText.AppendFormat( "{0}: {1}", prefixFinish, task.EndDateTimeResolved.ToString( dateTimeFormat ) );
				tooltipText.Append(Environment.NewLine);
			}

			// The deadline line appears only when the task's deadline would be serialized, that
			// is, when it has been set.
			if ( tts.DisplayDeadlineResolved == true && task.ShouldSerializeDeadline() )
			{
				tooltipText.AppendFormat( "{0}: {1}", prefixDeadline, task.Deadline.ToString( dateTimeFormat ) );
				tooltipText.Append(Environment.NewLine);
			}

			// The complete-through and percent lines both require a serialized percent complete.
			if ( tts.DisplayCompleteThroughResolved == true && task.ShouldSerializePercentComplete() )
			{
				tooltipText.AppendFormat( "{0}: {1}", prefixCompleteThrough, task.CompleteThrough.ToString( dateTimeFormat ) );
				tooltipText.Append(Environment.NewLine);
			}

			if ( tts.DisplayPercentCompleteResolved == true && task.ShouldSerializePercentComplete() )
			{
				float percent = task.PercentComplete;

				// The percent uses the grid's PercentComplete column format, so the tooltip
				// matches the grid column. It assumes band 0 has that column.
				string formatString = ganttView.Grid.DisplayLayout.Bands[0].Columns[TaskField.PercentComplete.ToString()].Format;
				tooltipText.AppendFormat( "{0}: {1}", prefixPercentComplete, percent.ToString( formatString ) );
				tooltipText.Append(Environment.NewLine);
			}

			// modify the tooltip info based on the tooltip props possibly set by the user
			if ( tts.HasAppearance == true )
			{
				AppearanceBase appearance = tts.Appearance;

				if ( appearance.BackColor.IsEmpty == false )
					toolTipInfoDefault.BackColor = appearance.BackColor;

				if ( appearance.ForeColor.IsEmpty == false )
					toolTipInfoDefault.ForeColor = appearance.ForeColor;

				Image img = appearance.Image as Image;
				if ( img is Image )
				{
					toolTipInfoDefault.CustomToolTipImage = img;
					toolTipInfoDefault.ToolTipImage = ToolTipImage.Custom;
				}
			}
			
			toolTipInfoDefault.ToolTipText = tooltipText.ToString();
			toolTipInfoDefault.Title = tts.DisplayTitleResolved ? tts.TitleResolved : string.Empty;
			toolTipInfoDefault.DisplayStyle = ToolTipDisplayStyle.Default;

			// put tooltip at right side of task bar
			Rectangle itemRect = this.Rect;
			// The rectangle is adjusted for the view's zoom factor before it is turned into screen
			// coordinates.
			itemRect = Utilities.GetRectangleForZoomFactor(itemRect, ganttView.ZoomFactor, false);

			Point tooltipLocation = new Point(itemRect.Right, itemRect.Y );
			UltraGanttViewUIElement parent = this.ControlElement as UltraGanttViewUIElement;
			Rectangle controlElementRect = parent != null ? parent.Rect : Rectangle.Empty;

			// The control rectangle is only zoom-adjusted when the control element reports itself
			// scaled down.
			if ( !controlElementRect.IsEmpty && parent.IsControlElementRectangleScaledDown )
			{
				controlElementRect = Utilities.GetRectangleForZoomFactor(controlElementRect, ganttView.ZoomFactor, false);
			}

			// Don't want the tooltip to appear outside of the control's area
			if (!controlElementRect.IsEmpty &&
				tooltipLocation.X > controlElementRect.Right)

				tooltipLocation = new Point(controlElementRect.Right, tooltipLocation.Y);

			// The location is converted to screen coordinates relative to the view.
			toolTipInfoDefault.Location = ganttView.PointToScreen( tooltipLocation );

			return toolTipInfoDefault;
		}

		#endregion IToolTipItem Implementation

        #region UIRole

        /// <summary>
        /// Gets the application styling role of the element.
        /// </summary>
        public override Infragistics.Win.AppStyling.UIRole UIRole
        {
            get
            {
                UltraGanttView ganttView = this.GanttView;
                // ganttView is used without a null check, unlike other members here.
                UltraGanttViewRole componentRole = ganttView.ComponentRole as UltraGanttViewRole;
                if (componentRole == null)
                    return base.UIRole;

                TaskElement elementType = this.Element;
                Task task = this.Task;
                bool isSummaryTask = task != null && task.IsSummary;
                bool isMilestoneTask = task != null && task.MilestoneResolved;
                // A null role id returns a null UIRole, not the base role.
                GanttViewApplicationStylingRole? applicationStylingID = GanttViewAppearanceManager.RoleIdFromElement(elementType, isSummaryTask, isMilestoneTask);
                if (applicationStylingID == null)
                    return null;

                return componentRole.GetRole((GanttViewApplicationStylingRole)applicationStylingID);
            }
        }
        #endregion // UIRole

        #region Cursor

        /// <summary>
        /// Gets the Cursor associated with the element.
        /// </summary>
        public override System.Windows.Forms.Cursor Cursor
        {
            get 
            {
                TaskSelectableItem taskSelectable = this.SelectableItem as TaskSelectableItem;
                if (taskSelectable == null)
                    return base.Cursor;
                
                UltraGanttView gve = this.Control as UltraGanttView;
                // Falls back to the base cursor when the drag type gives no cursor.
                System.Windows.Forms.Cursor draggableTaskCursor = DraggableTaskElementUIElement.GetCursor( gve, taskSelectable.Task, taskSelectable.DragType );

                return draggableTaskCursor != null ? draggableTaskCursor : base.Cursor;
            }
        }
        #endregion // Cursor

        #region Enabled

        /// <summary>
        /// Returns if the task being rendered is enabled or not based on 
        /// <see cref="ResolvedTaskSettings.Enabled"/>
        /// </summary>
        public override bool Enabled
        {
            get 
            { 
                Task task = this.Task;
                UltraGanttView ganttView = this.GanttView;
                if (task != null && ganttView != null)
                {
                    // Enabled follows the task's resolved settings when they are available. The
                    // setter always throws.
                    ResolvedTaskSettings resolvedTaskSettings = ganttView.GetResolvedTaskSettings(task);
                    if (resolvedTaskSettings != null)
                        return resolvedTaskSettings.Enabled;
                }
       
                return base.Enabled;
            }
            set
            {
                throw new NotSupportedException();
            }
        }
        #endregion //Enabled
	}
	#endregion // TaskConstituentUIElementBase

	#region TaskStartIndicatorUIElement class

	/// <summary>
	/// Element that displays the start indicator of a task.
	/// </summary>
	public class TaskStartIndicatorUIElement : TaskConstituentUIElementBase
	{
		#region Constructer

		/// <summary>
		/// Initializes a new <b>TaskStartIndicatorUIElement</b>
		/// </summary>
		/// <param name="parent"></param>
		public TaskStartIndicatorUIElement( TaskUIElement parent )
			: base( parent )
		{
			this.Initialize();
		}
		#endregion // Constructor

        #region Element

        internal override TaskElement Element
        {
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.StartIndicator; }
        }
        #endregion //Element

		#region Overridden Methods/Properties

		#region PositionChildElements

		internal override void PositionChildElements(UltraGanttView control, Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
		{
			Image image = null;
			if (this.HasImageElement(out image))
			{
				this.PositionImageElement(image, rectInsideBorders, oldElements);
			}
		}
		#endregion // PositionChildElements
        
		#endregion // Overridden Methods/Properties

        #region SelectableItem

        /// <summary>
        /// Gets the selectable item associated with the element. (read-only)
        /// </summary>
        public override ISelectableItem SelectableItem
        {
            get 
            {
				UltraGanttView ganttView = Control as UltraGanttView;
				Task task = this.Task;

                // Dragging the start indicator goes through a selectable item with the
                // StartDateTime drag type.
                return ganttView == null || task == null
                    ? null
                    : TaskSelectableItem.GetInstance( ganttView, task, TaskDragType.StartDateTime );
            }
        }
        #endregion // #region SelectableItem
	}
	#endregion //TaskStartIndicatorUIElement
    
	#region TaskEndIndicatorUIElement class

	/// <summary>
	/// Element that displays the end indicator of a task.
	/// </summary>
	public class TaskEndIndicatorUIElement : TaskConstituentUIElementBase
	{
		#region Constructor

		/// <summary>
		/// Initializes a new <b>TaskEndIndicatorUIElement</b>
		/// </summary>
		/// <param name="parent"></param>
		public TaskEndIndicatorUIElement( TaskUIElement parent )
			: base( parent )
		{
			this.Initialize();
		}
		#endregion // Contructore

        #region Element 

        internal override TaskElement Element
        {
            get { return Infragistics.Win.UltraWinGanttView.TaskElement.EndIndicator; }
        }
        #endregion //Element

		#region Overridden Methods/Properties

		#region PostionChildElements

		internal override void PositionChildElements(UltraGanttView control, Task task, Rectangle rectInsideBorders, Rectangle taskElementRect, UIElementsCollection oldElements, TaskUIElement taskElement, ResolvedBarSettings barSettings)
		{
			Image image;
			if (this.HasImageElement(out image))
			{
				this.PositionImageElement(image, rectInsideBorders, oldElements);
			}
		}
		#endregion // PostionChildElements

		#endregion // Overridden Methods/Properties

        #region SelectableItem

        /// <summary>
        /// Gets the selectable item associated with the element. (read-only)
        /// </summary>
        public override Infragistics.Shared.ISelectableItem SelectableItem
        {
            get 
            {
                UltraGanttView ganttView = Control as UltraGanttView;
                Task task = this.Task;

                // This uses TaskDragType.StartDateTime, the same drag type as the start indicator.
                return ganttView == null || task == null
                    ? null
                    : TaskSelectableItem.GetInstance( ganttView, task, TaskDragType.StartDateTime );
            }
        }
        #endregion // #region SelectableItem
    }
	#endregion // TaskEndIndicatorUIElement
}
