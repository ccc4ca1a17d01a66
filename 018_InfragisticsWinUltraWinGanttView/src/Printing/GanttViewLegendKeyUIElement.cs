/*
 * Builds the legend's key area, where each legend key type shows a text label beside a sample bar
 * drawn with the same element types the Gantt view uses for real tasks. The sample bars come from
 * dummy Task objects that GetKeyTask creates once per key type and caches, each set up so the
 * Gantt view resolves the matching look: deadline, milestone, half progress, summary or plain
 * task. PositionChildElements places the keys in a column-major grid. The grid's row count and its
 * item, text and bar sizes come from the print control's LegendMetrics. It adds no children until
 * those metrics have been calculated, and it reuses existing child elements where it can.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using CultureInfo = System.Globalization.CultureInfo;

using Infragistics.Win.UltraWinGanttView;

namespace Infragistics.Win.UltraWinGanttView.Printing
{
	/// <summary>
	/// Provides UIElement for rendering legend key.
	/// </summary>
	public class GanttViewLegendKeyUIElement : UIElement
	{
		/// <summary>
		/// Sample tasks keyed by key type, created lazily and kept for the element's lifetime, so
		/// every layout pass passes the same task object to ExtractExistingElement and to the bar
		/// elements.
		/// </summary>
		private Dictionary<LegendSettings.KeyType, Infragistics.Win.UltraWinSchedule.Task> keyTasks;

		/// <summary>
		/// Name given to every legend sample task, including the child task added under the summary
		/// sample.
		/// </summary>
		internal static readonly string PRINTING_LEGEND_KEY_TASKNAME = "PRINTING_LEGEND_KEY_TASKNAME";

		internal GanttViewLegendKeyUIElement(UIElement parent)
			: base(parent)
		{
		}

		private UltraGanttViewPrintControl UltraGanttViewPrintControl
		{
			get
			{
				return this.Control as UltraGanttViewPrintControl;
			}
		}

		/// <summary>
		/// Yields null when the element is not hosted in an UltraGanttViewPrintControl.
		/// </summary>
		private UltraGanttViewPrintDocument UltraGanttViewPrintDocument
		{
			get
			{
				UltraGanttViewPrintControl printControl = this.UltraGanttViewPrintControl;
				return printControl == null ? null : printControl.PrintDocument;
			}
		}

		/// <summary>
		/// Returns the cached sample task for a key type, creating and configuring it on first
		/// request so later layout passes do no further work for that type.
		/// </summary>
		private UltraWinSchedule.Task GetKeyTask(LegendSettings.KeyType keyType)
		{
			if (this.keyTasks == null)
			{
				// Capacity equals the number of key types, since at most one task per type is ever
				// stored.
				this.keyTasks = new Dictionary<LegendSettings.KeyType, UltraWinSchedule.Task>(LegendSettings.KeyTypes.Length);
			}
			UltraWinSchedule.Task result;
			bool keyTaskFound = this.keyTasks.TryGetValue(keyType, out result);
			if (keyTaskFound) return result;

        // The sample task is tied to the Gantt view's CalendarInfo.Tasks, so bar settings resolve
        // from the same source as the chart's own tasks.
        result = new UltraWinSchedule.Task(null, this.UltraGanttViewPrintDocument.PrintManager.GanttView.CalendarInfo.Tasks);
        result.Name = PRINTING_LEGEND_KEY_TASKNAME;			
        switch (keyType)
			{
				case LegendSettings.KeyType.Deadline:
          // Giving the task a deadline value is what makes it a deadline sample; the indicator's
          // size is taken from GetBounds, not from this date.
          result.Deadline = DateTime.MaxValue;
          break;
        case LegendSettings.KeyType.Milestone:
          result.Milestone = true;
          break;
        case LegendSettings.KeyType.Progress:
          // Fifty percent matches PositionChildElements, which halves the percent-complete bar for
          // the Progress key.
          result.PercentComplete = 50f;
          break;
				case LegendSettings.KeyType.Summary:
          UltraWinSchedule.Task task = new UltraWinSchedule.Task();
          task.Name = result.Name = PRINTING_LEGEND_KEY_TASKNAME;
          // Inserting one child makes the sample a parent task, which is what makes it render as a
          // summary bar.
          result.Tasks.InsertHelper(0, task, UltraWinSchedule.TasksCollection.Notification.None, false);;
          break;
				case LegendSettings.KeyType.Task:
          break;				
				default:
					System.Diagnostics.Debug.Fail("Legend key type not supported.");
					break;
			}

      // Stored even after Debug.Fail, so an unsupported type is configured only once.
      this.keyTasks[keyType] = result;
      return result;
		}

		#region Base Class Overrides

		/// <summary>
		/// Gets the border sides.
		/// </summary>
		public override System.Windows.Forms.Border3DSide BorderSides
		{
			get { return System.Windows.Forms.Border3DSide.All; }
		}

		/// <summary>
		/// Returns the border style for the element. Derived classes should override this to provide the border that should be drawn directly by this element.
		/// </summary>
		public override UIElementBorderStyle BorderStyle
		{
			get
			{
				return UIElementBorderStyle.Solid;
			}
		}

		/// <summary>
		/// Initializes the appearance for the ui element.
		/// </summary>
		/// <param name="appearance">Reference to the AppearanceData that should be initialized.</param>
		/// <param name="requestedProps">Specifies which properties have already been resolved, and which still need to be resolved, you can simply modify this flag to instruct infragistics to go ahead and resolve additional properties while resolving the appearance data being initialized. For example, if you would like to get the appearance list propagated down to this element, then you simply need to set the AppearancePropFlags.ForceMerge flag.</param>
		protected override void InitAppearance(ref AppearanceData appearance, ref AppearancePropFlags requestedProps)
		{
			// Runs before the base call, so the document's legend-key appearance is applied first
			// and the base resolves only what is still requested.
			this.UltraGanttViewPrintDocument.ResolveLegendKeyAppearance(ref appearance, ref requestedProps);
			base.InitAppearance(ref appearance, ref requestedProps);
		}

		/// <summary>
		/// Positions the child elements of this element.
		/// </summary>
		protected override void PositionChildElements()
		{
			// Detaches the old children so ExtractExistingElement can reuse them while a fresh
			// collection is built. Old elements that are not extracted are dropped.
			UIElementsCollection elements = this.ChildElements;
			this.childElementsCollection = null;			

			UltraGanttViewPrintControl control = this.Control as UltraGanttViewPrintControl;
			if (control == null)
				return;

			LegendMetrics metrics = control.LegendMetrics;

			if (!metrics.HasCalculated)
				return;

			// Shifts the origin by one margin and shrinks by one margin, so the right and bottom
			// edges stay put; with X=0, Width=200 and a margin of 5, X becomes 5, Width 195 and
			// Right stays 200.
			Rectangle newRect = this.RectInsideBorders;
			newRect.Offset(KeyAreaSettings.leftRightMargin, KeyAreaSettings.topBottomMargin);
			newRect.Width -= KeyAreaSettings.leftRightMargin;
			newRect.Height -= KeyAreaSettings.topBottomMargin;

			//for each element, calc its rect and set it.
			foreach (LegendSettings.KeyType keyType in LegendSettings.KeyTypes)
			{
				String text = LegendSettings.GetKeyText(keyType);
				TextUIElement textElement = ExtractExistingElement(elements, typeof(TextUIElement), true) as TextUIElement;
				if (textElement == null)
					textElement = new TextUIElement(this, text);
				else
					textElement.Text = text;
				
				// The grid is filled column-major, which relies on the enum values running from
				// zero. With KeyRowCount 2, index 3 gives column 1 and row 1, and indexes 0 and 1
				// fill column 0.
				int keyIndex = (int)keyType;
				int column = keyIndex / metrics.KeyRowCount;
				int row = keyIndex % metrics.KeyRowCount;

				int left = newRect.X + (metrics.ItemWidth + KeyAreaSettings.leftRightMargin) * column;
				int top = newRect.Y + (metrics.ItemHeight + KeyAreaSettings.topBottomMargin) * row;

				Rectangle textRect = new Rectangle(left, top, metrics.KeyTextSize.Width, metrics.KeyTextSize.Height);
				textElement.Rect = textRect;
				this.ChildElements.Add(textElement);

				// The bar starts one margin to the right of the label and shares its top.
				Rectangle areaUIElementRect = new Rectangle(textRect.X + metrics.KeyTextSize.Width + KeyAreaSettings.leftRightMargin, textRect.Y, metrics.KeyBarSize.Width, metrics.KeyBarSize.Height);

				UltraWinSchedule.Task keyTask = GetKeyTask(keyType);

				UIElement areaUIElement;

        UltraGanttView gv = this.UltraGanttViewPrintDocument.PrintManager.GanttView;
        UltraWinGanttView.UIElements.ResolvedBarSettings resolvedSettings = null;
        // Resolves the sample task's bar settings the same way the Gantt view does for real tasks.
        gv.GetResolvedBarSettings(keyTask, ref resolvedSettings);

				switch (keyType)
				{
					case LegendSettings.KeyType.Deadline:
						UltraWinGanttView.UIElements.TaskDeadlineIndicatorUIElement deadlineUIElement = ExtractExistingElement(elements, typeof(UltraWinGanttView.UIElements.TaskDeadlineIndicatorUIElement), true, keyTask) as UltraWinGanttView.UIElements.TaskDeadlineIndicatorUIElement;
            if (deadlineUIElement == null)
            {
              deadlineUIElement = new UltraWinGanttView.UIElements.TaskDeadlineIndicatorUIElement(this, keyTask);
            }
            else
            {
              deadlineUIElement.Initialize(keyTask);
            }
						// Only the size from GetBounds is used; the indicator keeps the bar
						// rectangle's origin.
						areaUIElementRect.Size = UltraWinGanttView.UIElements.TaskConstituentUIElementBase.GetBounds(areaUIElementRect, TaskElement.DeadlineIndicator, resolvedSettings).Size;
						areaUIElement = deadlineUIElement;
						break;

					case LegendSettings.KeyType.Task:
					case LegendSettings.KeyType.Progress:
					case LegendSettings.KeyType.Milestone:
					case LegendSettings.KeyType.Summary:
						Infragistics.Win.UltraWinGanttView.UIElements.TaskUIElement taskUIElement = ExtractExistingElement(elements, typeof(Infragistics.Win.UltraWinGanttView.UIElements.TaskUIElement), true, keyTask) as Infragistics.Win.UltraWinGanttView.UIElements.TaskUIElement;
            if (taskUIElement == null)
            {
              taskUIElement = new Infragistics.Win.UltraWinGanttView.UIElements.TaskUIElement(this, keyTask, resolvedSettings);
            }
            else
            {
              taskUIElement.Initialize(keyTask,  resolvedSettings);
            }
						if (keyType == LegendSettings.KeyType.Milestone)
							areaUIElementRect.Width = resolvedSettings.IndicatorSize.Width;
						if (keyType == LegendSettings.KeyType.Progress)
						{
							//percentcompletebar rect is always half of normal bar rect.
							Rectangle percentRect = UltraWinGanttView.UIElements.TaskConstituentUIElementBase.GetBounds(areaUIElementRect, TaskElement.PercentCompleteBar, resolvedSettings);
							// Matches the 50 percent set on the Progress sample task.
							percentRect.Width /= 2;
							taskUIElement.PercentCompleteBarRect = percentRect;
						}
						areaUIElement = taskUIElement;
						break;
					default:
						areaUIElement = null;
						break;
				}

				// A key type with no bar case gets its label only.
				if (areaUIElement != null)
				{
					areaUIElement.Rect = areaUIElementRect;
					this.ChildElements.Add(areaUIElement);
				}
			}

			base.PositionChildElements();
		}

		#endregion
	}
}
