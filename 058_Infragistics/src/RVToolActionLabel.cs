/*
 * Label tool action with no properties of its own. It supplies its type name and registers the
 * label renderer module, and all of its serialized state comes from the base tool action.
 */
using System;

namespace Infragistics
{
    public class RVToolActionLabel: RVToolAction
    {
		public override string Type
		{
			get
			{
				return "ToolActionLabel";
			}
		}

		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionLabelModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionLabel()
		{
            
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
			
			
		}
    }
}
