/*
 * Separator tool action with a numeric size and a flag marking it as a group header separator.
 * Both are written to the renderer only after their setters have run. EnsureModulesLoaded
 * registers the separator module first.
 */
using System;

namespace Infragistics
{
    public class RVToolActionSeparator: RVToolAction
    {
		private double _size;
		private bool _isGroupHeaderSeparator;

		public override string Type
		{
			get
			{
				return "ToolActionSeparator";
			}
		}

		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionSeparatorModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionSeparator()
		{
            
		}

		public double Size
		{
			get
			{
				return _size;
			}
			set
			{
				// 0 is the default size; assigning 0 explicitly still marks Size dirty, so it is
				// serialized.
				if (_size != value || !IsPropDirty("Size"))
				{
					MarkPropDirty("Size");
				}
				_size = value;
			}
		}

		public bool IsGroupHeaderSeparator
		{
			get
			{
				return _isGroupHeaderSeparator;
			}
			set
			{
				if (_isGroupHeaderSeparator != value || !IsPropDirty("IsGroupHeaderSeparator"))
				{
					MarkPropDirty("IsGroupHeaderSeparator");
				}
				_isGroupHeaderSeparator = value;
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
		/// Size is written through AddNumberProp before the boolean flag, each only when dirty.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			
				if (IsPropDirty("Size"))
				{
					ser.AddNumberProp("size", _size);
				}
			
			if (IsPropDirty("IsGroupHeaderSeparator"))
			{
				ser.AddBooleanProp("isGroupHeaderSeparator", _isGroupHeaderSeparator);
			}
		
		}
    }
}
