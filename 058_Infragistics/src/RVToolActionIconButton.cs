/*
 * Icon button tool action with a tooltip delay property and three commands forwarded to the
 * rendered element. Each command calls InvokeMethod by name, passing the element's Name, no
 * arguments and a Void return type, so no work is done locally. RVToolActionIconMenu builds on
 * this class.
 */
using System;

namespace Infragistics
{
    public class RVToolActionIconButton: RVToolAction
    {
		/// <summary>
		/// Whole-number delay; SerializeCore sends it through AddNumberProp, the same call used for
		/// double-valued properties elsewhere.
		/// </summary>
		private int _tooltipDelay;

		public override string Type
		{
			get
			{
				return "ToolActionIconButton";
			}
		}

		protected override void EnsureModulesLoaded ()
		{
			LoadContext.ComponentRenderer = BaseRendererControl.ComponentRenderer;
			RVToolActionIconButtonModule.Register(LoadContext);
			
			LoadContext.Flush();
			LoadContext.ComponentRenderer = null;

			
		}

		public RVToolActionIconButton()
		{
            
		}

		public int TooltipDelay
		{
			get
			{
				return _tooltipDelay;
			}
			set
			{
				if (_tooltipDelay != value || !IsPropDirty("TooltipDelay"))
				{
					MarkPropDirty("TooltipDelay");
				}
				_tooltipDelay = value;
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
		/// The empty object and string arrays mean the remote method is called with no parameters.
		/// </summary>
		public override void CleanUp()
		{
            InvokeMethod("cleanUp", Name, new object[] { },
            new string[] {  },
            "Void");
            
		}


		public override void OpenSubMenu()
		{
            InvokeMethod("openSubMenu", Name, new object[] { },
            new string[] {  },
            "Void");
            
		}


		public override void CloseSubmenu()
		{
            InvokeMethod("closeSubmenu", Name, new object[] { },
            new string[] {  },
            "Void");
            
		}




		/// <summary>
		/// RVToolActionIconMenu calls this first from its own SerializeCore, so tooltipDelay is
		/// written for icon menus too.
		/// </summary>
		internal override void SerializeCore(RendererSerializer ser)
		{
			base.SerializeCore(ser);
			
				if (IsPropDirty("TooltipDelay"))
				{
					ser.AddNumberProp("tooltipDelay", _tooltipDelay);
				}
			
			
		}
    }
}
