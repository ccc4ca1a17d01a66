/*
 * Icon menu tool action that extends the icon button with an arrow stroke, an actual arrow stroke
 * and an arrow-visibility flag. It inherits TooltipDelay and the submenu commands. Its
 * SerializeCore chains to the icon button's, so both sets of dirty properties are written.
 * EnsureModulesLoaded overrides the icon button's and registers only the icon menu module.
 */
using System;

namespace Infragistics
{
    public class RVToolActionIconMenu: RVToolActionIconButton
    {
		private string _arrowStroke;
		private string _actualArrowStroke;
		private bool _showArrowIcon;

		public override string Type
		{
			get
			{
				return "ToolActionIconMenu";
			}
		}

		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionIconMenuModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionIconMenu()
		{
            
		}

		public string ArrowStroke
		{
			get
			{
				return _arrowStroke;
			}
			set
			{
				// ArrowStroke and ActualArrowStroke have separate fields and dirty flags; setting
				// one leaves the other unchanged.
				if (_arrowStroke != value || !IsPropDirty("ArrowStroke"))
				{
					MarkPropDirty("ArrowStroke");
				}
				_arrowStroke = value;
			}
		}

		public string ActualArrowStroke
		{
			get
			{
				return _actualArrowStroke;
			}
			set
			{
				if (_actualArrowStroke != value || !IsPropDirty("ActualArrowStroke"))
				{
					MarkPropDirty("ActualArrowStroke");
				}
				_actualArrowStroke = value;
			}
		}

		public bool ShowArrowIcon
		{
			get
			{
				return _showArrowIcon;
			}
			set
			{
				// Defaults to false; assigning false once still marks the property dirty, so the
				// renderer is told explicitly.
				if (_showArrowIcon != value || !IsPropDirty("ShowArrowIcon"))
				{
					MarkPropDirty("ShowArrowIcon");
				}
				_showArrowIcon = value;
			}
		}

		public override object FindByName (string name)
		{
			object baseRef = base.FindByName(name);
			if (baseRef != null) {
				return baseRef;
			}

			return null;
		}

		/// <summary>
		/// base.SerializeCore here is the icon button's, so tooltipDelay is written before the
		/// arrow properties.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			if (IsPropDirty("ArrowStroke"))
			{
				ser.AddStringProp("arrowStroke", _arrowStroke);
			}
		
			if (IsPropDirty("ActualArrowStroke"))
			{
				ser.AddStringProp("actualArrowStroke", _actualArrowStroke);
			}
		
			if (IsPropDirty("ShowArrowIcon"))
			{
				ser.AddBooleanProp("showArrowIcon", _showArrowIcon);
			}
		
		}
    }
}
