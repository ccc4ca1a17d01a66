/*
 * Group header tool action that adds a back icon color and an actual back icon color to the base
 * tool action. Each color is sent to the renderer only after its setter has run.
 * EnsureModulesLoaded registers the header's renderer type through its module.
 */
using System;

namespace Infragistics
{
    public class RVToolActionGroupHeader: RVToolAction
    {
		private string _actualBackIconColor;
		private string _backIconColor;

		public override string Type
		{
			get
			{
				return "ToolActionGroupHeader";
			}
		}

		/// <summary>
		/// Same sequence as the other tool actions: attach the renderer, queue the module, flush,
		/// then detach the renderer.
		/// </summary>
		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionGroupHeaderModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionGroupHeader()
		{
            
		}

		public string ActualBackIconColor
		{
			get
			{
				return _actualBackIconColor;
			}
			set
			{
				if (_actualBackIconColor != value || !IsPropDirty("ActualBackIconColor"))
				{
					MarkPropDirty("ActualBackIconColor");
				}
				_actualBackIconColor = value;
			}
		}

		public string BackIconColor
		{
			get
			{
				return _backIconColor;
			}
			set
			{
				if (_backIconColor != value || !IsPropDirty("BackIconColor"))
				{
					MarkPropDirty("BackIconColor");
				}
				_backIconColor = value;
			}
		}

		/// <summary>
		/// Adds no names of its own; a miss in the base lookup returns null.
		/// </summary>
		public override object FindByName (string name)
		{
			object baseRef = base.FindByName(name);
			if (baseRef != null) {
				return baseRef;
			}

			return null;
		}

		/// <summary>
		/// Writes the base properties first, then ActualBackIconColor before BackIconColor, each
		/// only if dirty.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			if (IsPropDirty("ActualBackIconColor"))
			{
				ser.AddStringProp("actualBackIconColor", _actualBackIconColor);
			}
		
			if (IsPropDirty("BackIconColor"))
			{
				ser.AddStringProp("backIconColor", _backIconColor);
			}
		
		}
    }
}
