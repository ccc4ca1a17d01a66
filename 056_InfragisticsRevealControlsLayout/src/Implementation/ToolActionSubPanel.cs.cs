/*
 * A tool action that hosts a nested tool panel inside a list row and forwards that panel's
 * commands as its own. When a row is updated, the row content is tagged with the action type. A
 * new tool panel component is created asynchronously if the row had no tag or held a different
 * action type; otherwise the grid's first child is reused. UpdateSubPanel then gives the panel the
 * theme, the actions and a command callback, and keeps a reference to it. Measurement reads that
 * reference to report the panel's unconstrained desired size.
 */
using System;
using System.Windows;

using Infragistics;
using Infragistics.Reveal;
using Infragistics.Reveal.Core;
using Infragistics.Reveal.Visualization;
using Infragistics.Reveal.Themes;
using Infragistics.Reveal.Controls.Toolbar;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	// SubPanel Action
	internal class ToolActionSubPanel : ToolAction
	{
		/// <summary>
		/// The most recently attached sub panel. Measurement returns early while it is null, so
		/// nothing is measured until a row update has supplied it.
		/// </summary>
		private NativeUIToolPanel _toolPanel;
		private bool _isToolPanelInitialized;

		internal override Infragistics.Reveal.Controls.Layouts.ToolAction CreateExternalObject()
		{
			Infragistics.Reveal.Controls.Layouts.ToolActionSubPanel result = new Infragistics.Reveal.Controls.Layouts.ToolActionSubPanel(this);
			result.OnImplementation_PropertyChanged(string.Empty);
			return result;
		}

        internal override ToolActionType ToolActionType { get { return ToolActionType.SubPanel; } }

        #region ToolActionMeasurement

        internal override void CollectMeasurementsOverride(ToolPanel toolPanel, ToolActionMeasurementContext context)
        {
			base.CollectMeasurementsOverride(toolPanel, context);

            // Run the measurements
            //
            if (_toolPanel == null || toolPanel == null)
            {
                return;
            }

            // Infinite bounds let the panel report its natural size, which becomes the row's
            // desired width and height.
            Size availableSize = new Size(double.PositiveInfinity, double.PositiveInfinity);
            Size desiredSize = _toolPanel.GetDesiredSize(availableSize);

            context.DesiredWidth = desiredSize.Width;
            context.DesiredHeight = desiredSize.Height;

			// OnChildSizeChanged is raised only once, on the first measurement after a panel
			// exists; later measurements don't raise it again.
			if(!_isToolPanelInitialized)
			{
				_isToolPanelInitialized = true;
				OnChildSizeChanged();
			}
        }

		protected override void EnsureContent(NativeUIContent content, NativeUIGrid panel, ToolActionMeasurementContext context, Action ready)
		{
			// No extra content preparation is done here, so the completion callback, when
			// supplied, runs at once.
			if(ready != null)
				ready();
		}


		#endregion // ToolActionMeasurement

		#region Updating item

		internal override void OnUpdatingRowOverride(NativeUIGrid panel, ListPanelTemplateItemUpdatingEventArgs args, ToolActionMeasurementContext context)
		{
			var content = args.InternalContent;
			
			// A null tag or another action type's tag means the grid doesn't yet hold this
			// action's panel. A fresh one is created, and the update finishes inside the creation
			// callback.
			if (content.Tag == null || (ToolActionType)content.Tag != ToolActionType)
			{
				// Store the Action type
				//
				content.Tag = ToolActionType;

				// Create a tool panel				
				//
				NativeUIComponent.CreateComponent(Owner.View.GetUIContext(), NativeUIComponentBuiltInType.ToolPanel, UseXPlat() ? (NativeUIElementFactoryFlavor)NativeUIXPlatform.Instance : (NativeUIElementFactoryFlavor)NativeUIWPF.Instance,
				                                  (toolPanel) =>
				                                  {
													  UpdateSubPanel(content, panel, (NativeUIToolPanel)toolPanel, context);
				                                  });
			}
			else
			{
				// Reuse relies on the panel added by UpdateSubPanel being the grid's first child.
				NativeUIToolPanel toolPanel = (NativeUIToolPanel)panel.GetChildAt(0);
				UpdateSubPanel(content, panel, toolPanel, context);
			}
		}

		private void UpdateSubPanel(NativeUIContent content, NativeUIGrid grid, NativeUIToolPanel toolPanel, ToolActionMeasurementContext context)
		{
			// Add a tool panel to the tool action				
			//
			if (grid.ChildrenCount == 0)
			{
				// A panel is added only to an empty grid, so a reused row doesn't get a second
				// one; orientation and alignment are set only at that point.
				grid.AddChild(toolPanel);
				toolPanel.Orientation = ToolPanelOrientation.Horizontal;
				toolPanel.HorizontalAlignment = Infragistics.Reveal.NativeUIComponentHorizontalAlignment.Left;
			}

			// Set tool panel properties
			toolPanel.BaseTheme = BaseTheme;
			toolPanel.Actions = Actions;
			toolPanel.OnCommand = OnSubCommand;

			// Hold on to the initial tool panel
			//
			if (_toolPanel != toolPanel)
			{
				// Clearing the previous panel's callback stops it from forwarding commands once a
				// different panel takes over.
				if (_toolPanel != null)
					_toolPanel.OnCommand = null;

				_toolPanel = toolPanel;
			}
		}

		private void OnSubCommand(object sender, ToolCommandEventArgs e)
		{
			SendCommand(e.Command);
		}

		#endregion // Updating item

		#region ClearEventHandlers

		protected override void ClearEventHandlers(NativeUIContent content)
		{
			base.ClearEventHandlers(content);

			// The sub command handler is detached only when the content isn't tagged with this
			// action type.
			if (content.Tag == null || (ToolActionType)content.Tag != ToolActionType)
			{
				// Detach the sub command handler
				//
				if (_toolPanel != null)
					_toolPanel.OnCommand = null;
			}
		}		

		#endregion // ClearEventHandlers

		#region PropertyUpdatedOverride

		protected override void PropertyUpdatedOverride(String propertyName, Object oldValue, Object newValue)
		{
			base.PropertyUpdatedOverride(propertyName, oldValue, newValue);
		}

		#endregion // PropertyUpdatedOverride
	}
}
