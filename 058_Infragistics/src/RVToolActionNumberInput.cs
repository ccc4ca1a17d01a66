/*
 * Number input tool action with a single double value, sent to the renderer under "value" once its
 * setter has run. EnsureModulesLoaded registers the number input module first.
 */
using System;

namespace Infragistics
{
    public class RVToolActionNumberInput: RVToolAction
    {
		private double _value;

		public override string Type
		{
			get
			{
				return "ToolActionNumberInput";
			}
		}

		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionNumberInputModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionNumberInput()
		{
            
		}

		public double Value
		{
			get
			{
				return _value;
			}
			set
			{
				// Uses double inequality, so setting NaN over NaN always counts as a change,
				// because NaN never equals itself.
				if (_value != value || !IsPropDirty("Value"))
				{
					MarkPropDirty("Value");
				}
				_value = value;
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

		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			
				if (IsPropDirty("Value"))
				{
					ser.AddNumberProp("value", _value);
				}
			
			
		}
    }
}
